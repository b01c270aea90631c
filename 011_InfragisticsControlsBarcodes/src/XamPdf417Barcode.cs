using System;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Windows.Helpers;
using System.Windows.Controls.Primitives;
using Infragistics.Shared;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Barcodes
{
    /// <summary>
    /// Provides barcode formatting support for PDF417 barcode symbologies.
    /// </summary>
    [System.ComponentModel.LicenseProvider(typeof(UltraLicenseProvider))]
	[Infragistics.Windows.Licensing.UltraLicense("XamPdf417Barcode", (UltraLicenseAttribute.WpfProductType)1)]
    [System.Runtime.CompilerServices.WFWidget("UltraPdf417Barcode", IsLicensed = true)]
    public class XamPdf417Barcode : XamGridBarcode
    {
		internal static int? NullValue = null;
        private const Pdf417ErrorCorrectionLevel DefaulErrorLevel = Pdf417ErrorCorrectionLevel.Level0;
        private Pdf417Encoder _encoder;
        private bool areColumnsAdded;

        /// <summary>
        /// Gets the specific <see cref="Pdf417Encoder"/> used to draw the barcode.
        /// </summary>
        private Pdf417Encoder Encoder
        {
            get
            {
                if (_encoder == null)
                {
                    _encoder = new Pdf417Encoder(SRP);
                    _encoder.YDimension = this.WidthToHeightRatio * this.XDimension;
                }

                return _encoder;
            }
        }
        /// <summary>
        /// Identifies the <see cref="System.Windows.DependencyProperty"/> object of the <see cref="Rows"/> property.
        /// </summary>
        /// <seealso cref="Rows"/>
        public static readonly DependencyProperty RowsProperty = DependencyProperty.Register("Rows", typeof(int?), typeof(XamPdf417Barcode), new PropertyMetadata(null, OnRowsChanged));

        /// <summary>
        /// Gets or sets the number of rows in the barcode's grid.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The <b>Rows</b> property specifies the number of rows in the barcode’s grid. Allowable PDF417 rows values are from 3 to 90. When the property is set to <b>null</b> the rows will be calculated automatically. If both the <b>Rows</b> and the <b>Columns</b> properties are not <b>null</b> then the <b>AspectRatio</b> property will be ignored.
        /// </p>
        /// </remarks>
        /// <seealso cref="RowsProperty"/>
        /// <seealso cref="Columns"/>
        /// <seealso cref="AspectRatio"/>
        public int? Rows
        {
            get
            {
                return (int?)this.GetValue(RowsProperty);
            }
            set
            {
                this.SetValue(RowsProperty, value);
            }
        }
        private static void OnRowsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamPdf417Barcode)d).OnRowsChanged((int?)e.OldValue, (int?)e.NewValue);
        }

        /// <summary>
        /// Identifies the <see cref="System.Windows.DependencyProperty"/> object of the <see cref="Columns"/> property.
        /// </summary>
        /// <seealso cref="Columns"/>
        public static readonly DependencyProperty ColumnsProperty = DependencyProperty.Register("Columns", typeof(int?), typeof(XamPdf417Barcode), new PropertyMetadata(null, OnColumnsChanged));

        /// <summary>
        /// Gets or sets the number of columns in the barcode's grid.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The <b>Columns</b> property specifies the number of columns in the barcode’s grid. Allowable PDF417 columns values are from 1 to 30. When the property is set to <b>null</b> the columns will be calculated automatically. If both the <b>Rows</b> and the <b>Columns</b> properties are not <b>null</b> then the <b>AspectRatio</b> property will be ignored.
        /// </p>
        /// </remarks>
        /// <seealso cref="ColumnsProperty"/>
        /// <seealso cref="Rows"/>
        /// <seealso cref="AspectRatio"/>
        public int? Columns
        {
            get
            {
                return (int?)this.GetValue(ColumnsProperty);
            }
            set
            {
                this.SetValue(ColumnsProperty, value);
            }
        }

        private static void OnColumnsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamPdf417Barcode)d).OnColumnsChanged((int?)e.OldValue, (int?)e.NewValue);
        }

        /// <summary>
        /// Identifies the <see cref="System.Windows.DependencyProperty"/> object of the <see cref="AspectRatio"/> property.
        /// </summary>
        /// <seealso cref="AspectRatio"/>
        public static readonly DependencyProperty AspectRatioProperty = DependencyProperty.Register("AspectRatio", typeof(double?), typeof(XamPdf417Barcode), new PropertyMetadata(null, OnAspectRatioChanged));

        /// <summary>
        /// Gets or sets the aspect ratio for the barcode's grid.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The <b>AspectRatio</b> property specifies how many cells horizontally in the barcode's grid corresponds to a cell vertically. Allowable PDF417 values are from 0.001 to 1000. When the property is set to <b>null</b> the aspect ratio will be calculated automatically. If the <b>Rows</b> and the <b>Columns</b> properties are not <b>null</b> then the <b>AspectRatio</b> property will be ignored.
        /// </p>
        /// </remarks>
        /// <seealso cref="AspectRatioProperty"/>
        /// <seealso cref="Rows"/>
        /// <seealso cref="Columns"/>
        public double? AspectRatio
        {
            get
            {
                return (double?)this.GetValue(AspectRatioProperty);
            }
            set
            {
                this.SetValue(AspectRatioProperty, value);
            }
        }

        private static void OnAspectRatioChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamPdf417Barcode)d).OnAspectRatioChanged((double?)e.OldValue, (double?)e.NewValue);
        }

        private void OnRowsChanged(int? oldValue, int? newValue)
        {
			// Rejected values skip ArrangeBarcode and clear the grid, so the old symbol is never
			// left on show with an invalid setting.
			if (newValue != NullValue)
			{
				// validate Rows and Columns combination
				if (!Pdf417Algorithm.IsRowInRange((int)newValue))
				{
					Exception ex = new ArgumentException(string.Format(CultureInfoHelper.CultureToUse, SRP.GetString("InvalidPropertyValue"), "Rows", Pdf417Algorithm.MinRows.ToString(CultureInfoHelper.CultureToUse), Pdf417Algorithm.MaxRows.ToString(CultureInfoHelper.CultureToUse)));
					ErrorMessage(ex);
					ClearBarcodeGrid();

					return;
				}

				if (Columns != NullValue)
				{
                    // The product check runs only when the other value is in range as well.
                    // Otherwise the range error of that other property is the one reported.
                    if (Pdf417Algorithm.IsColumnInRange((int)Columns))
                    {
                        // Rows and columns can each be in range while their product still goes
                        // over the combined limit.
                        if ((int)Columns * (int)newValue > Pdf417Algorithm.MaxRowsColumsCombination)
                        {
                            Exception ex = new ArgumentException(string.Format(CultureInfoHelper.CultureToUse, SRP.GetString("PDF417InvalidRowsColumnsCombination"), (int)newValue, (int)Columns));
                            ErrorMessage(ex);
                            ClearBarcodeGrid();

                            return;
                        }
                    }
				}
			}

            this.ArrangeBarcode();
        }

		private void OnColumnsChanged(int? oldValue, int? newValue)
		{
			if (newValue != NullValue)
			{
				// validate Rows and Columns combination
				if (!Pdf417Algorithm.IsColumnInRange((int)newValue))
				{
					Exception ex = new ArgumentException(string.Format(CultureInfoHelper.CultureToUse, SRP.GetString("InvalidPropertyValue"), "Columns", Pdf417Algorithm.MinColumns.ToString(CultureInfoHelper.CultureToUse), Pdf417Algorithm.MaxColumns.ToString(CultureInfoHelper.CultureToUse)));
					ErrorMessage(ex);
					ClearBarcodeGrid();

					return;
				}
                if (Rows != NullValue)
                {
                    if (Pdf417Algorithm.IsRowInRange((int)this.Rows))
                    {
                        if ((int)Rows * (int)newValue > Pdf417Algorithm.MaxRowsColumsCombination)
                        {
                            Exception ex = new ArgumentException(string.Format(CultureInfoHelper.CultureToUse, SRP.GetString("PDF417InvalidRowsColumnsCombination"), (int)Rows, (int)newValue));
                            ErrorMessage(ex);
                            ClearBarcodeGrid();

                            return;
                        }
                    }
				}
			}

            this.ArrangeBarcode();
		}

        private void OnAspectRatioChanged(double? oldValue, double? newValue)
        {
            if (newValue != (double?)NullValue)
            {
                if (newValue < Pdf417Algorithm.MinAspectRatio || newValue > Pdf417Algorithm.MaxAspectRatio)
                {
                    Exception ex = new ArgumentException(string.Format(CultureInfoHelper.CultureToUse, SRP.GetString("InvalidPropertyValue"), "AspectRatio", Pdf417Algorithm.MinAspectRatio.ToString(CultureInfoHelper.CultureToUse), Pdf417Algorithm.MaxAspectRatio.ToString(CultureInfoHelper.CultureToUse)));
                    ErrorMessage(ex);
                    ClearBarcodeGrid();

                    return;
                }
            }

            this.ArrangeBarcode();
        }

        /// <summary>
        /// Identifies the <see cref="System.Windows.DependencyProperty"/> object of the <see cref="ErrorCorrectionLevel"/> property.
        /// </summary>
        /// <seealso cref="ErrorCorrectionLevel"/>
        public static readonly DependencyProperty ErrorCorrectionLevelProperty = DependencyProperty.Register("ErrorCorrectionLevel",
                                                                                                              typeof(Pdf417ErrorCorrectionLevel),
                                                                                                              typeof(XamPdf417Barcode),
                                                                                                              new PropertyMetadata(DefaulErrorLevel, OnErrorCorrectionLevelChanged));

        /// <summary>
        /// Gets or sets the error correction level for the <see cref="XamPdf417Barcode"/>.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The <b>ErrorCorrectionLevel</b> property specifies how much errorcorrection information to include into the barcode. The bigger this value the bigger the size of the barcode.
        /// The <b>UseMinimumErrorCorrectionLevel</b> property should be set to <b>false</b> for the <b>ErrorCorrectionLevel</b> property to work.
        /// </p>
        /// </remarks>
        /// <seealso cref="ErrorCorrectionLevelProperty"/>
        /// <seealso cref="UseMinimumErrorCorrectionLevel"/>
        public Pdf417ErrorCorrectionLevel ErrorCorrectionLevel
        {
            get
            {
                return (Pdf417ErrorCorrectionLevel)this.GetValue(ErrorCorrectionLevelProperty);
            }

            set
            {
                this.SetValue(ErrorCorrectionLevelProperty, value);
            }
        }

        private static void OnErrorCorrectionLevelChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamPdf417Barcode)d).OnErrorCorrectionLevelChanged((Pdf417ErrorCorrectionLevel)e.OldValue, (Pdf417ErrorCorrectionLevel)e.NewValue);
        }

        private void OnErrorCorrectionLevelChanged(Pdf417ErrorCorrectionLevel oldValue, Pdf417ErrorCorrectionLevel newValue)
        {
            this.ArrangeBarcode();
        }


        /// <summary>
        /// Identifies the <see cref="System.Windows.DependencyProperty"/> object of the <see cref="UseMinimumErrorCorrectionLevel"/> property.
        /// </summary>
        /// <seealso cref="UseMinimumErrorCorrectionLevel"/>
        public static readonly DependencyProperty UseMinimumErrorCorrectionLevelProperty = DependencyProperty.Register("UseMinimumErrorCorrectionLevel",
                                                                                                                        typeof(bool),
                                                                                                                        typeof(XamPdf417Barcode),
                                                                                                                        new PropertyMetadata(true, OnUseMinimumErrorCorrectionLevelChanged));

        /// <summary>
        /// Gets or sets Boolean value that indicates whether the minimum error correction level should be used.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The <b>UseMinimumErrorCorrectionLevel</b> property is responsible for calculating the minimum number of rows and columns in a barcode. If this property is set to <b>false</b> the user can override this property by setting it to different integer values.
        /// </p>
        /// </remarks>
        /// <seealso cref="UseMinimumErrorCorrectionLevelProperty"/>
        /// <seealso cref="ErrorCorrectionLevel"/>
        public bool UseMinimumErrorCorrectionLevel
        {
            get
            {
                return (bool)this.GetValue(UseMinimumErrorCorrectionLevelProperty);
            }

            set
            {
                this.SetValue(UseMinimumErrorCorrectionLevelProperty, value);
            }
        }

        private static void OnUseMinimumErrorCorrectionLevelChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamPdf417Barcode)d).OnUseMinimumErrorCorrectionLevelChanged((bool)e.OldValue, (bool)e.NewValue);
        }

        private void OnUseMinimumErrorCorrectionLevelChanged(bool oldValue, bool newValue)
        {
            this.ArrangeBarcode();
        }

        /// <summary>
        /// Identifies the <see cref="System.Windows.DependencyProperty"/> object of the <see cref="EncodingMode"/> property.
        /// </summary>
        /// <seealso cref="EncodingMode"/>
        public static readonly DependencyProperty EncodingModeProperty = DependencyProperty.Register("EncodingMode",
                                                                                                    typeof(CompactionMode),
                                                                                                    typeof(XamPdf417Barcode),
                                                                                                    new PropertyMetadata(CompactionMode.Unspecified, OnEncodingModeChanged));

        /// <summary>
        /// Gets or sets the encoding mode used when converting data to codewords.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// The <b>EncodingMode</b> property specifies the desired compaction mode to encode the data. Supported <see cref="CompactionMode"/> values are: <B>Text</B>,<B>Numeric</B>,<B>Byte</B> and <B>Unspecified</B>.
        /// </p>
        /// <p class="body">
        /// Text compaction is suitable for alphanumeric characters, while Numeric compaction is suitable for encoding digits. Byte compaction can be used to encode non-unicode data, reserved characters and binary data.
        /// </p>
        /// <p class="body">
        ///The <b>Unspecified</b> value allows the algorithm to choose the best compaction mode corresponding to the input data.
        /// </p>
        /// </remarks>
        /// <seealso cref="EncodingModeProperty"/>
        public CompactionMode EncodingMode
        {
            get
            {
                return (CompactionMode)this.GetValue(EncodingModeProperty);
            }

            set
            {
                this.SetValue(EncodingModeProperty, value);
            }
        }

        private static void OnEncodingModeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamPdf417Barcode)d).OnEncodingModeChanged((CompactionMode)e.OldValue, (CompactionMode)e.NewValue);
        }

        private void OnEncodingModeChanged(CompactionMode oldValue, CompactionMode newValue)
        {
            this.ArrangeBarcode();
        }


        /// <summary>
        /// Static constructor of the <see cref="XamPdf417Barcode"/> class.
        /// </summary>
        static XamPdf417Barcode()
        {
            // The default module width is 0.33. The constructor may raise it if that width is
            // under one pixel.
            XamGridBarcode.XDimensionProperty.OverrideMetadata(typeof(XamPdf417Barcode), new PropertyMetadata(0.33, new PropertyChangedCallback(XamGridBarcode.OnXDimensionChanged)));

        }

        /// <summary>
        /// Constructor of the <see cref="XamPdf417Barcode"/> class.
        /// </summary>
        public XamPdf417Barcode()
        {
            DefaultStyleKey = typeof(XamPdf417Barcode);

            double d = 1;
            // This raises the module width in 0.01 steps until one module covers at least one
            // whole pixel, so bars are not drawn thinner than a pixel.
            while (MeasureHelper.GetXPixels(this.XDimension) < 1)
            {
                // determine the x dimension value to get clear bars
                this.XDimension = Math.Round(MeasureHelper.GetXMilimeters(d), 3);
                d += 0.01;
            }

            Infragistics.Windows.Utilities.ValidateLicense(typeof(XamPdf417Barcode), this);
        }

        #region Base override

        /// <summary>
        /// Validates the data to be barcoded. 
        /// </summary>
        /// <param name="data">The data to be barcoded.</param>
        /// <returns>True if the data is valid and the barcode is formated.
        /// Otherwise False.</returns>
        protected override bool ValidateData(string data)
        {
            bool retVal = base.ValidateData(data);

            if (retVal == false)
            {
                // Return when the base validation failed
                return false;
            }

            if (!IsDataSupported(data))
            {
                // Return when the data is not supported
                return false;
            }

            int ecLength = Pdf417Algorithm.GetErrorCorrectionCodewordCount((int)this.ErrorCorrectionLevel);
            // 925 is the codeword budget. The error correction codewords for the chosen level are
            // subtracted and the rest is the data room.
            int dataLength = 925 - ecLength;

            int limit = 0;

            switch (this.EncodingMode)
            { 
                case CompactionMode.Byte:
                    // These are rough characters per codeword for each compaction mode. Example:
                    // with 917 data codewords, Byte allows floor(917 * 1.2 - 2) = 1098 chars,
                    // Numeric allows 2686 and Text allows 1834.
                    limit = (int)Math.Floor((dataLength) * 1.2 - 2);
                    break;
                case CompactionMode.Numeric:
                    limit = (int)Math.Floor((dataLength) * 2.93);
                    break;
                case CompactionMode.Text:
                    limit = (dataLength) * 2;
                    break;
                case CompactionMode.Unspecified:
                default:
                    // allow up to 5420 characters when the compaction mode is chosen automatically
                    limit = 5420;
                    break;
            }
            if (data.Length > limit || retVal == false)
            {
                // Return when the data is too large
                return false;
            }
            else
            {
                return true;
            }
        }

        private static bool IsDataSupported(string text)
        {
            foreach (char ch in text.ToCharArray())
            {
                // Only chars below 256 pass, so any char needing more than one byte fails
                // validation.
                if (ch >= 256)
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Validates the parameters of the barcode.
        /// </summary>
        /// <returns>True if the parameters are valid or False.</returns>
        protected override bool ValidateParameters()
        {
            bool retVal = base.ValidateParameters();

            // validate the columns
            if (this.Columns != NullValue && retVal == true)
            {
                retVal &= Pdf417Algorithm.IsColumnInRange((int)this.Columns);
            }

            // validate the rows
            if (this.Rows != NullValue && retVal == true)
            {
                retVal &= Pdf417Algorithm.IsRowInRange((int)this.Rows);
            }

            // validate the rows and columns combination
            if (Rows != NullValue && Columns != NullValue)
            {
                if ((int)this.Rows * (int)this.Columns > Pdf417Algorithm.MaxRowsColumsCombination)
                {
                    retVal = false;
                }
            }

            // validate the aspect ratio
            if (this.AspectRatio != (double?)NullValue && retVal == true)
            {
                retVal &= Pdf417Algorithm.IsAspectRatioValid((double)this.AspectRatio);
            }

            return retVal;
        }

        /// <summary>
        /// Draws the barcode.
        /// </summary>
        protected override void DrawBarcode()
        {
            try
            {
                // The encoder may raise the error level through the ref argument. The new level is
                // written back to the property, which calls ArrangeBarcode again.
                Pdf417ErrorCorrectionLevel tempErrorCorrectionLevel = this.ErrorCorrectionLevel;

                string msg = Encoder.GenerateBarcodeMsg(this.Data,
                                                        this.EncodingMode,
                                                        ref tempErrorCorrectionLevel,
                                                        this.UseMinimumErrorCorrectionLevel,
                                                        new SizeSettings(this.Columns, this.Rows, this.AspectRatio),
                                                        this.XDimension);
                if (string.IsNullOrEmpty(msg) == false)
                {
                    if (tempErrorCorrectionLevel != this.ErrorCorrectionLevel)
                    {
                        this.ErrorCorrectionLevel = tempErrorCorrectionLevel;
                    }

                    // draw the barcode
                    DrawBarcodeMatrix(msg);
                }
            }
            catch (ArgumentException ex)
            {
                ErrorMessage(ex);
                ClearBarcodeGrid();
            }
        }

        /// <summary>
        /// Returns fake data to be presented at design time.
        /// </summary>
        /// <returns>Fake data.</returns>
        protected override string GetDesignTimeFakeData()
        {
            return "Pdf 417";
        }

        internal override protected double CalculateAspectRatio()
        {
            if (!this.IsValid)
                return base.CalculateAspectRatio();

            if (this.BarcodeGrid.RowsDefinition.Count != 0)
            {
                // AspectRatio should be applied only if both Rows and Columns properties are null.
                if (this.AspectRatio != NullValue && this.Rows == NullValue && this.Columns == NullValue)
                {
                    // The property gives height per width, and this method returns width per
                    // height, so the value is inverted.
                    return 1 / (double)this.AspectRatio;
                }

                return (double)this.BarcodeGrid.ColumnsDefinition.Count / (double)this.BarcodeGrid.RowsDefinition.Count;
            }
            else
            {
                // This fallback is used when no rows have been built yet.
                return 0.5;
            }
        }

        internal override protected Size CalculateDefaultSize(double aspectRatio)
        {
            if (!this.IsValid)
                return base.CalculateDefaultSize(aspectRatio);

            double width = this.BarcodeGrid.ColumnsDefinition.Count * MeasureHelper.GetXPixels(this.XDimension);
            double height = this.BarcodeGrid.RowsDefinition.Count * MeasureHelper.GetYPixels(this.Encoder.YDimension);

            // AspectRatio should be applied only if both Rows and Columns properties are null.
            if (this.AspectRatio != NullValue && this.Rows == NullValue && this.Columns == NullValue)
            {
                // An explicit ratio overrides the measured height only when both Rows and Columns
                // are null.
                height = width * (double)this.AspectRatio;
            }

            return new Size(width, height);
        }

        internal override void OnWidthToHeightRatioChanged(double oldValue, double newValue)
        {
            // Reading Encoder creates it when it is null, so this condition is always true once
            // newValue is positive. YDimension stays equal to WidthToHeightRatio * XDimension.
            if (newValue > 0 && this.Encoder != null)
            {
                this.Encoder.YDimension = newValue * this.XDimension;
            }

            base.OnWidthToHeightRatioChanged(oldValue, newValue);
        }

        internal override void OnXDimensionChanged(double oldValue, double newValue)
        {
            if (newValue > 0 && this.Encoder != null)
            {
                this.Encoder.YDimension = this.WidthToHeightRatio * newValue;
            }

            base.OnXDimensionChanged(oldValue, newValue);
        }

        #endregion //Base override

        #region Drawing methods

        private void DrawBarcodeMatrix(string msg)
        {
            // Add the vertical quetzone
            AddVerticalQuietZone(2);

            // Add the horizontal quetzone
            AddHorizontalQuietZone(2);

            // encode the data into the barcode
            EncodeCodewordsIntoBars(msg);

            // Add the horizontal quetzone
            AddHorizontalQuietZone(2);

            // Add the vertical quetzone
            AddVerticalQuietZone(2);
        }

        private void EncodeCodewordsIntoBars(string codewords)
        {
            int codewordsIndex = 0;

            int ecLevel = (int)this.ErrorCorrectionLevel;

            areColumnsAdded = false;

            // Rows are added one per code row, but columns are only added on the first pass, so
            // the grid gets one set of columns: start, left indicator, data columns, right
            // indicator and stop.
            for (int row = 0; row < Encoder.CodeRowsNumber; row++)
            {
                AddRow(1, GridUnitType.Star);

                // need to add columns only once
                if (areColumnsAdded == false)
                {
                    // add the start columns
                    AddColumns(17);
                    AddColumns(17);

                    // add bars columns
                    for (int i = 0; i < Encoder.CodeColumnsNumber; i++)
                    {
                        AddColumns(17);
                    }

                    // add end columns
                    AddColumns(17);
                    AddColumns(18);

                    areColumnsAdded = true;
                }
            }

            // iterate through the rows
            for (int row = 0; row < Encoder.CodeRowsNumber; row++)
            {
                // Get the t cluster
                int cluster = row % 3;

                int[] map = Pdf417Encoder.Clusters[cluster];

                int leftCodeWord;
                int rightCodeWord;

                switch (cluster)
                {
                    // Row indicator words in PDF417 carry, across three rows, the row count, the
                    // column count and the error level; cluster 0 holds rows, cluster 1 the error
                    // level with the row remainder, cluster 2 the columns. 30 * (row / 3) advances
                    // the value every three rows.
                    case 0:
                        // Cluster 0: the left indicator holds (rows - 1) / 3, and the right one
                        // holds columns - 1. Example: 10 rows and 4 columns on row 0 give left 3
                        // and right 3.
                        leftCodeWord = 30 * (row / 3) + (Encoder.CodeRowsNumber - 1) / 3;
                        rightCodeWord = 30 * (row / 3) + Encoder.CodeColumnsNumber - 1;
                        break;
                    case 1:
                        // Cluster 1 combines ecLevel * 3 with (rows - 1) % 3. For example, level 2
                        // with 10 rows gives 6 + 0 = 6 on row 1.
                        leftCodeWord = 30 * (row / 3) + ecLevel * 3 + (Encoder.CodeRowsNumber - 1) % 3;
                        rightCodeWord = 30 * (row / 3) + (Encoder.CodeRowsNumber - 1) / 3;
                        break;
                    case 2:
                    default:
                        // Cluster 2 mirrors cluster 0: the columns value is on the left and the
                        // error level value is on the right.
                        leftCodeWord = 30 * (row / 3) + Encoder.CodeColumnsNumber -1;
                        rightCodeWord = 30 * (row / 3) + ecLevel * 3 + (Encoder.CodeRowsNumber - 1) % 3;
                        break;
                }

                // indicate the left column
                int columnIndex = 2;

                // draw the start pattern
                EncodeChar(130728, 17, row + 2, (int)columnIndex);
                columnIndex += 17;

                // draw the left row symbol
                EncodeChar(map[leftCodeWord], 17, row + 2, (int)columnIndex);
                columnIndex += 17;

                // draw the next code words
                int count = 0;
                while (count < Encoder.CodeColumnsNumber)
                {
                    // Each char of msg is used as a codeword index into the cluster map, so msg
                    // must hold exactly CodeRowsNumber * CodeColumnsNumber chars, or this index
                    // runs past its end.
                    EncodeChar(map[(int)codewords[codewordsIndex++]], 17, row + 2, (int)columnIndex);
                    columnIndex += 17;
                    count++;
                }

                // draw the right row symbol
                EncodeChar(map[rightCodeWord], 17, row + 2, (int)columnIndex);
                columnIndex += 17;

                // draw the stop pattern
                EncodeChar(260649, 18, row + 2, (int)columnIndex);
            }
        }

        private void EncodeChar(int pattern, int len, int startRow, int startColumn)
        {
            // Patterns are read from the most significant of len bits down, so for len 17 the mask
            // starts at 1 << 16.
            int bitMask = 1 << (len - 1);
            // The polarity is taken from the first bit and each pixel is compared with it, so
            // pixelIsWhite is true for every module matching the first one. Runs of equal modules
            // are merged into one cell.
            bool isWhite = (pattern & bitMask) != 0;
            bool previousPixelIsWhite = ((pattern & bitMask) != 0) == isWhite;

            int cellWidth = 0;

            for (int i = 0; i < len; i++)
            {
                bool pixelIsWhite = ((pattern & bitMask) != 0) == isWhite;

                if (pixelIsWhite != previousPixelIsWhite)
                {
                    FillCell((int)(startColumn + i - cellWidth),
                                            cellWidth,
                                            startRow,
                                            1,
                                            previousPixelIsWhite);

                    cellWidth = 1;
                }
                else
                {
                    cellWidth++;
                }

                bitMask >>= 1;
                previousPixelIsWhite = pixelIsWhite;
            }

            // The last run never meets a change inside the loop, so it is filled here.
            if (cellWidth > 0)
            {
                FillCell((int)(startColumn + len - cellWidth), cellWidth, startRow, 1, previousPixelIsWhite);
            }
        }
        #endregion //Drawing methods

        internal static bool IsNullValue(int? value)
        {
            return value == null;

        }
    }
}
