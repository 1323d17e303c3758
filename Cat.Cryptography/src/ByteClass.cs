using System;
using System.Text;

namespace Cat.Cryptography
{
    /// <summary>
    /// Wrapper class for a 'byte[]'
    /// </summary>
    public class ByteClass
    {
        #region Members...
        /// <summary>
        /// Minimum length of '_value'
        /// </summary>
        public virtual int MinimumLength { get { return 0; } }

        /// <summary>
        /// Value being wrapped
        /// </summary>
        protected byte[] _value;

        #endregion
        #region Construction

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="value">Value of '_value'</param>
        public ByteClass(byte[] value)
        {
            _value = (byte[])value.Clone();
        }

        #endregion
        #region Access...

        /// <summary>
        /// Value of '_value'
        /// </summary>
        public virtual byte[] Value
        {
            get { return (byte[])_value.Clone(); }
        }

        /// <summary>
        /// Length of '_value'
        /// </summary>
        public virtual int Length
        {
            get { return Value.Length; }
        }

        /// <summary>
        /// Gets indexed '_value[index]'
        /// </summary>
        public virtual byte this[int index]
        {
            get { return Value[index]; }
        }

        #endregion
        #region Supporting 'overloading'...

        /// <summary>
        /// Converts '_value' into Hex string
        /// </summary>
        /// <returns>Converted string</returns>
        public virtual string HexString()
        {
            if (Value == null)
            {
                return null;
            }

            StringBuilder buf = new StringBuilder();
            for (int i = 0; i < Length; i ++)
            {
                buf.Append(string.Format("{0:X2}", this[i]));
            }
            return buf.ToString();
        }

        /// <summary>
        /// Gets a copy of '_value[offset => count]'
        /// </summary>
        /// <param name="offset">Offset</param>
        /// <param name="count">Count</param>
        /// <returns>Segment</returns>
        public virtual byte[] GetSegment(int offset, int count)
        {
            byte[] subArray = new byte[count];
            Buffer.BlockCopy(Value, offset, subArray, 0, count);
            return subArray;
        }

        /// <summary>
        /// Gets '_value' as UTF8 string
        /// </summary>
        /// <returns>Converted string</returns>
        public virtual string GetString()
        {
            return new string(Encoding.UTF8.GetChars(Value));
        }

        #endregion
        #region 'Operator overloading' (supporting)...

        /// <summary>
        /// Determines whether two specified ByteClass instances have the same value.
        /// </summary>
        /// <param name="obj">Second item</param>
        /// <returns>true if the value of '_value' is the same</returns>
        public override bool Equals(object obj)
        {
            ByteClass item = obj as ByteClass;

            if (obj == null || item == null)
            {
                return false;
            }

            if (item.Value == null && Value == null)
            {
                return true;
            }

            if (item.Value == null || Value == null)
            {
                return false;
            }

            if (item.Length!= Length)
            {
                return false;
            }

            for (int i = 0; i < Length; i ++)
            {
                if (item[i] != this[i])
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Gets hashcode (hex string of '_value')
        /// </summary>
        /// <returns>converted number as string</returns>
        public override int GetHashCode()
        {
            return HexString().GetHashCode();
        }

        /// <summary>
        /// Implicit addition operator/overload
        /// </summary>
        /// <param name="first">First array</param>
        /// <param name="second">Second array</param>
        /// <returns>Combined array</returns>
        static public ByteClass operator +(ByteClass first, ByteClass second)
        {
            byte[] combinedBytes = new byte[first.Length + second.Length];
            if (first.Length > 0)
            {
                first.Value.CopyTo(combinedBytes, 0);
            }
            if (second.Length > 0)
            {
                second.Value.CopyTo(combinedBytes, first.Length);
            }
            return new ByteClass(combinedBytes);
        }

        #endregion
    }
}
