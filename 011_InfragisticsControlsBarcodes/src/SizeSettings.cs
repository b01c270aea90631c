/*
 * Holds optional column, row and aspect-ratio values; DrawBarcode builds one from the control's
 * matching properties and passes it to the encoder, where null leaves that value to be calculated
 * automatically.
 */
namespace Infragistics.Controls.Barcodes
{
    /// <summary>
    /// Holds the requested grid size of a PDF417 barcode.
    /// </summary>
    internal class SizeSettings
    {
        /// <summary>
        /// XamPdf417Barcode.NullValue is declared null, so every setting here starts unset.
        /// </summary>
        internal SizeSettings()
        {
            Columns = XamPdf417Barcode.NullValue;
            Rows = XamPdf417Barcode.NullValue;
            AspectRatio = XamPdf417Barcode.NullValue;
        }

        internal SizeSettings(int? columns, int? rows, double? aspectRatio)
        {
            Columns = columns;
            Rows = rows;
            AspectRatio = aspectRatio;
        }

        public int? Columns
        {
            get;
            set;
        }

        public int? Rows
        {
            get;
            set;
        }

        public double? AspectRatio
        {
            get;
            set;
        }
    }
}
