/*
 * Abstract WPF control base that turns the Data string into either a drawn barcode or a displayed
 * error message. It creates a view object in the constructor, and later changes to Data and to the
 * arranged Viewport ask that view to schedule an arrange. ArrangeBarcode validates the parameters,
 * swaps in placeholder data in design mode while data-change handling is suspended, and then
 * either shows the error text or hides it. IsValid drives the ValidBarcode/InvalidBarcode visual
 * states, and an interaction helper gates the focus and mouse states. Background and Foreground
 * are mirrored into private bound properties so that subclasses receive
 * UpdateBackground/UpdateForeground calls.
 */
using Infragistics.Controls.Barcodes.AutomationPeers;
using Infragistics.Controls.Barcodes.Implementation;
using Infragistics.Windows.Licensing;
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Threading;
using System.IO;
using Infragistics.Controls.Barcodes.VisualData;
using Infragistics.Maps;
using System.Reflection;
using Infragistics.Controls.Barcodes;
using Infragistics.Themes;

namespace Infragistics.Controls.Barcodes
{
    /// <summary>
    /// Base class for barcode controls.
    /// </summary>
    [TemplateVisualState(Name = "Normal", GroupName = "CommonStates"),
    TemplateVisualState(Name = "MouseOver", GroupName = "CommonStates"),
    TemplateVisualState(Name = "Pressed", GroupName = "CommonStates"),
    TemplateVisualState(Name = "Disabled", GroupName = "CommonStates"),
    TemplateVisualState(Name = "Focused", GroupName = "FocusStates"),
    TemplateVisualState(Name = "Unfocused", GroupName = "FocusStates"),
    TemplateVisualState(Name = "ValidBarcode", GroupName = "GroupBarcode"),
    TemplateVisualState(Name = "InvalidBarcode", GroupName = "GroupBarcode")]
    [LicenseProviderAttribute(typeof(UltraLicenseProvider))]
    [UltraLicense("XamBarcode", UltraLicenseAttribute.WpfProductType.Full)]
    [WfWidgetDescription(true)]
    [WidgetElement()]
    [XamWrapper()]
    [WFWidget("BarcodeBase")]
    [Widget("QRCodeBarcode")]
    [XamWrapperWidget("XamBarcode")]
    [XamAndroidWidget("BarcodeView")]
    [XamiOSWidget("BarcodeView")]
    [TemplatePart(Name = RootGridName, Type = typeof(Grid))]
    public abstract class XamBarcode : Control, IUpdateVisualState
    {
        #region Members

        /// <summary>
        /// Name of the template part looked up in OnApplyTemplate; ArrangeBarcode does nothing
        /// until a Grid with this name has been found.
        /// </summary>
        const string RootGridName = "RootGrid";
        const string ErrorTextBlockName = "ErrorTextBlock";
        /// <summary>
        /// Group and state names passed to VisualStateManager by UpdateVisualState; they must match
        /// the TemplateVisualState attributes on the class.
        /// </summary>
        const string GroupBarcode = "GroupBarcode";
        const string StateValid = "ValidBarcode";
        const string StateInvalid = "InvalidBarcode";

        bool layoutUpdated;
        bool isDataChanged;
        /// <summary>
        /// True only while ArrangeBarcode writes placeholder data into Data, so that the assignment
        /// does not schedule another arrange or raise DataChanged.
        /// </summary>
        bool _suspendDataUpdates;
        /// <summary>
        /// Marks Data as holding the design-time placeholder; it is cleared whenever a non-empty
        /// value is assigned, and on every ArrangeBarcode outside design mode.
        /// </summary>
        bool _isDataFake;
        /// <summary>
        /// A pending, specific parameter error; ArrangeBarcode reports it once as an
        /// ArgumentException and then resets it to empty.
        /// </summary>
        string _propertyExceptionString;
        bool _isValid;
        /// <summary>
        /// Starts as Rect.Empty in the constructor, so the first arrange always counts as a change.
        /// </summary>
        Rect _viewport;
        /// <summary>
        /// Created on first use by SRP, one per control instance.
        /// </summary>
        Infragistics.Controls.Barcodes.Implementation.BarcodeSR _sr;
        /// <summary>
        /// Null until IsInDesignMode first runs; after that the cached answer is shared by every
        /// instance in the process.
        /// </summary>
        static bool? isInDesignMode;

        /// <summary>
        /// Created in the constructor; every focus and mouse override below asks it whether to
        /// proceed.
        /// </summary>
        private InteractionHelper Interaction { get; set; }

        #endregion

        #region Properties

        #region RootGrid
        /// <summary>
        /// Null until OnApplyTemplate finds the RootGrid part, and stays null if the template lacks
        /// it.
        /// </summary>
        private Grid RootGrid { get; set; }
        #endregion

        #region SuspendDataUpdates

        bool SuspendDataUpdates
        {
            get { return _suspendDataUpdates; }
            set { _suspendDataUpdates = value; }
        }

        #endregion

        #region IsDataFake

        bool IsDataFake
        {
            get { return this._isDataFake; }
            set { this._isDataFake = value; }
        }

        #endregion

        #region PropertyExceptionString

        /// <summary>
        /// Internal, so other types in the assembly can read or set it; a non-empty value takes
        /// precedence over ErrorMessageText when ArrangeBarcode reports a failure.
        /// </summary>
        internal string PropertyExceptionString
        {
            get { return _propertyExceptionString; }
            set { _propertyExceptionString = value; }
        }

        #endregion

        #region IsValid
        /// <summary>
        /// Get a boolean to indicate whether the current barcode is valid.
        /// </summary>
        public bool IsValid
        {
            get { return this._isValid; }
            set
            {
                // Only an actual change reaches VisualStateManager, so repeatedly setting the same
                // validity causes no state transitions.
                if (value != _isValid)
                {
                    _isValid = value;
                    UpdateVisualState(true);
                }
            }
        }

        #endregion

        #region Viewport

        protected internal Rect Viewport
        {
            get
            {
                return _viewport;
            }
            set
            {
                // The old value is kept so the change handler fires only when the rectangle really
                // differs; otherwise every layout pass that assigns an equal rectangle would
                // schedule another view arrange.
                Rect oldViewport = _viewport;
                _viewport = value;

                if (!oldViewport.Equals(_viewport))
                {
                    OnViewportChanged(oldViewport, _viewport);
                }
            }
        }

        private void OnViewportChanged(Rect oldViewport, Rect newViewport)
        {
            // Any viewport change, including the first one from Rect.Empty, asks the view to
            // rearrange the barcode for the new size.
            View.ScheduleArrange();
        }

        #endregion

        #region InnerBackground

        /// <summary>
        /// Private property that the constructor binds to this control's Background, so that a
        /// Background change reaches OnInnerBackgroundChanged and then the virtual
        /// UpdateBackground.
        /// </summary>
        static readonly DependencyProperty InnerBackgroundProperty = DependencyProperty.Register(
            "InnerBackground",
            typeof(Brush),
            typeof(XamBarcode),
            new PropertyMetadata(null, OnInnerBackgroundChanged));

        Brush InnerBackground
        {
            get
            {
                return (Brush)this.GetValue(InnerBackgroundProperty);
            }
            set
            {
                this.SetValue(InnerBackgroundProperty, value);
            }
        }

        private static void OnInnerBackgroundChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBarcode)d).OnInnerBackgroundChanged((Brush)e.OldValue, (Brush)e.NewValue);
        }

        private void OnInnerBackgroundChanged(Brush oldValue, Brush newValue)
        {
            // The base UpdateBackground does nothing; subclasses override it to repaint with the
            // new brush.
            UpdateBackground();
        }

        #endregion

        #region InnerForeground

        /// <summary>
        /// Same mirroring as InnerBackground, but for Foreground, ending in the virtual
        /// UpdateForeground.
        /// </summary>
        static readonly DependencyProperty InnerForegroundProperty = DependencyProperty.Register(
            "InnerForeground",
            typeof(Brush),
            typeof(XamBarcode),
            new PropertyMetadata(null, OnInnerForegroundChanged));

        Brush InnerForeground
        {
            get
            {
                return (Brush)this.GetValue(InnerForegroundProperty);
            }
            set
            {
                this.SetValue(InnerForegroundProperty, value);
            }
        }

        private static void OnInnerForegroundChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBarcode)d).OnInnerForegroundChanged((Brush)e.OldValue, (Brush)e.NewValue);
        }

        private void OnInnerForegroundChanged(Brush oldValue, Brush newValue)
        {
            UpdateForeground();
        }

        #endregion

        #region Data
        /// <summary>
        /// Data to fill the barcode.
        /// </summary>
        [WidgetDefaultString("")]
        public string Data
        {
            get
            {
                // Defaults to string.Empty, which fails ValidateData at run time.
                return (string)this.GetValue(DataProperty);
            }
            set
            {
                this.SetValue(DataProperty, value);
            }
        }

        /// <summary>
        /// Identifies the <see cref="Data"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty DataProperty = DependencyProperty.Register(
            "Data",
            typeof(string),
            typeof(XamBarcode),
            new PropertyMetadata(string.Empty, OnDataChanged));

        private static void OnDataChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBarcode)d).OnDataChanged((string)e.OldValue, (string)e.NewValue);
        }

        /// <summary>
        /// Order matters: the placeholder flag is updated before the suspension check, then an
        /// arrange is scheduled, and only after that is DataChanged raised.
        /// </summary>
        private void OnDataChanged(string oldValue, string newValue)
        {
            // Any non-empty value clears the flag, including the placeholder that ArrangeBarcode
            // assigns itself; ArrangeBarcode sets the flag again right after the assignment.
            if (!string.IsNullOrEmpty(newValue))
            {
                this.IsDataFake = false;
            }

            // While suspended, the new value is stored but no arrange is scheduled, no event is
            // raised and isDataChanged is left unchanged.
            if (this.SuspendDataUpdates)
            {
                return;
            }

            this.View.ScheduleArrange();

            // Handlers receive the new value, which may be null or empty; the arrange is already
            // scheduled when they run.
            if (this.DataChanged != null)
            {
                this.DataChanged(this, new DataChangedEventArgs(newValue));
            }
            
            this.isDataChanged = true;
        }
        #endregion

        #region ErrorMessageText
        /// <summary>
        /// Gets/sets the text displayed inside of the XamBarcode when there is an error.
        /// </summary>
        [WidgetDefaultString("")]
        public string ErrorMessageText
        {
            get
            {
                return (string)this.GetValue(ErrorMessageTextProperty);
            }
            set
            {
                this.SetValue(ErrorMessageTextProperty, value);
            }
        }

        /// <summary>
        /// Identifies the <see cref="ErrorMessageText"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ErrorMessageTextProperty = DependencyProperty.Register(
            "ErrorMessageText",
            typeof(string),
            typeof(XamBarcode),
            new PropertyMetadata(null, OnErrorMessageTextChanged));

        private static void OnErrorMessageTextChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBarcode)d).OnErrorMessageTextChanged((string)e.OldValue, (string)e.NewValue);
        }

        private void OnErrorMessageTextChanged(string oldValue, string newValue)
        {
        }

        #endregion
        #region Stretch

        /// <summary>
        /// Defaults to Stretch.Uniform; a change triggers a new measure, not a direct view update.
        /// </summary>
        [WidgetDefaultString("uniform")]
        public Stretch Stretch
        {
            get
            {
                return (Stretch)this.GetValue(StretchProperty);
            }
            set
            {
                this.SetValue(StretchProperty, value);
            }
        }

        /// <summary>
        /// Identifies the 'Stretch' dependency property.
        /// </summary>
        public static readonly DependencyProperty StretchProperty =
            DependencyProperty.Register("Stretch", typeof(Stretch), typeof(XamBarcode),
            new PropertyMetadata(Stretch.Uniform,
            new PropertyChangedCallback(OnStretchChanged)));

        private static void OnStretchChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBarcode)d).OnStretchChanged((Stretch)e.OldValue, (Stretch)e.NewValue);
        }

        /// <summary>
        /// Handles when 'Stretch' is changed
        /// </summary>
        protected virtual void OnStretchChanged(Stretch oldValue, Stretch newValue)
        {
            // Invalidating the measure also leads to a new arrange pass, in which ArrangeOverride
            // refreshes the Viewport.
            this.InvalidateMeasure();
        }

        #endregion //Stretch

        #region IsInDesignMode

        /// <summary>
        /// Reads the default value of the WPF IsInDesignMode property as registered for
        /// FrameworkElement, which the WPF designer changes, and caches the result in a static
        /// field for the life of the process.
        /// </summary>
        protected static bool IsInDesignMode()
        {
            if (XamBarcode.isInDesignMode == null)
            {
                DependencyProperty p = DesignerProperties.IsInDesignModeProperty;
                XamBarcode.isInDesignMode = (bool)DependencyPropertyDescriptor
                    .FromProperty(p, typeof(FrameworkElement))
                    .Metadata
                    .DefaultValue;

            }
            return (bool)isInDesignMode;
        }

        #endregion

        #endregion // Properties

        #region ErrorMessageDisplaying
        /// <summary>
        /// An event that is raised when there is an error message that should be displayed.
        /// </summary>
        public event EventHandler<ErrorMessageDisplayingEventArgs> ErrorMessageDisplaying;

        #endregion
        #region DataChanged
        /// <summary>
        /// An event that is raised when the barcode data has changed.
        /// </summary>
        public event EventHandler<DataChangedEventArgs> DataChanged;

        #endregion

        #region Constructor

        static XamBarcode()
        {
            // Runs once per process, before any instance exists, so theming sees every derived
            // barcode type.
            ThemeManager.RegisterControl(typeof(XamBarcode));
        }

        /// <summary>
        /// Creates an instance of the <see cref="XamBarcode"/> control.
        /// </summary>
        protected XamBarcode()
        {
            // Runs on every construction and registers the code-pages provider, making legacy code
            // pages available through Encoding.GetEncoding for barcode data encoding.
            System.Text.Encoding.RegisterProvider(System.Text.CodePagesEncodingProvider.Instance);

            // Empty rather than zero-sized, so the first ArrangeOverride always produces a change
            // and schedules a view arrange.
            this._viewport = Rect.Empty;

            // Subclasses may override CreateView and OnViewCreated; the view is stored in View
            // before OnInit runs, and all of this happens before any property handler that uses
            // View can fire.
            XamBarcodeView v = CreateView();
            this.OnViewCreated(v);
            v.OnInit();
            
            // Fills in the default message from the localized resources; if a caller later sets
            // the text to null, ArrangeBarcode falls back to the same resource.
            ErrorMessageText = SRP.GetString("ErrorMessageText");

            //bundle/bind properties and create referencing objects
            this.Interaction = new InteractionHelper(this);
            // Binding with this control as its own source, so InnerBackground always follows
            // Background.
            Binding innerBack = new Binding { Path = new PropertyPath("Background"), Source = this };
            this.SetBinding(InnerBackgroundProperty, innerBack);

            Binding innerFore = new Binding { Path = new PropertyPath("Foreground"), Source = this };
            this.SetBinding(InnerForegroundProperty, innerFore);

            // The license is validated last, after the view, the helper and the bindings all
            // exist.
            Infragistics.Windows.Utilities.ValidateLicense(typeof(XamBarcode), this);
        }

        #endregion

        #region OnGotFocus
        /// <summary>
        /// When the helper refuses the event, neither the helper's state update nor the base
        /// handler runs, and the event stops at this level.
        /// </summary>
        protected override void OnGotFocus(RoutedEventArgs e)
        {
            if (this.Interaction.AllowGotFocus(e))
            {
                this.Interaction.OnGotFocusBase();
                base.OnGotFocus(e);
            }
        }
        #endregion
        #region OnLostFocus
        protected override void OnLostFocus(RoutedEventArgs e)
        {
            if (this.Interaction.AllowLostFocus(e))
            {
                this.Interaction.OnLostFocusBase();
                base.OnLostFocus(e);
            }
        }
        #endregion
        #region OnMouseEnter
        /// <summary>
        /// Same gating as the focus handlers: the helper first decides, then updates its hover
        /// state, and only then does the base class see the event.
        /// </summary>
        protected override void OnMouseEnter(MouseEventArgs e)
        {
            if (Interaction.AllowMouseEnter(e))
            {
                Interaction.OnMouseEnterBase();
                base.OnMouseEnter(e);
            }
        }
        #endregion
        #region OnMouseLeave
        protected override void OnMouseLeave(MouseEventArgs e)
        {
            if (Interaction.AllowMouseLeave(e))
            {
                Interaction.OnMouseLeaveBase();
                base.OnMouseLeave(e);
            }
        }
        #endregion
        #region OnMouseLeftButtonDown
        /// <summary>
        /// Press and release follow the same allow-then-forward pattern, so the Pressed state stays
        /// consistent with what the base class receives.
        /// </summary>
        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            if (Interaction.AllowMouseLeftButtonDown(e))
            {
                Interaction.OnMouseLeftButtonDownBase();
                base.OnMouseLeftButtonDown(e);
            }
        }
        #endregion
        #region OnMouseLeftButtonUp
        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            if (Interaction.AllowMouseLeftButtonUp(e))
            {
                Interaction.OnMouseLeftButtonUpBase();
                base.OnMouseLeftButtonUp(e);
            }
        }
        #endregion

        #region OnApplyTemplate

        public override void OnApplyTemplate()
        {
            // The base call must come first so that GetTemplateChild can resolve the newly applied
            // template.
            base.OnApplyTemplate();

            //get the main grid element
            RootGrid = this.GetTemplateChild(RootGridName) as Grid;

            //set the grid's background so it can be influenced by VisualStateManager
            if (RootGrid != null)
            {
                // The Grid's background is bound to the control's Background, so visual-state
                // animations on Background show on the root grid.
                Binding backgroundBinding = new Binding { Path = new PropertyPath("Background"), Source = this };
                RootGrid.SetBinding(Panel.BackgroundProperty, backgroundBinding);
            }

            // The view gets a name-lookup delegate rather than the template, and fetches its own
            // named parts through GetTemplateChild.
            View.OnTemplateProvided(n => this.GetTemplateChild(n));

            // Lets the helper apply its initial interaction state once the template's parts exist.
            Interaction.OnApplyTemplateBase();
        }
#endregion OnApplyTemplate

        #region Optimized AutomationPeer

        /// <summary>
        /// Supplies a barcode-specific automation peer for accessibility clients.
        /// </summary>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new XamBarcodeAutomationPeer(this);
        }

        #endregion Optimized AutomationPeer

        #region ArrangeOverride
        /// <summary>
        /// The arranged size becomes the Viewport, anchored at the origin; the Viewport setter
        /// decides whether the view needs rearranging.
        /// </summary>
        protected override Size ArrangeOverride(Size finalSize)
        {
            //Default implementation simply returns the input
            Size result = base.ArrangeOverride(finalSize);

            //set the viewport size
            if (Viewport.IsEmpty)
            {
                // Example: arranging to 200 by 80 sets Viewport to (0, 0, 200, 80); a later pass
                // at the same size leaves it equal and schedules nothing.
                this.Viewport = new Rect(0.0d, 0.0d, result.Width, result.Height);
            }
            else
            {
                this.Viewport = new Rect(0.0d, 0.0d, result.Width, result.Height);
            }

            return result;
        }
        #endregion ArrangeOverride

        #region UpdateBackground

        /// <summary>
        /// Hook called whenever Background changes through the InnerBackground binding.
        /// </summary>
        protected internal virtual void UpdateBackground()
        {
            //Do nothing in the default implementation.
        }
        #endregion UpdateBackground

        #region UpdateForeground

        /// <summary>
        /// Hook called whenever Foreground changes through the InnerForeground binding.
        /// </summary>
        protected internal virtual void UpdateForeground()
        {
            //Do nothing in the default implementation.
        }
        #endregion UpdateForeground

        #region SRP

        /// <summary>
        /// Lazily created localized string source used for the default error text and the warning
        /// prefix.
        /// </summary>
        internal Infragistics.Controls.Barcodes.Implementation.BarcodeSR SRP
        {
            get
            {
                if (_sr == null)
                {
                    _sr = new Infragistics.Controls.Barcodes.Implementation.BarcodeSR();
                }
                return _sr;
            }
        }

        #endregion //SRP

        #region GenerateBarcode
        /// <summary>
        /// Validates, substitutes design-time data if needed, and then either reports an error or
        /// clears it; subclasses extend this to draw the barcode.
        /// </summary>
        protected internal virtual void ArrangeBarcode()
        {
            // Without the template grid and the view's error TextBlock, nothing can be shown, and
            // this check also ensures ClearWarnings below finds a non-null TextBlock.
            if (this.RootGrid == null || View.GetErrorTextBlock() == null)
            {
                return;
            }

            // The first validation uses Data as it is; in design mode it is repeated after the
            // placeholder is substituted.
            bool properParameters = ValidateParameters();
	    
	        if (IsInDesignMode())
            {
                // Suspension keeps the placeholder assignment from scheduling another arrange or
                // raising DataChanged.
                this.SuspendDataUpdates = true;

                // The placeholder is regenerated on each pass while Data is empty or still fake,
                // until real data is assigned.
                if (string.IsNullOrEmpty(this.Data) || this.IsDataFake)
                {
                    this.Data = GetDesignTimeFakeData();
                    // Set after the assignment, because OnDataChanged clears the flag for any
                    // non-empty value.
                    this.IsDataFake = true;
                    // recheck validity
                    properParameters = ValidateParameters();
                }

                this.SuspendDataUpdates = false;
            }
            else
            {
                // Outside design mode, Data is never treated as placeholder data.
                this.IsDataFake = false;
            }

            if (properParameters == false)
            {
                Exception e;
                // A specific parameter error takes priority over the generic ErrorMessageText.
                if (string.IsNullOrEmpty(this.PropertyExceptionString))
                {
                    string errorMessage = ErrorMessageText;

                    // Only null falls back to the resource string; an empty ErrorMessageText is
                    // shown as it is.
                    if (ErrorMessageText == null)
                    {
                        errorMessage = SRP.GetString("ErrorMessageText");
                    }
                    e = new Exception(errorMessage);
                }
                else
                {
                    e = new ArgumentException(this.PropertyExceptionString);
                    // Reset so that the same parameter error is reported only once.
                    this.PropertyExceptionString = string.Empty;
                }

                // Raises ErrorMessageDisplaying and shows the text; the early return keeps
                // ClearWarnings from hiding it again.
                this.ErrorMessage(e);
                return;
            }

            // Reached only with valid parameters: IsValid becomes true and the error TextBlock is
            // collapsed.
            ClearWarnings();
        }

        /// <summary>
        /// Factory used once by the constructor; subclasses override it to supply their own view
        /// type.
        /// </summary>
        internal virtual XamBarcodeView CreateView()
        {
            return new XamBarcodeView(this);
        }

        /// <summary>
        /// Assigned in the constructor through OnViewCreated; arrange scheduling, template-part
        /// lookup and error display all go through it.
        /// </summary>
        [DontObfuscate]
        internal virtual XamBarcodeView View { get; set; }

        internal virtual void OnViewCreated(XamBarcodeView view)
        {
            this.View = view;
        }

        /// <summary>
        /// Gets the string data that is shown in the barcode when it is first added to the design surface.
        /// </summary>
        protected abstract string GetDesignTimeFakeData();

        /// <summary>
        /// Marks the barcode invalid. If the view has no error TextBlock yet, the message is kept
        /// in PropertyExceptionString instead of being dropped.
        /// </summary>
        internal void ErrorMessage(string errorMessage)
        {
            this.IsValid = false;

            TextBlock barcodeErrorTextBlock = View.GetErrorTextBlock();
            if (barcodeErrorTextBlock != null)
            {
                barcodeErrorTextBlock.Text = errorMessage;
                barcodeErrorTextBlock.Visibility = Visibility.Visible;
            }
            else
            {
                this.PropertyExceptionString = errorMessage;
            }
        }

        /// <summary>
        /// Expects the view's error TextBlock to exist; ArrangeBarcode calls it only after checking
        /// that.
        /// </summary>
        internal void ClearWarnings()
        {
            TextBlock barcodeErrorTextBlock = View.GetErrorTextBlock();

            this.IsValid = true;
            barcodeErrorTextBlock.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Called to check whether the passed in data is a valid barcode to be shown.
        /// </summary>
        protected virtual bool ValidateData(string data)
        {
            // Example: at run time, null or "" gives false and ArrangeBarcode takes the error
            // path; in design mode, any value gives true.
            bool dataIsEmpty = string.IsNullOrEmpty(data);

            return IsInDesignMode() ? true : !dataIsEmpty;
        }

        /// <summary>
        /// The base check looks only at Data; subclasses override it to validate their own
        /// parameters, and may set PropertyExceptionString to explain a failure.
        /// </summary>
        protected virtual bool ValidateParameters()
        {
            return this.ValidateData(Data);
        }

        /// <summary>
        /// Raises the event when handlers are attached; subclasses can override it to react before
        /// or instead of raising it.
        /// </summary>
        protected virtual void OnErrorMessageDisplaying(ErrorMessageDisplayingEventArgs args)
        {
            if (this.ErrorMessageDisplaying != null)
            {
                this.ErrorMessageDisplaying(this, args);
            }
        }

        #endregion //GenerateBarcode

        #region ExportBarcodeDataInternal

        /// <summary>
        /// The base export copies only the viewport; subclasses add their own barcode geometry.
        /// </summary>
        internal virtual void ExportVisualDataInternal(BarcodeVisualData barcodeVisualData)
        {
            barcodeVisualData.Viewport = RectData.FromRect(this.Viewport);
        }

        #endregion // ExportBarcodeDataInternal

        #region ErrorMessage

        internal void ErrorMessage(Exception e_)
        {
            // The displayed text is the localized warning prefix followed by the exception
            // message, and event handlers receive that same combined string.
            string warningString = SRP.GetString("WarningString") + e_.Message;
            ErrorMessageDisplayingEventArgs errorMessageDisplayingEventArgs = new ErrorMessageDisplayingEventArgs(warningString);

            this.OnErrorMessageDisplaying(errorMessageDisplayingEventArgs);

            // The event is raised before the text is shown, so handlers run while the TextBlock
            // still holds its previous content.
            this.ErrorMessage(warningString);
        }

        #endregion

        #region Other Methods

        /// <summary>
        /// Places content of controlSize inside finalSize according to the alignments, with Stretch
        /// treated like Center. Example: for 200 by 100 and 150 by 60 centered, (25, 20) becomes
        /// (24, 20), because Math.Round(24.5) is 24 and Math.Round(19.5) is 20.
        /// </summary>
        internal Point CalculateOffset(Size finalSize, Size controlSize)
        {
            // Unmatched alignment values leave their coordinate at 0 before rounding; if
            // controlSize exceeds finalSize, the offset goes negative.
            Point offset = new Point(0, 0);
            //Calculate the top and left offset from the control size depending on how the control is being aligned.                
            switch (this.VerticalAlignment)
            {
                case System.Windows.VerticalAlignment.Top:
                    offset.Y = 0;
                    break;
                case System.Windows.VerticalAlignment.Stretch:
                case System.Windows.VerticalAlignment.Center:
                    offset.Y = ((finalSize.Height - controlSize.Height) / 2);
                    break;
                case System.Windows.VerticalAlignment.Bottom:
                    offset.Y = (finalSize.Height - controlSize.Height);
                    break;
                default:
                    break;
            }

            switch (this.HorizontalAlignment)
            {
                case System.Windows.HorizontalAlignment.Left:
                    offset.X = 0;
                    break;
                case System.Windows.HorizontalAlignment.Stretch:
                case System.Windows.HorizontalAlignment.Center:
                    offset.X = ((finalSize.Width - controlSize.Width) / 2);
                    break;
                case System.Windows.HorizontalAlignment.Right:
                    offset.X = (finalSize.Width - controlSize.Width);
                    break;
                default:
                    break;
            }

            //Round the result to pixel by moving the value by a -0.5 so we can get the proper visual image
            offset.X = Math.Round(offset.X - 0.5);
            // Math.Round rounds half-values to the nearest even number by default, which is why
            // 24.5 and 19.5 in the example round in different directions.
            offset.Y = Math.Round(offset.Y - 0.5);

            return offset;
        }

        #endregion

        #region IUpdateVisualState Members

        /// <summary>
        /// Method to update the visual state of the barcode
        /// </summary>
        /// <param name="useTransitions">whether or not to use transitions while updating visual state</param>
        public void UpdateVisualState(bool useTransitions)
        {
            // Set the validity state of the barcode
            VisualStateManager.GoToState(this, this.IsValid ? XamBarcode.StateValid : XamBarcode.StateInvalid, useTransitions);
            // Update the visual state for interaction related states
            Interaction.UpdateVisualStateBase(useTransitions);
        }

        /// <summary>
        /// The explicit interface implementation forwards to the public method, so both calls set
        /// the same validity and interaction states.
        /// </summary>
        void IUpdateVisualState.UpdateVisualState(bool useTransitions)
        {
            this.UpdateVisualState(useTransitions);
        }

        #endregion

        #region Resource Registration

        /// <summary>
        /// Registers a resource with the localization system.
        /// </summary>
        /// <param name="name">The name of the resource to register.</param>
        /// <param name="assembly">
        /// The assembly to use when resolving the resource. If null the assembly containing
        /// the resource manager will be used.
        /// </param>
        public static void RegisterResources(string name, Assembly assembly)
        {
            // Adds a named resource source to the global localization registry shared by all
            // barcode controls.
            global::SR.AddResource(name, assembly);
        }

        /// <summary>
        /// Unregisters a resource with the localization system.
        /// </summary>
        /// <param name="name">The name of the registered resource.</param>
        public static void UnregisterResources(string name)
        {
            // Removes a source added by RegisterResources, under the same name.
            global::SR.RemoveResource(name);
        }

        #endregion
    }
}
