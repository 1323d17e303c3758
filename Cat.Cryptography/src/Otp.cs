using System;

namespace Cat.Cryptography
{
    /// <summary>
    /// Wrapper class for a Otp 'byte[]'
    /// </summary>
    public class Otp : ByteClass
    {
        #region Construction

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="value">Value of '_value'</param>
        public Otp(byte[] value)
            : base(value)
        {
        }

        #endregion
        #region Supporting 'overloading'...

        /// <summary>
        /// Calculate Otp according to RFC 4226 and numDigits
        /// </summary>
        /// <param name="numDigits">Number of digits</param>
        /// <returns>Converted string</returns>
        public string GetSpecialNumericValue(int numDigits)
        {
            // Create Otp number from a byte array according to RFC 4226.
            byte[] hash = Value;
            int offset = hash [hash.Length - 1] & 0x0F;
            int binaryCode = (hash [offset] & 0x7F) << 24
                           | (hash [offset + 1] & 0xFF) << 16
                           | (hash [offset + 2] & 0xFF) << 8
                           | (hash [offset + 3] & 0xFF);

            int remainder = binaryCode % numDigitsToModulus[numDigits];
            string sotp = remainder.ToString ();
            while (sotp.Length < numDigits)
            {
                sotp = "0" + sotp;
            }
            return sotp;
        }

        // Array that maps the number of digits to the correct modulus
        static private int[]  numDigitsToModulus =
        { 
            1, 10, 100, 1000, 
            10000, 100000, 1000000, 10000000, 
            100000000
        };

        #endregion
    }
}
