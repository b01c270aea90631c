using System;
using System.Text;
using Infragistics.Controls.Barcodes.Implementation;

namespace Infragistics.Controls.Barcodes
{
	/// <summary>
	/// Limits and codeword values of the stacked format: 1 to 30 columns, 3 to 90 rows, and
	/// codewords taken modulo 929.
	/// </summary>
	internal class Pdf417Algorithm
	{
		#region Constants

		public const int QuietHZone = 2;
		public const int QuietVZone = 2;
		public const byte MinCols = 1;
		public const byte MaxCols = 30;
		public const byte MinRows = 3;
		public const byte MaxRows = 90;

		// Minimum width divided by maximum height.
		public const double MinAspectRatio = .001;

		// Maximum width divided by minimum height.
		public const double MaxAspectRatio = 1000.0;

		public const int StartChar = 0x1FEA8; // 130728
		public const int StopChar = 0x3FA29; // 260649
		public const int StartCodeLength = 17;
		public const int CharLength = 17;
		public const int StopCodeLength = 18;

		internal const char PadChar = '\u0384';

		/// <summary>
		/// Command to switch to text mode
		/// </summary>
		internal const int TextMode = 900;
 
		/// <summary>
		/// Command to continue byte mode
		/// </summary>
        internal const int ByteMode6 = 924;
		
        /// <summary>
		/// Command to start byte mode
		/// </summary>
		internal const int ByteMode = 901;
		
        /// <summary>
		/// Command to encode a character outside of byte mode.
		/// </summary>
		internal const int ByteShift = 913;
		
        /// <summary>
		/// Command to switch to Numeric mode
		/// </summary>
		internal const int NumericMode = 902;

		public const int AbsoluteMaxTextSize = 5420;
		public const int MaxDataCodewords = 926;
		internal const int MacroOptionalField = 923;
		internal const int MacroControlBlock = 928;
		internal const int MacroLastSegment = 922;

		/// <summary>
		/// All chars used in the Mixed table.
		/// </summary>
		internal static string MixedValidChars = "0123456789&\r\t,:#-.$/+%*=^";

		/// <summary>
		/// Index into Mixed table of the valid chars + PC.
		/// </summary>
		internal static readonly byte[] MixedSet = new byte[128];

		private static readonly byte[] TextMixedAscii = {
				48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 38, 13,  9, 44, 58, 35, 45, 46, 36, 47, 43, 37, 42, 61, 94, 0, 32,  0,  0,  0
			};

		internal static string PunctuationValidChars = ";<>@[\\]_`~!\r\t,:\n-.$/\"|*()?{}\'";

		/// <summary>
		/// Index into Punctuation table of the valid chars + PC.
		/// </summary>
		internal static readonly byte[] PunctuationSet = new byte[128];

		private static readonly byte[] TextPuncutationAscii = {
				59, 60, 62, 64, 91, 92, 93, 95, 96, 126, 33, 13,  9, 44, 58, 10, 45, 46, 36, 47, 34, 124, 42, 40, 41, 63, 123, 125, 39, 0
			};

		/// <summary>
		/// Latch to switch to Punctuation when in text mode.
		/// </summary>
		internal const char PunctuationLatch = '\x19';
		
        /// <summary>
		/// Latch to switch to Lowercase when in Text Mode.
		/// </summary>
		internal const char LowercaseLatch = '\x1B';
		
        /// <summary>
		/// Shift to switch to Lowercase when in text mode.
		/// </summary>
		internal const char AlphabeticShift = '\x1B';
		
        /// <summary>
		/// Latch to switch to Mixed mode when in text mode.
		/// </summary>
		internal const char MixedLatch = '\x1C';
		
		/// <summary>
		/// Latch to switch to Uppercase when in text mode.
		/// </summary>
		internal const char AlphanumericUppercaseLatch = '\x1C';
		
        /// <summary>
		/// Shift to switch to Punctuation when in text mode.
		/// </summary>
		internal const char PunctuationShift = '\x1D';

		/// <summary>
		/// Command to switch to Alpha Mode
		/// </summary>
		internal const int AlphanumericLatch = 29;

		internal const int ModuloNumber = 929;

		#endregion // Constants

		#region Static methods

		/// <summary>
		/// Builds reverse lookups from ASCII code to table position. Zero entries are skipped, so
		/// an unmapped character also reads 0, the same as the character at position 0.
		/// </summary>
		static Pdf417Algorithm()
		{
			PunctuationSet = new byte[128];
			for ( byte i = 0; i < TextPuncutationAscii.Length; ++i )
			{
				byte b = TextPuncutationAscii[i];
				if ( 0 < b )
					PunctuationSet[b] = i;
			}

			MixedSet = new byte[128];
			for ( byte i = 0; i < TextMixedAscii.Length; ++i )
			{
				byte b = TextMixedAscii[i];
				if ( 0 < b )
					MixedSet[b] = i;
			}
		}

		/// <summary>
		/// Returns the error correction codewords count
		/// </summary>
		public static int GetErrorCorrectionCodewordCount( int errorCorrectionLevel )
		{
			// Gives 2 to the power of level + 1. For example, level 0 gives 2 and level 8 gives
			// 512.
			return 2 << errorCorrectionLevel;
		}

		public static bool IsColumnInRange( int cols )
		{
			return MinCols <= cols && cols <= MaxCols;
		}

		public static bool IsRowInRange( int rows )
		{
			return MinRows <= rows && rows <= MaxRows;
		}

		public static bool IsAspectRatioValid( double aspectRatio )
		{
			return MinAspectRatio <= aspectRatio && aspectRatio <= MaxAspectRatio;
		}

		/// <summary>
		/// Out-of-range rows or columns return false. In-range sizes that are too small throw
		/// instead.
		/// </summary>
		internal static bool IsRowsColumnsCombinationValid( byte rows, byte cols, int sourceCodewordsNumber, int errorCorrectionCodewordsNumber, BarcodeSR sr )
		{
			bool result = IsColumnInRange( cols ) && IsRowInRange( rows );
			// The grid must hold source plus error correction codewords plus one. For example, 3
			// rows by 1 column is 3 slots, but 1 source and 2 correction codewords need 4, so it
			// throws.
			if ( result && cols * rows < sourceCodewordsNumber + errorCorrectionCodewordsNumber + 1 )
				throw new ArgumentException( sr.GetString( "PDF417InvalidRowsColumnsCombination" ).Replace( "{0}", rows.ToString() ).Replace( "{1}", cols.ToString() ) );
			return result;
		}

		#endregion // Static methods
	}
}
