using System;
using System.Text;
using System.Security.Cryptography;

namespace Cat.Cryptography
{
    /// <summary>
    /// Wrapper class for a SecretData 'byte[]'
    /// </summary>
    public class SecretData : ByteClass
    {
        #region Minimums and maximums...

        /// <summary>
        /// Minimum length of '_value'
        /// </summary>
        public override int MinimumLength { get { return 3; } }

        #endregion
        #region Construction

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="value">Value of '_value'</param>
        public SecretData(string value)
            : this (Encoding.UTF8.GetBytes(value))
        {
            // Do nothing
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="value">Value of '_value'</param>
        public SecretData(byte[] value)
            : base(value)
        {
            // Do nothing
        }

        #endregion
        #region Supporting...

        /// <summary>
        /// Create Otp
        /// </summary>
        /// <param name="prependBytes">Pre-pend to SecretData bytes</param>
        /// <param name="length">Length of OTP</param>
        /// <param name="pwtype">0=SHA1, 1=7c80CR, 2=HMAC-SHA1</param>
        /// <returns>Otp</returns>
        public virtual Otp CreateOtp(byte[] prependBytes, int length, int pwtype)
        {
            Otp otp;
            switch (pwtype)
            {
                case 1: //7c80CR
                    otp = new Otp(Value);
                    break;
                case 2: // HMac value
                    {
                        HMACSHA1 hmac2 = new HMACSHA1(Value);
                        byte[]  hmac = hmac2.ComputeHash(prependBytes);
                        otp = new Otp(hmac);
                    }
                    break;
                default: // SHA1
                    {
                        // Build 'Hash (PrependBytes + SecretData)'
                        byte[] sha1Bytes = new byte[Length + prependBytes.Length];
                        prependBytes.CopyTo(sha1Bytes, 0);
                        Value.CopyTo(sha1Bytes, prependBytes.Length);
                        SHA1 sha1Generator = new SHA1Managed();
                        otp = new Otp(sha1Generator.ComputeHash(sha1Bytes));
                        otp = new Otp(otp.GetSegment(20 - length, length));
                    }
                    break;
            }
            return otp;
        }

        /// <summary>
        /// Create Otp
        /// </summary>
        /// <param name="fromTime">Time the Otp is created for.</param>
        /// <param name="length">Length of OTP</param>
        /// <param name="pwtype">0=SHA1, 1=7c80CR, 2=HMAC-SHA1</param>
        /// <returns>Otp</returns>
        public virtual Otp CreateOtp(DateTime fromTime, int length, int pwtype)
        {
            return CreateOtp((int)fromTime.Subtract(new DateTime(2000, 01, 01)).TotalMinutes, length, pwtype);
        }
        /// <summary>
        /// Create Otp
        /// </summary>
        /// <param name="minutesSince2000">Minutes since Jan 1st, 2000.</param>
        /// <param name="length">Length of OTP</param>
        /// <param name="pwtype">0=SHA1, 1=7c80CR, 2=HMAC-SHA1</param>
        /// <returns>Otp</returns>
        public virtual Otp CreateOtp(int minutesSince2000, int length, int pwtype)
        {
            byte[] prependBytes = BitConverter.GetBytes(minutesSince2000);
            if (pwtype != 0) // CR use 8-byte field...
            {
                // BigEndian order
                if (BitConverter.IsLittleEndian)
                {
                    Array.Reverse(prependBytes, 0, 4);
                }
                if (prependBytes.Length != 8)
                {
                    Array.Resize<byte>(ref prependBytes, 8);
                }
            }

            return CreateOtp(prependBytes, length, pwtype);
        }

        /// <summary>
        /// Create Otp
        /// </summary>
        /// <param name="length">Length of OTP</param>
        /// <param name="pwtype">0=SHA1, 1=7c80CR, 2=HMAC-SHA1</param>
        /// <returns>Otp</returns>
        public virtual Otp CreateOtp(int length, int pwtype)
        {
            return (CreateOtp (DateTime.UtcNow, length, pwtype));
        }

        #endregion
    }
}
