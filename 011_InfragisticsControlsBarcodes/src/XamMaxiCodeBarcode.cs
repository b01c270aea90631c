using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Windows.Licensing;
using System.Windows.Controls;
using Infragistics.Windows.Themes;
using Infragistics.Windows;
using Infragistics.Controls.Barcodes; 

namespace Infragistics.Controls.Barcodes
{
    /// <summary>
    /// Holds module sizes derived from one bounding height. RDimensions stays null until
    /// UpdateDimensions has run, so call it before reading any field.
    /// </summary>
    internal class Dimensions
	{
		public double ModuleW;
		public double ModuleX;
		public double ModuleY;
		public double ModuleV;
		public double[] RDimensions;

		/// <summary>
		/// For example, lDimension 290 gives ModuleW 10, ModuleV about 11.547 and ModuleY about
		/// 8.66, all before pixel conversion.
		/// </summary>
		public void UpdateDimensions(double lDimension)
		{
			// The values are verticals (as MaxiCode is a hexa matrix 33x30) and all the dimension calculation are based on the bounding height which is the distance between the top and the bottomm side / vertice.
			// lDimension / 29 (27 + 2 including Hzone)
			ModuleW = lDimension / 29;

			// ModuleV is the height of an hexagonal module if the side of the module is ModuleW
			ModuleV = 2 / Math.Sqrt(3) * ModuleW;

			// When measuring the module in the horizontal direction the minimum measure is the half distance to the longest vertice, this is based on the algorithm used to generate the figures for each module
			ModuleX = ModuleW;

			// In the vertical direction, the 33x30 matrix, there is a shift of 50% for each odd row, therefore the measure is: the distance between two even rows + the half height of the hexagon
			ModuleY = 1.5 / Math.Sqrt(3) * ModuleW;

			// The conversion runs only after every ratio is taken, so ModuleV and ModuleY come
			// from the unconverted width. Vertical sizes use the Y conversion and horizontal sizes
			// use the X conversion. ModuleY equals three quarters of ModuleV (1.5/√3 = 0.75 ×
			// 2/√3).
			ModuleY = MeasureHelper.GetYPixels(ModuleY);
			ModuleW = MeasureHelper.GetXPixels(ModuleW);
			ModuleV = MeasureHelper.GetYPixels(ModuleV);
			ModuleX = MeasureHelper.GetXPixels(ModuleX);

			// the R dimensions are used for the big center circle's radiuses
			RDimensions = new double[6];
			// The rings scale by lDimension / 25.5, not by the module width. For example,
			// lDimension 255 gives x = 10, so RDimensions[0] is 10 times the converted 0.51.
			double x = lDimension / 25.5;

			RDimensions[0] = x * MeasureHelper.GetXPixels(0.51);
			RDimensions[1] = x * MeasureHelper.GetXPixels(1.18);
			RDimensions[2] = x * MeasureHelper.GetXPixels(1.86);
			RDimensions[3] = x * MeasureHelper.GetXPixels(2.53);
			RDimensions[4] = x * MeasureHelper.GetXPixels(3.20);
			RDimensions[5] = x * MeasureHelper.GetXPixels(3.87);
		}
	}

	[LicenseProvider(typeof(UltraLicenseProvider))]
	[UltraLicense("XamMaxiCodeBarcode", UltraLicenseAttribute.WpfProductType.DataVisualization)]
	[WFWidget("UltraMaxiCodeBarcode", IsLicensed = true)]
	public class XamMaxiCodeBarcode : XamBarcode
	{
		/// <summary>
		/// PART - ModulesPanel
		/// </summary>
		private const string ModulesPanelName = "ModulesPanel";

		#region dependency properties

		/// <summary>
		/// Identifies the <see cref="Mode"/> dependency property
		/// </summary>
		public static readonly DependencyProperty ModeProperty = DependencyProperty.Register("Mode", typeof(ModeIndicator), typeof(XamMaxiCodeBarcode), new PropertyMetadata(ModeIndicator.Mode4, OnModeChanged));

		/// <summary>
		/// Identifies the <see cref="PostalCode"/> dependency property
		/// </summary>
		public static readonly DependencyProperty PostalCodeProperty = DependencyProperty.Register("PostalCode", typeof(string), typeof(XamMaxiCodeBarcode), new PropertyMetadata(string.Empty, OnPostalCodeChanged));

		/// <summary>
		/// Identifies the <see cref="ServiceClass"/> dependency property
		/// </summary>
		public static readonly DependencyProperty ServiceClassProperty = DependencyProperty.Register("ServiceClass", typeof(int), typeof(XamMaxiCodeBarcode), new PropertyMetadata(0, OnServiceClassChanged));

		/// <summary>
		/// Identifies the <see cref="Country"/> dependency property
		/// </summary>
		public static readonly DependencyProperty CountryProperty = DependencyProperty.Register("Country", typeof(int), typeof(XamMaxiCodeBarcode), new PropertyMetadata(0, OnCountryChanged));

		#region internal properties

		/// <summary>
		/// Identifies the <see cref="NumberOfSymbols"/> dependency property
		/// </summary>
		private static readonly DependencyProperty NumberOfSymbolsProperty = DependencyProperty.Register("NumberOfSymbols", typeof(int), typeof(XamMaxiCodeBarcode), new PropertyMetadata(1, OnNumberOfSymbolsChanged));

		/// <summary>
		/// Identifies the <see cref="SymbolPosition"/> dependency property
		/// </summary>
		private static readonly DependencyProperty SymbolPositionProperty = DependencyProperty.Register("SymbolPosition", typeof(int), typeof(XamMaxiCodeBarcode), new PropertyMetadata(1, OnSymbolPositionChanged));
		#endregion
		#endregion

		#region fields

		/// <summary>
		/// Starts true and is false only while ArrangeBarcode is generating. ArrangeBarcode and
		/// IsPostalCodeValid both read it.
		/// </summary>
		private bool _isSymbolGenerated = true;

		private MaxiCodeAlgorithm _maxiCodeAlgorithm;

		/// <summary>
		/// Set only in CalculateErrorCorrectionLevel, which runs only on a Mode change. Until then
		/// it keeps the enum's default value.
		/// </summary>
		MaxiCodeErrorCorrectionLevel errorCorrectionLevel;

		#endregion // Fields

		#region Constructor
		public XamMaxiCodeBarcode()
		{
			DefaultStyleKey = typeof(XamMaxiCodeBarcode);
			Utilities.ValidateLicense(typeof(XamMaxiCodeBarcode), this);
		} 
		#endregion

		#region properties

		#region Public properties

		internal XamMaxiCodeBarcodeView MaxiCodeBarcodeView { get; set; }

		/// <summary>
		/// Gets the MaxiCodeAlgorithm object which is used to generate the content of the barcode
		/// </summary>
		private MaxiCodeAlgorithm MaxiCodeAlgorithm
		{
			get
			{
				if (_maxiCodeAlgorithm == null)
				{
					// Created on first use and then reused for the control's lifetime.
					// ClearSymbolProperties resets its state before each generation.
					_maxiCodeAlgorithm = new MaxiCodeAlgorithm(SRP);
				}
				return _maxiCodeAlgorithm;
			}
		}

		/// <summary>
		/// Gets the ModulesPanel.
		/// </summary>
		internal MaxiCodeModulesPanel ModulesPanel { get; set; }

		internal bool IsSymbolGenerated
		{
			get { return _isSymbolGenerated; }
			set { _isSymbolGenerated = value; }
		}

		#region dependency property wrappers

		#region Mode

		/// <summary>
		/// Gets or sets the encoding mode of the barcode.
		/// </summary>
		public ModeIndicator Mode
		{
			get { return (ModeIndicator)this.GetValue(ModeProperty); }
			set { this.SetValue(ModeProperty, value); }
		}

		#endregion // Mode

		#region PostalCode

		/// <summary>
		/// Gets or sets the postal code that will be displayed in the barcode.
		/// </summary>
		/// <remarks>
        /// <p class="body">The available characters of this input data item are alphanumeric upper case characters, 
        /// representing 86 different characters. No part of the postal code should be denoted by lower case characters. 
        /// The postal code is split into two parts: the part to the left of the separator character is termed 
        /// primary postal code, numeric characters only; the part to the right of the separator character is 
        /// termed secondary postal code, numeric or upper case characters. The primary code always contains 9 
        /// characters where zeros are used to pad the unused positions; the secondary code always contains 6 
        /// characters where unused positions are padded with zeros. Neither package weight nor number of packages 
        /// in shipment is to be defined by the postal code. If the customer uses all available 9 positions for 
        /// alpha-numeric representation, then it is impossible to include the data characters of the separator (015), 
        /// last (028) and only (029)items. This will interfere with proper unambiguous message parsing at reception site.
        /// </p>
        /// </remarks>
		public string PostalCode
		{
			get { return (string)this.GetValue(PostalCodeProperty); }
			set { this.SetValue(PostalCodeProperty, value); }
		}

		#endregion // PostalCode

		#region ServiceClass

		/// <summary>
		/// Gets or sets the service class parameter that will be shown in the barcode.
		/// The input data represents the decimal value of 3 Service classes required in UPS and USPS.
		/// </summary>
		/// <remarks>
        /// <p class="body">
        /// This input data item must be represented by 3 numeric characters representing a decimal value to be encoded 
        /// in binary. The significant configuration of input data item is represented by a codeword of 4 or 6 bits as follows:
        /// <ul>
        /// <li>UPS has 10 service classes where only 6 are presumed to be in use as disclosed by (036):  0, 1, 2, 3, 4, and 7</li>
        ///	<li>the result is 1 or 0 to be encoded in codeword space, zero padded to a full 4-bit codeword (value from 0 to 15). 
        ///     There are 11 potential service classes for USPS as disclosed by patent No.: 5,325,298; (076), (092), (093), and  
        ///     (094), ranging from 705 to 826. The significant configuration of input data item is represented as follows:
        ///     <ul>
        ///     <li>725 --> 000101</li>
        ///     <li>730 --> 000110</li>
        ///     <li>726 --> 001101</li>
        ///     <li>707 --> 001110</li>
        ///     <li>826 --> 01 0001</li>
        ///     <li>820 --> 01 0010</li>
        ///     <li>823 --> 01 0011</li>
        ///     <li>811 --> 01 0100</li>
        ///     <li>822 --> 01 0101</li>
        ///     <li>821 --> 01 0110</li>
        ///     <li>705 --> 01 0111</li>
        ///     <li>800 --> 01 0111</li>
        ///     </ul>
        ///     in addition to the code words above, the service class 705 has the below codes assigned. Only one shall be used.
        ///     <ul>
        ///     <li>805 --> 001111</li>
        ///     <li>706 --> 101101</li>
        ///     <li>812 --> 010100 </li>
        ///     </ul>
        ///     Adding the RTS Function GYC (transmit data as is) to reception site for first, intermediate, only, 
        ///     and/or last item simplifies all unambiguous parsing and eliminates the need for any codeword identification 
        ///     transmitted or to parse at reception. It is based on GYC function in combining and uncoupling methods with 
        ///     X06 (convert to base 900) and encoding with 901 or 902. The parsing function may be used for codewords 
        ///     913, 914, and 915. There is no coupling between UPS and USPS service classes
        ///     <li>When positional information is made by codewords 913,914,or 915, these methods provide unambiguous 
        ///     parsing of the input data item. Each method outlined require encoding independent of the other data and 
        ///     is input/output based with RTS function GYC implemented to isolate the input data item and transmit it 
        ///     directly to the end user (reception) with or without the header (923) and trailer (028)(029). GYC with the 
        ///     above methods provides an independent method for multiple symbol messages, and eliminates the requirements 
        ///     for additional format codewords and their usage. The above methods provide (via GYC) unambiguous isolated 
        ///     parsing of the input data items for use with any possible variants of the message. Requiring GYC on decoding 
        ///     of the input data item for all the above methods foils conventional HUFFMAN’s implementation of bar code.
        ///     </ul> 
        /// </p> 
        /// </remarks>
		public int ServiceClass
		{
			get { return (int)this.GetValue(ServiceClassProperty); }
			set { this.SetValue(ServiceClassProperty, value); }
		}
		#endregion // ServiceClass

		#region Country
		/// <summary>
		/// Gets or sets the country code encoded in the barcode.
		/// </summary>
		/// <remarks>
        /// <p class="body">
        /// This input data item is represented as follows: Where UPS is processing the secondary postal code attached 
        /// to the 0, 2, 3 and 4 modes, the country code specification is both unnecessary and inappropriate: since it 
        /// is impossible for a customer to receive a different country code than United States, the customer shall use 
        /// zero.  The country code ranges from 000-899.  The country code is described by ISO 3166-1983:  Codes for 
        /// the representation of names of countries,  and is numeric.  There are three digits in each code, but codes 
        /// in the range 900-999 are used for ad-hoc requirements (for example describing the United Kingdom as UK).  
        /// The country code is stored in 4 bits of the data word wherever it fits.  The order in which these data words 
        /// are generated is from right to left, bottom to top.
        /// In Mode 3 there are 10 codewords available for the country code, parity terms excluded.  This will provide 
        /// 900 degrees of freedom.  This is sufficient countries in the country specification code ISO 3166-1983:  
        /// Codes for the representation of names of countries. Ten codewords provide for 
        /// (C#1 * 30) + (C#2 * 29) + (C#3 * 28)+ ... + (C#10 * 21) = 900 
        /// </p>  
        /// </remarks>
		public int Country
		{
			get { return (int)this.GetValue(CountryProperty); }
			set { this.SetValue(CountryProperty, value); }
		}
		#endregion // Country

		#region internal properties

		#region NumberOfSymbols

		/// <summary>
        /// <p class="body">
        /// The FIRST codeword following the header (922) of each data segment contains the continuation and length 
        /// parameters and indicates whether this is the last data segment (922). The optional field, bit 6 should 
        /// be set to “0” to enable the fiels extraction as specified. The continuation bit, bit 5, should be set to 
        /// “1” to indicate to the decoder that a following data transmission will require initialization. The CCW 
        /// index representing the number of data codewords in each segment should be set to “7” (011) indicating 
        /// an initialization size of thirty-nine codewords, including header (922), length parameters and 
        /// End-of-Message in both message chains.
        /// </p>
        /// 
		/// </summary>
		private int NumberOfSymbols
		{
			get { return (int)this.GetValue(NumberOfSymbolsProperty); }
			set { this.SetValue(NumberOfSymbolsProperty, value); }
		}
		#endregion // NumberOfSymbols

		#region SymbolPosition

		/// <summary>
		/// Position of the barcode within the symbol.
		/// </summary>
		private int SymbolPosition
		{
			get { return (int)this.GetValue(SymbolPositionProperty); }
			set { this.SetValue(SymbolPositionProperty, value); }
		}
		#endregion // SymbolPosition

		#endregion // Internal properties

		#endregion // Dependency property wrappers

		#endregion // Public properties

		#endregion

		#region methods

		#region Public methods
		/// <summary>
		/// Builds the visual tree for the Barcode when a new template is applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// The template may lack this part. The cast then yields null, and ArrangeBarcode,
			// UpdateBackground and UpdateForeground do nothing.
			this.ModulesPanel = this.GetTemplateChild(ModulesPanelName) as MaxiCodeModulesPanel;
			if (this.ModulesPanel != null)
			{
				this.ModulesPanel.Barcode = this;
				this.ModulesPanel.Background = this.Background;
				if (this.ModulesPanel.FiguresPath != null)
				{
					this.ModulesPanel.FiguresPath.Fill = this.Foreground;
					this.ModulesPanel.FiguresPath.Stroke = this.Foreground;
				}
			}
			// Runs after the panel is wired up, because ArrangeBarcode returns at once without a
			// panel.
			this.ArrangeBarcode();
		}

		protected override void OnStretchChanged(Stretch oldValue, Stretch newValue)
		{
			base.OnStretchChanged(oldValue, newValue);
			if (this.ModulesPanel != null)
			{
				// Only re-lays out the existing modules. The symbol is not regenerated.
				this.ModulesPanel.InvalidateMeasure();
			}
		}

		#endregion

		#region Protected methods

		/// <summary>
		/// Validates the data that is going to be encoded in the barcode.
		/// </summary>
		/// <param name="data">The data string.</param>
		/// <returns>
		/// True if <paramref name="data"/> is valid Else returns false.
		/// </returns>
		protected override bool ValidateData(string data)
		{
			bool res = true;

			// Null or empty data skips the character check, so only the base validation decides.
			if (!string.IsNullOrEmpty(data))
			{
				res = BarcodeAlgorithm.AreCharsValid(data, MaxiCodeAlgorithm.ValidMaxiCodeCharSet);
			}

			// The non-short-circuit & makes the base validation run even when the character check
			// failed.
			return base.ValidateData(data) & res;
		}
			
		/// <summary>
		/// Validates the parameters present in the barcode.
		/// </summary>
		/// <returns>
		/// true if the parameters are valid.
		/// </returns>
		protected override bool ValidateParameters()
		{
			// Short-circuits in this order, so a bad country hides any service class or postal
			// code check.
			return base.ValidateParameters()
				&& IsCountryValid(this.Country)
				&& IsServiceClassValid(this.ServiceClass)
				&& IsPostalCodeValid(this.PostalCode);
		}
		
		/// <summary>
		/// Updates the barcode and its visual tree.
		/// </summary>
		protected internal override void ArrangeBarcode()
		{
			// Without the panel even the base arrange is skipped.
			if (this.ModulesPanel == null)
			{
				return;
			}

			base.ArrangeBarcode();

			// Removes the previously drawn modules so an invalid state never shows a stale symbol.
			if (!IsValid)
			{
				this.ClearSymbolProperties();
			}

			// A false flag means a generation is already running. This stops re-entry from
			// property changes raised during it.
			if (!IsValid || !IsSymbolGenerated)
			{
				return;
			}

			// Cleared before generating so nested ArrangeBarcode calls return early. Modules are
			// cleared again even when the control is valid, so each run starts empty.
			this._isSymbolGenerated = false;
			this.ClearSymbolProperties();

			try
			{
				// Only ArgumentException is caught and shown through ErrorMessage. A null result
				// leaves the panel empty.
				byte[] inputData = this.MaxiCodeAlgorithm.GenerateEncodingData(this.Data, this.Mode, this.errorCorrectionLevel, PostalCode, ServiceClass, Country);
				if (inputData != null)
				{
					this.CreateModules(inputData);
				}
			}
			catch (ArgumentException exception)
			{
				this.ErrorMessage(exception);
			}

			this._isSymbolGenerated = true;
		}

		protected override string GetDesignTimeFakeData()
		{
			return "MaxiCode";
		}

		internal override XamBarcodeView CreateView()
		{
			return new XamMaxiCodeBarcodeView(this);
		}

		internal override void OnViewCreated(XamBarcodeView view)
		{
			base.OnViewCreated(view);
			this.MaxiCodeBarcodeView = (XamMaxiCodeBarcodeView)view;
		}

		/// <summary>
		/// Gets called when Background property is changed.
		/// </summary>
		protected internal override void UpdateBackground()
		{
			if (this.ModulesPanel == null)
			{
				return;
			}

			this.ModulesPanel.Background = this.Background;
		}

		/// <summary>
		/// Gets called when Foreground property is changed.
		/// </summary>
		protected internal override void UpdateForeground()
		{
			if (this.ModulesPanel == null || this.ModulesPanel.FiguresPath == null)
			{
				return;
			}

			this.ModulesPanel.FiguresPath.Fill = this.Foreground;
			this.ModulesPanel.FiguresPath.Stroke = this.Foreground;
		}

		#endregion

		#region Private methods

		private void ClearSymbolProperties()
		{
			this.MaxiCodeAlgorithm.ClearProperties();
			this.ModulesPanel.Modules.Clear();
			this.ModulesPanel.InvalidateMeasure();
		}

		private static void OnModeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((XamMaxiCodeBarcode)d).OnModeChanged((ModeIndicator)e.OldValue, (ModeIndicator)e.NewValue);
		}

		private void OnModeChanged(ModeIndicator oldValue, ModeIndicator newValue)
		{
			// Must run before ArrangeBarcode, which passes the level to the algorithm. Mode5 gets
			// the high level and every other mode the standard one.
			this.CalculateErrorCorrectionLevel();
			this.ArrangeBarcode();
		}

		private static void OnPostalCodeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((XamMaxiCodeBarcode)d).OnPostalCodeChanged((string)e.OldValue, (string)e.NewValue);
		}

		private void OnPostalCodeChanged(string oldValue, string newValue)
		{
			// The property has already taken the new value. On failure only the redraw is skipped,
			// so the previous symbol stays on screen next to the error.
			if (!this.IsPostalCodeValid(newValue))
			{
				ArgumentException exception = new ArgumentException(String.Format(CultureInfoHelper.CultureToUse, SRP.GetString("InvalidPostalCode")));
				this.ErrorMessage(exception);
				return;
			}

			this.ArrangeBarcode();
		}

		private static void OnServiceClassChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((XamMaxiCodeBarcode)d).OnServiceClassChanged((int)e.OldValue, (int)e.NewValue);
		}

		private void OnServiceClassChanged(int oldValue, int newValue)
		{
			if (!this.IsServiceClassValid(newValue))
			{
				// The message names 0 and 999 as bounds, but acceptance is decided by
				// MaxiCodeAlgorithm for the current Mode.
				ArgumentException exception = new ArgumentException(String.Format(CultureInfoHelper.CultureToUse, SRP.GetString("InvalidPropertyValue"), "ServiceClass", 0.ToString(CultureInfoHelper.CultureToUse), 999.ToString(CultureInfoHelper.CultureToUse)));
				this.ErrorMessage(exception);
				return;
			}

			this.ArrangeBarcode();
		}

		private static void OnCountryChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((XamMaxiCodeBarcode)d).OnCountryChanged((int)e.OldValue, (int)e.NewValue);
		}

		private void OnCountryChanged(int oldValue, int newValue)
		{
			if (!this.IsCountryValid(newValue))
			{
				ArgumentException exception = new ArgumentException(String.Format(CultureInfoHelper.CultureToUse, SRP.GetString("InvalidPropertyValue"), "Country", 0.ToString(CultureInfoHelper.CultureToUse), 999.ToString(CultureInfoHelper.CultureToUse)));
				this.ErrorMessage(exception);
				return;
			}

			this.ArrangeBarcode();
		}

		private static void OnNumberOfSymbolsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			// Clamps to the range 1 to 8, so 12 is stored as 8 and 0 as 1. SetValue re-enters this
			// callback with the clamped value, and the outer call then continues with the original
			// value.
			int newValueInt = int.Parse(e.NewValue.ToString(), CultureInfoHelper.CultureToUse);

			if (newValueInt < 1)
			{
				d.SetValue(e.Property, 1);
			}
			else if (newValueInt > 8)
			{
				d.SetValue(e.Property, 8);
			}

			((XamMaxiCodeBarcode)d).OnNumberOfSymbolsChanged((int)e.OldValue, (int)e.NewValue);
		}

		private void OnNumberOfSymbolsChanged(int oldValue, int newValue)
		{

		}

		private static void OnSymbolPositionChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			// Same 1 to 8 clamping and re-entry as for NumberOfSymbols.
			int newValueInt = int.Parse(e.NewValue.ToString(), CultureInfoHelper.CultureToUse);

			if (newValueInt < 1)
			{
				d.SetValue(e.Property, 1);
			}
			else if (newValueInt > 8)
			{
				d.SetValue(e.Property, 8);
			}

			((XamMaxiCodeBarcode)d).OnSymbolPositionChanged((int)e.OldValue, (int)e.NewValue);
		}

		private void OnSymbolPositionChanged(int oldValue, int newValue)
		{

		}

		private void CalculateErrorCorrectionLevel()
		{
			// Kept in the field because ArrangeBarcode reads it on every redraw, not only after a
			// Mode change.
			errorCorrectionLevel = Mode == ModeIndicator.Mode5 ? MaxiCodeErrorCorrectionLevel.HighLevel : MaxiCodeErrorCorrectionLevel.StandarLevel;
		}

		/// <summary>
		/// Walks 33 rows of 30 columns. ModulesSequence is indexed [column][row]: -1 marks a module
		/// that is always drawn, 0 one that is never drawn, and n &gt; 0 the 1-based bit position
		/// across the data. data must be long enough for the largest n.
		/// </summary>
		private void CreateModules(byte[] data)
		{
			bool isEvenRow = true;

			for (int r = 0; r < 33; r++)
			{
				for (int c = 0; c < 30; c++)
				{
					// We hide the last cell (c = 29) of odd rows (isEvenRow) to fit a 30x33 hexagon matrix in a 29x33 rectangle matrix
					if (isEvenRow || c != 29)
					{
						if (MaxiCodeAlgorithm.ModulesSequence[c][r] == -1)
						{
							// function modules
							this.AddModule(r, c);
						}
						else if (MaxiCodeAlgorithm.ModulesSequence[c][r] > 0)
						{
							// data modules
							int k = (int)Math.Floor(((double)MaxiCodeAlgorithm.ModulesSequence[c][r] - 1) / 6);
							// Six bits per codeword, with bit 1 the most significant of the six.
							// For example, n = 7 gives k = 1 and bit = 1, which tests 32 in
							// data[1]. n = 6 gives k = 0 and bit = 6, which tests 1 in data[0].
							// The top two bits of each byte are never read.
							int bit = MaxiCodeAlgorithm.ModulesSequence[c][r] - k * 6;

							// for each module we have to verify the dedicated bit (1, 2, 4, 8, 16 or 32) to determine if the dot should be black or not
							byte checker = 0;
							switch (bit)
							{
								case 1: checker = 32; break; //0010 0000
								case 2: checker = 16; break; //0001 0000
								case 3: checker = 8; break; //0000 1000
								case 4: checker = 4; break; //0000 0100
							    case 5: checker = 2; break; //0000 0010
								case 6: checker = 1; break; //0000 0001
							}

							if ((data[k] & checker) > 0)
							{
								this.AddModule(r, c);
							}
						}
					}
				}
				// Toggled once per row, after all its columns.
				isEvenRow = !isEvenRow;
			}
		}

		private void AddModule(int row, int column)
		{
            Module m = new Module()
			{
				Row = row,
				Column = column
			};
			
			this.ModulesPanel.Modules.Add(m);
		}

		#region Validation

		private bool IsServiceClassValid(int serviceClass)
		{
			return MaxiCodeAlgorithm.IsServiceClassValid(serviceClass, this.Mode);
		}

		private bool IsCountryValid(int country)
		{
			return MaxiCodeAlgorithm.IsCountryValid(country, this.Mode);
		}

		private bool IsPostalCodeValid(string postalCode)
		{
			if (string.IsNullOrEmpty(postalCode) && (Mode == ModeIndicator.Mode2 || Mode == ModeIndicator.Mode3))
			{
				// An empty postal code in Mode2 or Mode3 is accepted whenever no generation is
				// running. During generation it is accepted only if the UPS carrier prefix is not
				// in use.
				return this.IsSymbolGenerated || !this.MaxiCodeAlgorithm.IsUpsCarrierPrefixUsed;
			}

			return MaxiCodeAlgorithm.IsPostalCodeValid(postalCode, this.Mode);
		}

		#endregion
		#endregion
		#endregion
	}
}
