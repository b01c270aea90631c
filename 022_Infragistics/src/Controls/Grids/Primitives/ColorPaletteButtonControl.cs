/*
 * Draws a palette color as a button: setting a non-null PaletteEntry paints the button's
 * background with the entry's color and sets its tooltip to the text of the entry's ColorInfo. A
 * ThemeColorPickerControlViewModel reference can also be attached; it has an empty change
 * callback, so setting it only stores the value.
 */
using Infragistics.Controls.Grids.Core.Dialogs;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;


namespace Infragistics.Controls.Grids.Primitives
{
    public class ColorPaletteButtonControl : Button
    {
        #region Static Constructor 

        static ColorPaletteButtonControl()
        {
            // The callback reads PaletteEntry back through the wrapper, which already returns
            // e.NewValue at this point.
            PaletteEntryProperty = DependencyProperty.Register("PaletteEntry", typeof(PaletteEntry), typeof(ColorPaletteButtonControl), new PropertyMetadata(delegate (DependencyObject o, DependencyPropertyChangedEventArgs e)
            {
                // Setting the entry to null skips both updates, so the previous background and
                // tooltip stay in place.
                if (e.NewValue != null)
                {
                    (o as ColorPaletteButtonControl).Background = new SolidColorBrush((o as ColorPaletteButtonControl).PaletteEntry.Color);
                    (o as ColorPaletteButtonControl).ToolTip = ((object)(o as ColorPaletteButtonControl).PaletteEntry.ColorInfo).ToString();
                }
            }));

            // The change callback is empty, so assigning a view model only stores it for bindings
            // or templates to read.
            ThemeColorPickerControlViewModelProperty = DependencyProperty.Register("ThemeColorPickerControlViewModel", typeof(ThemeColorPickerControlViewModel), typeof(ColorPaletteButtonControl), new PropertyMetadata(delegate (DependencyObject o, DependencyPropertyChangedEventArgs e)
            {
            }));

            // Overriding the default style key makes theme lookup find a style keyed on this type
            // instead of the plain Button style.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(ColorPaletteButtonControl), new FrameworkPropertyMetadata(typeof(ColorPaletteButtonControl)));
        }

        public ColorPaletteButtonControl()
        {
            
        }
        #endregion //Static Constructor			

        #region Public Properties

        #region PaletteEntry Property

        /// <summary>
        /// Identifies the 'PaletteEntry' dependency property
        /// </summary>
        public static readonly DependencyProperty PaletteEntryProperty;

        /// <summary>
        /// Gets/sets the value of the PaletteEntry property
        /// </summary>
        public PaletteEntry PaletteEntry
        {
            get
            {
                return (PaletteEntry)this.GetValue(ColorPaletteButtonControl.PaletteEntryProperty);
            }
            set
            {
                this.SetValue(ColorPaletteButtonControl.PaletteEntryProperty, value);
            }
        }
        #endregion //PaletteEntry

        #region ThemeColorPickerControlViewModel Property

        /// <summary>
        /// Identifies the 'ThemeColorPickerControlViewModel' dependency property
        /// </summary>
        public static readonly DependencyProperty ThemeColorPickerControlViewModelProperty;

        /// <summary>
        /// Gets/sets the value of the ThemeColorPickerControlViewModel property
        /// </summary>
        public ThemeColorPickerControlViewModel ThemeColorPickerControlViewModel
        {
            get
            {
                return (ThemeColorPickerControlViewModel)this.GetValue(ColorPaletteButtonControl.ThemeColorPickerControlViewModelProperty);
            }
            set
            {
                this.SetValue(ColorPaletteButtonControl.ThemeColorPickerControlViewModelProperty, value);
            }
        }
        #endregion //ThemeColorPickerControlViewModel

        #endregion //Public Properties	
    }
}
