namespace Cat.Cryptography
{
    /// <summary>
    /// Wrapper class for a Auxiliary 'byte[]'
    /// </summary>
    public class Auxiliary : ByteClass
    {
        #region Minimums and maximums...

        /// <summary>
        /// Minimum length of '_value'
        /// </summary>
        public override int MinimumLength { get { return 8; } }

        #endregion
        #region Construction

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="value">Value of '_value'</param>
        public Auxiliary(byte[] value)
            : base(value)
        {
            // Do nothing
        }

        #endregion
    }
}
