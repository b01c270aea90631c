#region Using directives


#endregion // Using directives

namespace Infragistics.Controls.Barcodes
{
    #region Bch
    /// <summary>
	/// Provides BCH class that is used to encode atarget data into a target when BCH error correction level is enabled.
	/// </summary>
    internal class Bch
    {
        /// <summary>
        /// Gets the BCH core code that is based on the target data
        /// </summary>
        /// <param name="data">The target dataset taht will be coded by BCH error correction method</param>
        /// <param name="polynom">The used polynom</param>
        /// <returns>The generated BCH core code.</returns>
        public static int GetBchCode(int data, int polynom)
        {
            // The data is shifted by the polynomial degree, then long division in GF(2) is carried
            // out by XOR until the remainder is shorter than the polynomial.
            int highestBit = GetMostSignificantBitSet(polynom);

            // shift the data by the degree of the polynom
            data <<= highestBit - 1;

            while (GetMostSignificantBitSet(data) >= highestBit)
            {
                // xor with the aligned polynom
                data ^= polynom << (GetMostSignificantBitSet(data) - highestBit);
            }

            return data;
        }

        /// <summary>
        /// This returns the 1-based position of the highest set bit, and 0 for zero. For example,
        /// 0b1011 gives 4.
        /// </summary>
        private static int GetMostSignificantBitSet(int data)
        {
            uint ucData = (uint)data;
            int position = 0;

            while (ucData != 0)
            {
                ucData >>= 1;
                position++;
            }

            return position;
        }
    } 
    #endregion //Bch
}
