using System;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;

namespace Infragistics.Controls.Menus
{
	/// <summary>
	/// Utility functions used to implement various RadialMenu functionalities.
	/// </summary>
	internal static class RadialMenuUtilities
	{
		#region Utility Constants

		/// <summary>
		/// Z-order layers for the menu's parts; a higher value is drawn above a lower one. The gaps
		/// between values leave room for new layers, and the center button sits on top of
		/// everything.
		/// </summary>
		internal const int ZIndexMenu                 = 0;
		internal const int ZIndexMenuOuterRing        = 100;
		internal const int ZIndexWedgeOuterRing       = 200;
		internal const int ZIndexWedgeOuterRingArrow  = 300;
		internal const int ZIndexWedgeToolArea        = 500;
		internal const int ZIndexWedgeColorWell       = 600;
		internal const int ZIndexWedgeToolCheckmark   = 700;
		internal const int ZIndexWedgeToolHighlight   = 800;
		internal const int ZIndexMenuInnerRing        = 900;
		internal const int ZIndexMenuInnerRingFocus   = 1000;
		internal const int ZIndexCenterButton         = 1100;

		#endregion Utility Constants

		#region Utility Members
        
		private static readonly System.Windows.Media.Color Transparent      = System.Windows.Media.Colors.Transparent;
		private static readonly System.Windows.Media.Color Black            = System.Windows.Media.Colors.Black;
		private static readonly System.Windows.Media.Color White            = System.Windows.Media.Colors.White;

		internal static readonly System.Windows.Media.Brush TransparentBrush = System.Windows.Media.Brushes.Transparent;

		private static ColorNameCalculator _colorCalculator;

		#endregion Utility Members

		#region Utility Methods

		internal static double Clamp(double value, double min, double max)
		{
			if (value < min)
				return min;

			if (value > max)
				return max;

			return value;
		}


		/// <summary>
		/// Builds the shared color-name table once from every public Color property on Colors.
		/// Split names are stored with spaces, so "AliceBlue" becomes "Alice Blue".
		/// </summary>
		static RadialMenuUtilities()
		{
			var colorCalculator = new ColorNameCalculator();
			var colorProperties = typeof(System.Windows.Media.Colors).GetProperties();
			var nameBuilder = new System.Text.StringBuilder();

			foreach (var colorProperty in colorProperties)
			{
				// Only readable properties of type Color can become named colors.
				if (!colorProperty.CanRead || colorProperty.PropertyType != typeof(System.Windows.Media.Color))
					continue;

				var color = (System.Windows.Media.Color)colorProperty.GetValue(null, null);

				// Fully transparent entries are skipped, so a name lookup never answers with a
				// color that cannot be seen.
				if (color.A == 0)
					continue;

				var colorName = colorProperty.Name;

				for (int i = 0, length = colorName.Length; i < length; i++)
				{
					var c = colorName[i];

					// A space goes before each capital except the first character, which splits
					// PascalCase names into words.
					if (char.IsUpper(c) && i != 0)
						nameBuilder.Append(' ');

					nameBuilder.Append(c);
				}

				// If no space was added, the builder holds the same text as the property name, so
				// that name string is reused instead of building a new one. AddNamedColor
				// overwrites by color value, so colors that share a value (such as Aqua and Cyan)
				// keep the name enumerated last.
				colorCalculator.AddNamedColor(color, nameBuilder.Length == colorName.Length ? colorName : nameBuilder.ToString());

				// The builder is shared across iterations and must be emptied before the next
				// name.
				nameBuilder.Clear();
			}

			_colorCalculator = colorCalculator;
		}

		/// <summary>
		/// Offsets the provided color by the specified amount for R, G, and B. 
		/// The offset amount is clamped so the final values are always between 
		/// 0 and 255; A remains unchanged.
		/// </summary>
		///<param name="color">The original color.</param>
		///<param name="rgbAdjustment">The offset amount for the R, G, and B values.</param>
		///<returns>A new 'Color' with the A value maintained from <paramref name="color"/> 
		///and the R, G, and B values offset by <paramref name="rgbAdjustment"/>.</returns>
		public static System.Windows.Media.Color AdjustRgb(System.Windows.Media.Color color, int rgbAdjustment)
		{
			// The sums are done in int before clamping, so a channel cannot wrap around as a byte
			// would. With R=250 and +10, the sum 260 clamps to 255; with R=20 and -50, the sum -30
			// clamps to 0.
			return System.Windows.Media.Color.FromArgb(
				color.A,
				(byte)Math.Min(Math.Max(color.R + rgbAdjustment, 0), (int)byte.MaxValue),
				(byte)Math.Min(Math.Max(color.G + rgbAdjustment, 0), (int)byte.MaxValue),
				(byte)Math.Min(Math.Max(color.B + rgbAdjustment, 0), (int)byte.MaxValue));
		}

		/// <summary>
		/// Returns the best foreground color from the provided options to be displayed on <paramref name="background"/>.
		/// </summary>
		internal static System.Windows.Media.Color CalculateForeground(System.Windows.Media.Color background, params System.Windows.Media.Color[] foregroundColors)
		{
			// This picks the candidate with the highest contrast ratio (lighter + 0.05) / (darker
			// + 0.05), a value from 1 to 21. If several candidates tie, the first one wins. With
			// no candidates, it returns Transparent.
			double bgBrightness   = CalculateSRgbBrightness(background);
			// Starting at -1 lets the first candidate always win, since every ratio is at least 1.
			double resultContrast = -1.0;
			System.Windows.Media.Color result = Transparent;

			foreach (var foreground in foregroundColors)
			{
				double fgBrightness = CalculateSRgbBrightness(foreground);
				double contrast = fgBrightness > bgBrightness ? (fgBrightness + 0.05) / (bgBrightness + 0.05) : (bgBrightness + 0.05) / (fgBrightness + 0.05);

				if (contrast > resultContrast)
				{
					resultContrast = contrast;
					result         = foreground;
				}
			}

			return result;
		}

		/// <summary>
		/// Returns the best of black or white to use as a foreground of <paramref name="background"/>.
		/// </summary>
		internal static System.Windows.Media.Color CalculateForeground(System.Windows.Media.Color background)
		{
			// The contrast with white is 1.05 / (L + 0.05) and the contrast with black is (L +
			// 0.05) / 0.05; black is chosen only when its ratio is strictly greater. For L = 0.18,
			// black gives 4.6 and white gives about 4.57, so the result is Black. For L = 0.1,
			// black gives 3 and white gives 7, so the result is White.
			const double whiteColorBrightness = 1.0;
			const double contrastRatioConst   = 0.05;

			// https://www.w3.org/TR/WCAG20/#contrast-ratiodef
			double bgBrightness        = CalculateSRgbBrightness(background);
			double brightnessThreshold = (whiteColorBrightness + contrastRatioConst) / (bgBrightness + contrastRatioConst);
			double contrastRatioBlack  = (bgBrightness + contrastRatioConst) / contrastRatioConst;

			return contrastRatioBlack > brightnessThreshold ? Black : White;
		}

		/// <summary>
		/// Calculates a basic <see cref="Rect"/> based on <paramref name="pt"/> and <paramref name="size"/> using <paramref name="hAlign"/> and <paramref name="vAlign"/> to determine the origin of the rect.
		/// </summary>
		internal static LiteRect CalculateRect(Point pt, Size size, HorizontalAlignment hAlign, VerticalAlignment vAlign)
		{
			// The size is kept as given, and only the origin moves, based on the anchor point.
			var res = new LiteRect(0, 0, size.Width, size.Height);

			// figure out widget position.
			switch (hAlign)
			{
				// Stretch has no meaning for a fixed size, so it is treated like Left and anchors
				// the rect's left edge at the point. An alignment value not listed leaves X at 0.
				case HorizontalAlignment.Left:
				case HorizontalAlignment.Stretch:
					res.X = pt.X;
					break;

				case HorizontalAlignment.Right:
					res.X = pt.X - size.Width;
					break;

				// For a point (100, 50) and a size of 40 by 20 with Center/Center alignment, the
				// origin is (80, 40).
				case HorizontalAlignment.Center:
					res.X = pt.X - (size.Width / 2);
					break;
			}

			switch (vAlign)
			{
				// Stretch is treated like Top. A value not listed leaves Y at 0.
				case VerticalAlignment.Top:
				case VerticalAlignment.Stretch:
					res.Y = pt.Y;
					break;

				case VerticalAlignment.Bottom:
					res.Y = pt.Y - size.Height;
					break;

				case VerticalAlignment.Center:
					res.Y = pt.Y - (size.Height / 2);
					break;
			}

			return res;
		}

		/// <summary>
		/// Converts the given <paramref name="color"/> to grayscale using the w3c standard defined here: https://www.w3.org/TR/WCAG20/#relativeluminancedef.
		/// </summary>
		internal static double CalculateSRgbBrightness(System.Windows.Media.Color color)
		{
			// https://www.w3.org/TR/WCAG20/#relativeluminancedef
			return Math.Pow(color.R / (double)byte.MaxValue, 2.2) * 0.2126 +
			       Math.Pow(color.G / (double)byte.MaxValue, 2.2) * 0.7152 +
			       Math.Pow(color.B / (double)byte.MaxValue, 2.2) * 0.0722;
		}

		internal static ColorNameCalculator ColorNameCalculator
		{
			get { return _colorCalculator; }
		}

		/// <summary>
		/// Returns a solid-color brush using the specified color.
		/// </summary>
		/// <param name="color">The color that the brush is to use.</param>
		/// <returns>A solid-color brush.</returns>
		public static System.Windows.Media.Brush CreateBrush(System.Windows.Media.Color color)
		{
			return new System.Windows.Media.SolidColorBrush { Color = color };
		}

		/// <summary>
		/// Creates a new <typeparamref name="T"/> instance using the <paramref name="containerDefinitions"/>, <paramref name="item"/>, <paramref name="defaultItemsContainer"/>, and <paramref name="fallback"/> to initialize it.
		/// </summary>
		internal static T CreateContainer<T>(object item, System.Collections.Generic.IList<ItemContainerDefinition> containerDefinitions, Func<DataTemplate> defaultItemsContainer, Func<T> fallback)
			where T : class
		{
			// Resolution order: the first definition whose Condition matches the item, then the
			// default template, then the fallback factory. A null result is possible only when
			// every step yields nothing.
			T result = default(T);
			DataTemplate dataTemplate = null;

			if (containerDefinitions != null)
			{
				foreach (var definition in containerDefinitions)
				{
					var condition = definition.Condition;

					// A definition with a null Condition never matches and is skipped.
					if (condition?.IsMatch(item) == true)
					{
						dataTemplate = definition.ItemContainerTemplate;
						break;
					}
				}
			}

			if (dataTemplate == null && defaultItemsContainer != null)
				dataTemplate = defaultItemsContainer();

			// If the template's root is not a T, the cast gives null and the fallback is used.
			if (dataTemplate != null)
				result = dataTemplate.LoadContent() as T;

			if (result == null && fallback != null)
				result = fallback();

			return result;
		}

		internal static bool Equals(System.Windows.Media.Color colorX, System.Windows.Media.Color colorY)
		{
			return colorX == colorY;
		}

		/// <param name="animator">The animator to check.</param>
		/// <returns>True if the animation is still running (or should be) false otherwise.</returns>
		internal static bool IsAnimatorActive(Infragistics.DoubleAnimator animator)
		{
			// Active means the animator reports it is running and its elapsed time is still below
			// its interval. A null animator counts as inactive.
			return animator != null && animator.AnimationActive() && animator.GetElapsedMilliseconds() < animator.IntervalMilliseconds;
		}

		#endregion Utility Methods
	}

	/// <summary>
	/// Maps colors to the nearest known name using squared CIELAB distance.
	/// </summary>
	internal class ColorNameCalculator
	{
		private System.Collections.Generic.Dictionary<System.Windows.Media.Color, string> _colorNames;
		private System.Collections.Generic.Dictionary<System.Windows.Media.Color, string> _closestColorNames;

		internal ColorNameCalculator()
		{
			_colorNames        = new System.Collections.Generic.Dictionary<System.Windows.Media.Color, string>();
			_closestColorNames = new System.Collections.Generic.Dictionary<System.Windows.Media.Color, string>();
		}

		public void AddNamedColor(System.Windows.Media.Color color, string name)
		{
			// Adding the same color again replaces its name.
			_colorNames[color] = name;
		}

		public string GetColorName(System.Windows.Media.Color color)
		{
			// Each distinct color queried is cached, so the full scan over named colors runs only
			// once per color.
			if (!_closestColorNames.TryGetValue(color, out string colorName))
				_closestColorNames[color] = colorName = CalculateColorName(color);

			return colorName;
		}

		/// <summary>
		/// The scan is linear over all named colors. With an empty table it returns null. On equal
		/// distances, the first color enumerated is kept.
		/// </summary>
		public string CalculateColorName(System.Windows.Media.Color color)
		{
			// http://stackoverflow.com/questions/22564333/given-an-rgb-value-return-the-likely-color-name
			double minDistance = double.MaxValue;
			string minDistanceColorName = null;

			foreach (var kvp in _colorNames)
			{
				double colorDistance = GetColorDifference(kvp.Key, color);

				if (colorDistance < minDistance)
				{
					minDistance = colorDistance;
					minDistanceColorName = kvp.Value;
				}
			}

			return minDistanceColorName;
		}


		//	Copied code from http://www.easyrgb.com/index.php?X=DELT&H=11#text11
		internal static double GetColorDifference(System.Windows.Media.Color baseColor, System.Windows.Media.Color color)
		{
			RGBToCIELAB(baseColor, out double L_Base, out double a_Base, out double b_Base);
			RGBToCIELAB(color, out double L_Other, out double a_Other, out double b_Other);

			// This is the squared Euclidean distance in Lab space. The square root is left out
			// because it does not change which color is nearest.
			return Math.Pow(L_Base - L_Other, 2) + Math.Pow(a_Base - a_Other, 2) + Math.Pow(b_Base - b_Other, 2);
		}

		private static void RGBToCIELAB(System.Windows.Media.Color color, out double l, out double a, out double b)
		{
			//	sRGB to XYZ
			double realNumberRangeR = color.R / 255.0;
			// Channels are scaled to the range 0 to 1 and fed to the sRGB-to-XYZ matrix without
			// gamma linearization.
			double realNumberRangeG = color.G / 255.0;
			double realNumberRangeB = color.B / 255.0;

			//	Linearization into [0, 1] get X Y Z
			double XIncome = (realNumberRangeR * 0.412453) + (realNumberRangeG * 0.35758) + (realNumberRangeB * 0.180423);
			double YIncome = (realNumberRangeR * 0.212671) + (realNumberRangeG * 0.71516) + (realNumberRangeB * 0.072169);
			double ZIncome = (realNumberRangeR * 0.019334) + (realNumberRangeG * 0.119193) + (realNumberRangeB * 0.950227);

			//	Assumed illuminant is D65
			// http://www.w3.org/TR/WCAG20/
			double x = RGBToCIELABHelper(XIncome / 0.95047);
			// Each axis is divided by the D65 reference white (0.95047, 1.0, 1.08883), so white
			// maps to about L = 100, a = 0, b = 0.
			double y = RGBToCIELABHelper(YIncome / 1.0);
			double z = RGBToCIELABHelper(ZIncome / 1.08883);

			l = (116.0 * y) - 16;
			a = 500.0 * (x - y);
			b = 200.0 * (y - z);
		}

		private static double RGBToCIELABHelper(double value)
		{
			// Below 0.008856, the cube root is replaced by a linear segment that meets it at the
			// threshold. This keeps the slope finite near black.
			if (value > 0.008856)
			{
				return Math.Pow(value, 1.0 / 3.0);
			}
			else
			{
				return (7.787 * value) + (16.0 / 116.0);
			}
		}
	}

	#region RadialMenuVisualData

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuVisualData : IVisualData
	{
		#region Properties

		/// <summary>
		/// Gets and sets the Viewport of the visual data.
		/// </summary>
		public Rect Viewport {get; set;}

		/// <summary>
		/// Gets and sets the visual appearance data for the menu area.
		/// </summary>
		public PrimitiveVisualData MenuArea { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the outer ring.
		/// </summary>
		public PrimitiveVisualData OuterRing { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the inner ring.
		/// </summary>
		public PrimitiveVisualData InnerRing { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the inner ring focus.
		/// </summary>
		public PrimitiveVisualData InnerRingFocus { get; set; } 

		/// <summary>
		/// Gets and sets a collection of visual appearance data (<see cref="RadialMenuItemVisualData"/>) for each of the menu items.
		/// </summary>
		public RadialMenuItemVisualDataList Items { get; set; }

		public ColorWellPreviewDataList ColorWellPreviews { get; set; }

		/// <summary>
		/// Gets and sets the opacity of the scaled/rotated items within the control.
		/// </summary>
		public double ItemOpacity { get; set; }

		/// <summary>
		/// Gets and sets the opacity of paths of the menu. Together with ItemOpacity setting this prop will allow us to change the opacity of the entire outer ring.
		/// </summary>
		public double OuterPathOpacity { get; set; }

		public KeyTipVisualDataList KeyTips { get; set; }

		public RadialMenuItemToolTipVisualData ItemToolTip { get; set; }
		#endregion Properties

		#region Methods

		/// <summary>
		/// The output is a brace-wrapped list of name: value lines for comparing rendered
		/// appearance. Numbers use the current culture's ToString.
		/// </summary>
		public string Serialize()
		{
			var sb = new System.Text.StringBuilder();
			sb.AppendLine("{");

			bool hasAdded = false;

			sb.AppendLine($"viewPort: {{ left: {Viewport.Left.ToString()}, top: {Viewport.Top.ToString()}, width: {Viewport.Width.ToString()}, height: {Viewport.Height.ToString()}}}");
			sb.AppendLine($", itemOpacity: {this.ItemOpacity.ToString()}");
			sb.AppendLine($", outerPathOpacity: {this.OuterPathOpacity.ToString()}");
			// The fixed fields above are always written, so every later entry needs a leading
			// separator. That is why each call passes !hasAdded, which is false here.
			hasAdded = true;

			// The OR keeps hasAdded true once any entry was written, even if a later item is null
			// and adds nothing.
			hasAdded = AppearanceHelper.SerializeItem(sb, "menuArea", this.MenuArea, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "outerRing", this.OuterRing, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "innerRing", this.InnerRing, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "innerRingFocus", this.InnerRingFocus, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItems(sb, "items", this.Items, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItems(sb, "colorWellPreviews", this.ColorWellPreviews, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItems(sb, "keyTips", this.KeyTips, !hasAdded) | hasAdded;

			sb.AppendLine("}");

			return sb.ToString();
		}

		#endregion Methods
	}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuItemVisualDataList : System.Collections.Generic.List<RadialMenuItemVisualData>
	{}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuItemVisualData : IVisualData
	{
		#region Properties

		/// <summary>
		/// Gets and sets the visual appearance data for the outer ring.
		/// </summary>
		public PrimitiveVisualData OuterRingPath { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the arrow within the outer ring.
		/// </summary>
		public PrimitiveVisualData OuterRingArrowPath { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the tool area.
		/// </summary>
		public PrimitiveVisualData ToolAreaPath { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the checkmark within the tool area.
		/// </summary>
		/// <remarks>
		/// Will be null if the item is unchecked.
		/// </remarks>
		public PrimitiveVisualData CheckmarkPath { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the highlight over the tool area.
		/// </summary>
		/// <remarks>
		/// Will be null if the item should not be highlighted. This is currently done outside of View data serialization.
		/// </remarks>
		public PrimitiveVisualData HighlightPath { get; set; }

		/// <summary>
		/// Gets or sets the type of this menu item.
		/// </summary>
		public string Type { get; set; }

		/// <summary>
		/// Gets or sets the name of this menu item.
		/// </summary>
		public string Name { get; set; }

		#endregion Properties

		#region Methods
		
		public string Serialize()
		{ 
			var sb = new System.Text.StringBuilder();
			sb.AppendLine("{");
			// Passing false means no comma is written before the name field, because it is the
			// first field inside the braces.
			SerializeImpl(sb, false);
			sb.AppendLine("}");
			return sb.ToString();
		}

		/// <summary>
		/// A true hasAdded means earlier text already exists, so a ", " separator comes first. The
		/// return value tells callers whether anything was written; it is always true here because
		/// name and type are always written.
		/// </summary>
		protected virtual bool SerializeImpl(System.Text.StringBuilder sb, bool hasAdded)
		{
			if (hasAdded)
			{
				sb.AppendLine(", ");
			}

			// Strings are wrapped in single quotes as they are, with no escaping.
			sb.AppendLine($"name: '{this.Name}'");
			sb.AppendLine($", type: '{this.Type}'");
			hasAdded = true;

			hasAdded = AppearanceHelper.SerializeItem(sb, "outerRingPath", this.OuterRingPath, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "outerRingArrowPath", this.OuterRingArrowPath, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "toolAreaPath", this.ToolAreaPath, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "checkmarkPath", this.CheckmarkPath, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "highlightPath", this.HighlightPath, !hasAdded) | hasAdded;

			return hasAdded;
		}

		#endregion Methods
	}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuItemToolTipVisualData : IVisualData
	{
		/// <summary>
		/// The item type.
		/// </summary>
		public string ItemType { get; set; }

		/// <summary>
		/// The item name.
		/// </summary>
		public string ItemName { get; set; }

		/// <summary>
		/// Gets or sets the text of the tooltip. 
		/// </summary>
		public string ToolTipText { get; set; }

		/// <summary>
		/// The top position of tooltip relative to the radial menu.
		/// </summary>
		public double RelativeTop { get; set; }

		/// <summary>
		/// The left position of the tooltip relative to the radial menu
		/// </summary>
		public double RelativeLeft { get; set; }

		/// <summary>
		/// The width of the tooltip.
		/// </summary>
		public double Width { get; set; }

		/// <summary>
		/// The height of the tooltip.
		/// </summary>
		public double Height { get; set; }

		public string Serialize()
		{
			var sb = new System.Text.StringBuilder();
			sb.AppendLine("{");
			sb.AppendLine($"itemName: '{this.ItemName}'");
			sb.AppendLine($", itemType: '{this.ItemType}'");
			sb.AppendLine($", toolTipText: '{this.ToolTipText}'");
			sb.AppendLine($", relativeTop: {this.RelativeTop.ToString()}");
			sb.AppendLine($", relativeLeft: {this.RelativeLeft.ToString()}");
			sb.AppendLine($", width: {this.Width.ToString()}");
			sb.AppendLine($", height: {this.Height.ToString()}");
			sb.AppendLine("}");

			return sb.ToString();
		}
	}
	#endregion RadialMenuVisualData

	#region RadialMenuNumericGaugeVisualData

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuNumericGaugeVisualData : RadialMenuItemVisualData
	{
		#region Properties
		
		/// <summary>
		/// Gets and sets a collection of tickmark visual appearance data for the numeric gauge.
		/// </summary>
		public RadialMenuNumericGaugeTickmarkDataList Tickmarks { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the needle of the numeric gauge.
		/// </summary>
		public RadialMenuNumericGaugeNeedleData ValueNeedle { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the "edit line" of the numeric gauge.
		/// </summary>
		public RadialMenuNumericGaugeNeedleData EditValueNeedle { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the tickline of the numeric gauge.
		/// </summary>
		public PrimitiveVisualData ValueTickLine { get; set; }

		/// <summary>
		/// Gets and sets a collection of visual appearance data for the numeric gauge track arcs.
		/// </summary>
		public PrimitiveVisualDataList TrackArcs { get; set; }

		#endregion Properties

		#region Methods

		protected override bool SerializeImpl(System.Text.StringBuilder sb, bool hasAdded)
		{
			// The base fields are written first, so the gauge-specific entries that follow always
			// get a separator.
			hasAdded = base.SerializeImpl(sb, hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "valueNeedle", this.ValueNeedle, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "valueTickLine", this.ValueTickLine, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItem(sb, "editValueNeedle", this.EditValueNeedle, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItems(sb, "tickmarks", this.Tickmarks, !hasAdded) | hasAdded;
			hasAdded = AppearanceHelper.SerializeItems(sb, "trackArcs", this.TrackArcs, !hasAdded) | hasAdded;

			return hasAdded;
		}

		#endregion Methods
	}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuNumericGaugeTickmarkDataList : System.Collections.Generic.List<RadialMenuNumericGaugeTickmarkData>
	{}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuNumericGaugeTickmarkData : IVisualData
	{
		#region Properties

		/// <summary>
		/// Gets and sets a collection of visual appearance data for the "Path" portion of a numeric gauge tickmark.
		/// </summary>
		public PathVisualData TickPath { get; set; }

		/// <summary>
		/// Gets and sets a visual appearance data for the "Label" portion of a numeric gauge tickmark.
		/// </summary>
		public LabelAppearanceData Label { get; set; }

		/// <summary>
		/// Gets or sets the label left position.
		/// </summary>
		public double LabelLeft { get; set; }

		/// <summary>
		/// Gets or sets the label top position
		/// </summary>
		public double LabelTop { get; set; }

		/// <summary>
		/// Gets or sets the label width
		/// </summary>
		public double LabelWidth { get; set; }

		/// <summary>
		/// Gets or sets the label height
		/// </summary>
		public double LabelHeight { get; set; }

		#endregion Properties

		#region Methods

		public string Serialize()
		{
			var sb = new System.Text.StringBuilder();
			sb.AppendLine("{");
			sb.AppendLine($"labelLeft: {this.LabelLeft.ToString()}");
			sb.AppendLine($", labelTop: {this.LabelTop.ToString()}");
			sb.AppendLine($", labelWidth: {this.LabelWidth.ToString()}");
			sb.AppendLine($", labelHeight: {this.LabelHeight.ToString()}");

			// False is passed because the label fields above were already written, so this entry
			// follows them.
			AppearanceHelper.SerializeItem(sb, "tickPath", this.TickPath, false);
			AppearanceHelper.SerializeItem(sb, "label", this.Label, false);
			
			sb.AppendLine("}");
			return sb.ToString();
		}
		#endregion Methods
	}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class RadialMenuNumericGaugeNeedleData : IVisualData
	{
		#region Properties

		/// <summary>
		/// Gets and sets the visual appearance data for the needle "Path" of the numeric gauge.
		/// </summary>
		public PathVisualData NeedlePath { get; set; }

		/// <summary>
		/// Gets and sets the visual appearance data for the "label" portion of the numeric gauge needle.
		/// </summary>
		public LabelAppearanceData Label { get; set; }

		#endregion Properties

		#region Methods

		public string Serialize()
		{
			// Each null part is left out. With both parts null, the result is "{}".
			if (this.Label == null)
				return this.NeedlePath == null ? "{}" : ("{ needlePath: " + this.NeedlePath.Serialize() + "}");

			return this.NeedlePath == null ? ("{ label: " + this.Label.Serialize() + "}") : ("{ needlePath: " + this.NeedlePath.Serialize() + ", label: " + this.Label.Serialize() + "}");
		}

		#endregion Methods
	}
	#endregion RadialMenuNumericGaugeVisualData

	#region ColorWellVisualData
	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class ColorWellPreviewDataList : System.Collections.Generic.List<ColorWellPreviewData>
	{}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class ColorWellPreviewData : IVisualData
	{
		#region Properties

		public string Name { get; set; }

		public string Type { get; set; }

		public ColorData ColorValue { get; set; }

		public PathVisualData PreviewPath { get; set; }

		#endregion Properties

		public string Serialize()
		{
			var sb = new System.Text.StringBuilder();
			sb.AppendLine("{");
			sb.AppendLine($"name: '{this.Name}'");
			sb.AppendLine($", type: '{this.Type}'");
			// A null ColorValue is written as the literal null rather than being left out.
			sb.AppendLine($", colorValue: " + (ColorValue != null ? ColorValue.Serialize() : "null"));
			// The name, type and colorValue fields come before this one, so the preview path
			// follows them.
			AppearanceHelper.SerializeItem(sb, "previewPath", this.PreviewPath, false);

			sb.AppendLine("}");
			return sb.ToString();
		}
	}

	#endregion ColorWellVisualData

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class KeyTipVisualDataList : System.Collections.Generic.List<KeyTipVisualData>
	{}

	[System.Runtime.CompilerServices.DontObfuscate]
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class KeyTipVisualData : IVisualData
	{
		#region Properties

		/// <summary>
		/// Gets or sets the key tip.
		/// </summary>
		public string KeyTip { get; set; }

		/// <summary>
		/// The top position of KeyTip.
		/// </summary>
		public double RelativeTop { get; set; }

		/// <summary>
		/// The left position of the KeyTip.
		/// </summary>
		public double RelativeLeft { get; set; }

		/// <summary>
		/// The width of the KeyTip.
		/// </summary>
		public double Width { get; set; }

		/// <summary>
		/// The height of the KeyTip.
		/// </summary>
		public double Height { get; set; }

		#endregion Properties

		#region Methods

		public string Serialize()
		{
			var sb = new System.Text.StringBuilder();
			sb.AppendLine("{");
			// The key tip is written in single quotes as it is, with no escaping.
			sb.AppendLine($"keyTip: '{this.KeyTip}'");
			sb.AppendLine($", relativeTop: {this.RelativeTop.ToString()}");
			sb.AppendLine($", relativeLeft: {this.RelativeLeft.ToString()}");
			sb.AppendLine($", width: {this.Width.ToString()}");
			sb.AppendLine($", height: {this.Height.ToString()}");
			sb.AppendLine("}");
			return sb.ToString();

		}

		#endregion Methods
	}
}
