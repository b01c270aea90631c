using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Controls;
using System.Windows.Automation.Peers;

namespace Infragistics.Controls.Editors.Primitives
{
    #region SpinEditorBase

    /// <summary>
    /// A specialized TextBox that displays values with a specific format and allows a user to stepup and down by
    /// pressing the up/down arrows or using the mouse wheel.
    /// </summary>
    [TemplatePart(Name = PartTextBox, Type = typeof(TextBox))]
    public abstract class SpinEditorBase : Control
    {
        #region Constants

        internal const string PartTextBox = "TextBox";

        #endregion //Constants

        #region Members

        private bool _isInitializing;       
        private string _text;
        TextBox _textBox;
        private bool _isTextBoxFocused;
        private bool _isSpinning;

        #region SpinCommand

        class SpinCommand : ICommand, IDisposable
        {
            private bool _spinUp;
            private SpinEditorBase _control;
            private EventHandler _handler;

            internal SpinCommand(SpinEditorBase control, bool spinUp)
            {
                _control = control;
                _spinUp = spinUp;
            }

            internal void RaiseCanExecute()
            {
                // raise the event to ask the button to requery for the can execute
                if (_handler != null)
                    _handler(this, EventArgs.Empty);
            }

            #region ICommand Members

            bool ICommand.CanExecute(object parameter)
            {
                if (_control == null)
                    return false;

                return _control.CanExecuteSpinCommand(_spinUp);
            }

            event EventHandler ICommand.CanExecuteChanged
            {
                // this is raised when the CanExecute may have changed
                add { _handler = Delegate.Combine(_handler, value) as EventHandler; }
                remove { _handler = Delegate.Remove(_handler, value) as EventHandler; }
            }

            /// <summary>
            /// Command execution honours IsReadOnly, like the arrow keys.
            /// </summary>
            void ICommand.Execute(object parameter)
            {
                // invoke the spin on the owner
                if (_control != null)
                    _control.SpinImpl(_spinUp, true);
            }

            #endregion //ICommand Members

            #region IDisposable Members

            /// <summary>
            /// After disposal CanExecute returns false and Execute does nothing, and the handler
            /// list is dropped.
            /// </summary>
            void IDisposable.Dispose()
            {
                _handler = null;
                _control = null;
            }
            
            #endregion //IDisposable Members
        }

        #endregion SpinCommand

        #endregion //Members

        #region Static

        static SpinEditorBase()
        {
            // set the default style
            DefaultStyleKeyProperty.OverrideMetadata(typeof(SpinEditorBase), new FrameworkPropertyMetadata(typeof(SpinEditorBase)));

            // A sealed empty template can be shared by every instance as the default error
            // template. It shows no validation adorner around the editor.
            ControlTemplate emptyErrorTemplate = new ControlTemplate();
            emptyErrorTemplate.Seal();

            // and one that will not display the error indicator
            Validation.ErrorTemplateProperty.OverrideMetadata(typeof(SpinEditorBase), new FrameworkPropertyMetadata(emptyErrorTemplate));
        }

        #endregion //Static

        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="SpinEditorBase"/>
        /// </summary>
        protected SpinEditorBase()
        {
            this.GotFocus += new RoutedEventHandler(OnControlGotFocus);
        }

        /// <summary>
        /// Creates the automation peer for this element.
        /// </summary>
        /// <returns>The element's automation peer.</returns>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new Infragistics.AutomationPeers.SpinEditorBaseAutomationPeer(this);
        }

        #endregion //Constructor

        #region Base class overrides

        #region OnApplyTemplate

        /// <summary>
        /// Called when the template is loaded (after applying the template).
        /// </summary>
        public override void OnApplyTemplate()
        {
            // The commands are recreated on every template application. Disposing the old ones
            // detaches their control and handlers, so buttons from a previous template stop
            // spinning this editor.
            if (null != this.SpinUpCommand)
                ((IDisposable)this.SpinUpCommand).Dispose();

            if (null != this.SpinDownCommand)
                ((IDisposable)this.SpinDownCommand).Dispose();

            this.SpinUpCommand = new SpinCommand(this, true);
            this.SpinDownCommand = new SpinCommand(this, false);

            base.OnApplyTemplate();

            if (null != _textBox)
            {
                // Handlers are removed from the previous template's textbox so it stops driving
                // Text once it is replaced.
                _textBox.TextChanged -= new TextChangedEventHandler(OnTextBoxTextChanged);
                _textBox.GotFocus -= new RoutedEventHandler(OnTextBoxGotFocus);
                _textBox.LostFocus -= new RoutedEventHandler(OnTextBoxLostFocus);
                _textBox.PreviewKeyDown -= new KeyEventHandler(OnTextBoxKeyDown);
            }

            _textBox = this.GetTemplateChild(PartTextBox) as TextBox;
            if (null != _textBox)
            {
                // The text is copied in before TextChanged is attached, so this assignment does
                // not loop back through OnTextBoxTextChanged.
                _textBox.Text = this.Text;
                _textBox.TextChanged += new TextChangedEventHandler(OnTextBoxTextChanged);
                _textBox.GotFocus += new RoutedEventHandler(OnTextBoxGotFocus);
                _textBox.LostFocus += new RoutedEventHandler(OnTextBoxLostFocus);
                // PreviewKeyDown tunnels before the TextBox's own key handling, so Up and Down are
                // caught here before the TextBox uses them for caret movement.
                _textBox.PreviewKeyDown += new KeyEventHandler(OnTextBoxKeyDown);
            }
        }

        #endregion // OnApplyTemplate

        #endregion //Base class overrides

        #region Properties

        #region CanSpinDown

        private static readonly DependencyPropertyKey CanSpinDownPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
                "CanSpinDown", typeof(bool), typeof(SpinEditorBase),
                false, OnCanSpinDownChanged);

        /// <summary>
        /// Identifies the <see cref="CanSpinDown"/> dependency property
        /// </summary>
        public static readonly DependencyProperty CanSpinDownProperty = CanSpinDownPropertyKey.DependencyProperty;

        private static void OnCanSpinDownChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Raising CanExecuteChanged makes bound spin buttons requery CanExecute and update
            // their enabled state.
            SpinEditorBase.SpinCommand spinDown = ((SpinEditorBase)d).SpinDownCommand as SpinEditorBase.SpinCommand;
            if (null != spinDown)
                spinDown.RaiseCanExecute();
        }

        /// <summary>
        /// Returns a bool indicating if the value can be spun down.
        /// </summary>
        public bool CanSpinDown
        {
            get { return (bool)this.GetValue(SpinEditorBase.CanSpinDownProperty); }
            protected set { this.SetValue(CanSpinDownPropertyKey, value); }
        }

        #endregion //CanSpinDown

        #region CanSpinUp

        private static readonly DependencyPropertyKey CanSpinUpPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
                "CanSpinUp", typeof(bool), typeof(SpinEditorBase),
                false, OnCanSpinUpChanged);

        /// <summary>
        /// Identifies the <see cref="CanSpinUp"/> dependency property
        /// </summary>
        public static readonly DependencyProperty CanSpinUpProperty = CanSpinUpPropertyKey.DependencyProperty;

        private static void OnCanSpinUpChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SpinEditorBase.SpinCommand spinUp = ((SpinEditorBase)d).SpinUpCommand as SpinEditorBase.SpinCommand;
            if (null != spinUp)
                spinUp.RaiseCanExecute();
        }

        /// <summary>
        /// Returns a bool indicating if the value can be spun up.
        /// </summary>
        public bool CanSpinUp
        {
            get { return (bool)this.GetValue(SpinEditorBase.CanSpinUpProperty); }
            protected set { this.SetValue(CanSpinUpPropertyKey, value); }
        }

        #endregion //CanSpinUp

        #region IsMouseWheelSpinningEnabled

        /// <summary>
        /// Identifies the <see cref="IsMouseWheelSpinningEnabled"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IsMouseWheelSpinningEnabledProperty = DependencyPropertyUtilities.Register(
            "IsMouseWheelSpinningEnabled",
            typeof(bool),
            typeof(SpinEditorBase),
            DependencyPropertyUtilities.CreateMetadata(true));

        /// <summary>
        /// Enables spinning the value when the mouse wheel is scrolled.
        /// </summary>
        public bool IsMouseWheelSpinningEnabled
        {
            get { return (bool)this.GetValue(SpinEditorBase.IsMouseWheelSpinningEnabledProperty); }
            set { this.SetValue(SpinEditorBase.IsMouseWheelSpinningEnabledProperty, value); }
        }

        #endregion //IsMouseWheelSpinningEnabled

        #region IsReadOnly

        /// <summary>
        /// Identifies the <see cref="IsReadOnly"/> dependency property
        /// </summary>
        public static readonly DependencyProperty IsReadOnlyProperty = DependencyPropertyUtilities.Register(
            "IsReadOnly",
            typeof(bool),
            typeof(SpinEditorBase),
            DependencyPropertyUtilities.CreateMetadata(false, OnIsReadOnlyChanged));

        private static void OnIsReadOnlyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // notify the automation peer that the read-only state changed
            var peer = System.Windows.Automation.Peers.UIElementAutomationPeer.FromElement(d as SpinEditorBase) as Infragistics.AutomationPeers.SpinEditorBaseAutomationPeer;
            if (peer != null)
                peer.RaiseReadOnlyPropertyChangedEvent((bool)e.OldValue, (bool)e.NewValue);
        }

        /// <summary>
        /// Gets/sets if the editor can be modified by the user or only can be modifed programmatically.
        /// </summary>
        public bool IsReadOnly
        {
            get { return (bool)this.GetValue(SpinEditorBase.IsReadOnlyProperty); }
            set { this.SetValue(SpinEditorBase.IsReadOnlyProperty, value); }
        }

        #endregion //IsReadOnly

        #region SpinButtonVisibility

        /// <summary>
        /// Identifies the <see cref="SpinButtonVisibility"/> dependency property
        /// </summary>
        public static readonly DependencyProperty SpinButtonVisibilityProperty = DependencyPropertyUtilities.Register(
            "SpinButtonVisibility",
            typeof(Visibility),
            typeof(SpinEditorBase),
            DependencyPropertyUtilities.CreateMetadata(KnownBoxes.VisibilityVisibleBox));

        
        /// <summary>
        /// Gets/sets if the spin buttons used to increment or decrement the value are visible.
        /// </summary>
        public Visibility SpinButtonVisibility
        {
            get { return (Visibility)this.GetValue(SpinEditorBase.SpinButtonVisibilityProperty); }
            set { this.SetValue(SpinEditorBase.SpinButtonVisibilityProperty, value); }
        }

        #endregion //SpinButtonVisibility

        #region SpinUpCommand

        private static readonly DependencyPropertyKey SpinUpCommandPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
            "SpinUpCommand",
            typeof(ICommand),
            typeof(SpinEditorBase),
            null, null);

        /// <summary>
        /// Identifies the <see cref="SpinUpCommand"/> dependency property
        /// </summary>
        public static readonly DependencyProperty SpinUpCommandProperty = SpinUpCommandPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns an <see cref="ICommand"/> that can be used to spin the editor upwards.
        /// </summary>
        public ICommand SpinUpCommand
        {
            get { return (ICommand)this.GetValue(SpinEditorBase.SpinUpCommandProperty); }
            private set { this.SetValue(SpinEditorBase.SpinUpCommandPropertyKey, value); }
        }

        #endregion //SpinUpCommand

        #region SpinDownCommand

        private static readonly DependencyPropertyKey SpinDownCommandPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
            "SpinDownCommand",
            typeof(ICommand),
            typeof(SpinEditorBase),
            null, null);

        /// <summary>
        /// Identifies the <see cref="SpinDownCommand"/> dependency property
        /// </summary>
        public static readonly DependencyProperty SpinDownCommandProperty = SpinDownCommandPropertyKey.DependencyProperty;

        /// <summary>
        /// Returns an <see cref="ICommand"/> that can be used to spin the editor downwards.
        /// </summary>
        public ICommand SpinDownCommand
        {
            get { return (ICommand)this.GetValue(SpinEditorBase.SpinDownCommandProperty); }
            private set { this.SetValue(SpinEditorBase.SpinDownCommandPropertyKey, value); }
        }

        #endregion //SpinDownCommand

        #region Internal

        #region IsInitializing

        /// <summary>
        /// Identifies if the <see cref="SpinEditorBase"/> is being initialized, that is BeginInit has been called and EndInit has not.
        /// </summary>
        protected bool IsInitializing
        {
            get { return _isInitializing; }
        }

        #endregion //IsInitializing

        #region Text

        /// <summary>
        /// Gets/sets the text displayed in the textbox.
        /// </summary>
        protected internal string Text
        {
            get { return _text; }
            set
            {
                if (value != _text)
                {
                    string oldValue = _text;
                    // _text is assigned before the textbox is updated. The TextChanged echo from
                    // the textbox then reaches this setter with an equal value and stops, instead
                    // of recursing.
                    _text = value;

                    if (null != _textBox)
                    {
                        _textBox.Text = value;

                        // Only text produced by spinning is selected, so the next keystroke
                        // replaces the spun value. Text the user is typing is never selected.
                        if (_isSpinning)
                            _textBox.SelectAll();
                    }

                    this.OnTextChanged(oldValue, value);

                    // notify the peer as we are dealing with a readonly property.
                    var peer = System.Windows.Automation.Peers.UIElementAutomationPeer.FromElement(this) as Infragistics.AutomationPeers.SpinEditorBaseAutomationPeer;
                    if (peer != null)
                        peer.RaiseValuePropertyChangedEvent(oldValue, value);
                }
            }
        }

        #endregion //Text

        #region TextBox

        /// <summary>
        /// Identifies the <see cref="TextBox"/> element within the spin editor's style
        /// </summary>
        protected TextBox TextBox
        {
            get { return _textBox; }
        }

        #endregion //TextBox

        #endregion //Internal

        #endregion //Properties

        #region Methods

        #region Base class overrides

        #region BeginInit

        /// <summary>
        /// Signals that this object is about to be initialized.
        /// </summary>
        public override void BeginInit()
        {
            base.BeginInit();

            _isInitializing = true;
        }

        #endregion // BeginInit

        #region EndInit

        /// <summary>
        /// Signals that this object has been fully initialized.
        /// </summary>
        public override void EndInit()
        {
            base.EndInit();

            _isInitializing = false;

            // Commands are created here when EndInit runs before any template is applied, so
            // bindings to SpinUpCommand and SpinDownCommand are not null. OnApplyTemplate replaces
            // them later.
            if (null == this.SpinUpCommand)
                this.SpinUpCommand = new SpinCommand(this, true);

            if (null == this.SpinDownCommand)
                this.SpinDownCommand = new SpinCommand(this, false);
        }

        #endregion // EndInit

        #endregion //Base class overrides

        #region Public

        #region Spin

        /// <summary>
        /// Spins the value of the editor in the specified direction.
        /// </summary>
        /// <param name="up">Spins up if true, and down if false.</param>
        public void Spin(bool up)
        {
            this.SpinImpl(up, false);
        }

        #endregion //Spin

        #endregion //Public

        #region Protected

        #region OnKeyDown

        /// <summary>
        /// Event handler for the KeyDown routed event.
        /// </summary>
        /// <param name="e">Key event arguments.</param>
        /// <remarks>
        /// <para class="body">Spins the value when the Up or Down arrow key is pressed without other modifiers, unless the editor is read-only.</para>
        /// </remarks>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            // A key already handled by the textbox preview arrives here with Handled set, so
            // OnKeyDownImpl skips it and the value is not spun twice.
            this.OnKeyDownImpl(e);

            // Even if they key is handled we need to let the base OnKeyDown process it.
            // 
            base.OnKeyDown(e);
        }

        #endregion // OnKeyDown

        #region OnMouseWheel

        /// <summary>
        /// Event handler for the MouseWheel routed event.
        /// </summary>
        /// <param name="e">Mouse Wheel event arguments.</param>
        protected override void OnMouseWheel(MouseWheelEventArgs e)
        {
            // spin the value based on the wheel spinning
            if (!e.Handled && this.IsMouseWheelSpinningEnabled && 0 != e.Delta)
            {
                // A positive Delta, meaning the wheel moved away from the user, spins up. A Delta
                // of 0 is ignored.
                this.SpinImpl(e.Delta > 0, true);
                e.Handled = true;
            }

            base.OnMouseWheel(e);
        }

        #endregion //OnMouseWheel

        #region OnIsTextBoxFocused

        /// <summary>
        /// Invoked when the IsTextBoxFocused changes
        /// </summary>
        /// <param name="oldValue"></param>
        /// <param name="newValue"></param>
        protected virtual void OnIsTextBoxFocused(bool oldValue, bool newValue)
        {

        }

        #endregion // OnIsTextBoxFocused

        #region OnTextChanged

        /// <summary>
        /// Invoked when the text has changed.
        /// </summary>
        /// <param name="oldValue">Previous value</param>
        /// <param name="newValue">New value</param>
        protected abstract void OnTextChanged(string oldValue, string newValue);

        #endregion //OnTextChanged

        #region SpinOverride

        /// <summary>
        /// Spins the value up or down.
        /// </summary>
        /// <param name="up">Specifies if the value was spun upwards or downwards</param>
        protected abstract void SpinOverride(bool up);

        #endregion // SpinOverride

        #endregion //Protected

        #region Private

        #region IsTextBoxFocused

        /// <summary>
        /// Returns true if the textbox has focus
        /// </summary>
        protected bool IsTextBoxFocused
        {
            get { return _isTextBoxFocused; }
            private set
            {
                if (_isTextBoxFocused != value)
                {
                    _isTextBoxFocused = value;
                    // The old value of a bool that changed is always the opposite of the new one.
                    this.OnIsTextBoxFocused(!value, value);
                }
            }
        }

        #endregion // IsTextBoxFocused

        #region OnControlGotFocus

        private void OnControlGotFocus(object sender, RoutedEventArgs e)
        {
            // GotFocus is routed, so this runs both when the control itself takes focus and when
            // the inner textbox does.
            if (IsEnabled && null != _textBox)
            {
                UIElement elem = PresentationUtilities.GetElementWithKeyboardFocus();
                // When the control itself holds keyboard focus, for example after tabbing onto it,
                // focus is pushed into the textbox, which raises GotFocus again.
                if (elem == this)
                {
                    _textBox.Focus();
                    return;
                }

                // Focus arriving in the textbox selects all of its text.
                if (e.OriginalSource == _textBox)
                    _textBox.SelectAll();
            }
        }

        #endregion // OnControlGotFocus

        #region OnKeyDownImpl
        private void OnKeyDownImpl(KeyEventArgs e)
        {
            // Only Up and Down are handled. Handled is set so the textbox and its ancestors do not
            // also act on the key.
            if (!e.Handled)
            {
                Key key = PresentationUtilities.GetKey(e);
                if ((key == Key.Up && PresentationUtilities.HasNoOtherModifiers(ModifierKeys.None)) ||
                    (key == Key.Down && PresentationUtilities.HasNoOtherModifiers(ModifierKeys.None)))
                {
                    e.Handled = true;
                    this.SpinImpl(key == Key.Up, true);
                }
            }
        }
        #endregion // OnKeyDownImpl

        #region OnTextBoxGotFocus

        private void OnTextBoxGotFocus(object sender, RoutedEventArgs e)
        {
            this.IsTextBoxFocused= true;
        }

        #endregion //OnTextBoxGotFocus

        #region OnTextBoxKeyDown

        private void OnTextBoxKeyDown(object sender, KeyEventArgs e)
        {
            this.OnKeyDownImpl(e);
        }

        #endregion //OnTextBoxKeyDown

        #region OnTextBoxLostFocus

        private void OnTextBoxLostFocus(object sender, RoutedEventArgs e)
        {
            this.IsTextBoxFocused = false;
        }

        #endregion //OnTextBoxLostFocus

        #region OnTextBoxTextChanged

        private void OnTextBoxTextChanged(object sender, TextChangedEventArgs e)
        {
            // Every user edit flows into Text, which raises OnTextChanged and the automation value
            // event.
            this.Text = ((TextBox)sender).Text;
        }

        #endregion //OnTextBoxTextChanged

        #region SpinImpl

        /// <summary>
        /// Spins the value in the direction of the param. When <paramref name="honorReadOnly"/> is true, nothing is changed while the editor is read-only.
        /// </summary>
        /// <remarks>
        /// While spinning, a flag is set so that the text assigned to the textbox is selected.
        /// </remarks>
        /// <param name="up">if true spins up else spins down.</param>
        /// <param name="honorReadOnly">if true the value is not spun while the editor is read-only.</param>
        private void SpinImpl(bool up, bool honorReadOnly)
        {
            // Keys and commands pass true here. The public Spin method passes false.
            if (honorReadOnly && this.IsReadOnly)
                return;

            // The previous flag is restored rather than cleared, so a nested spin does not switch
            // off selection early. The finally block keeps an exception in SpinOverride from
            // leaving the flag set.
            bool wasSpinning = _isSpinning;

            try
            {
                _isSpinning = true;
                this.SpinOverride(up);
            }
            finally
            {
                _isSpinning = wasSpinning;
            }
        }

        #endregion // SpinImpl

        #region Internal

        #region CanExecuteSpinCommand

        internal virtual bool CanExecuteSpinCommand(bool spinUp)
        {
            // The default allows spinning in both directions; derived editors may restrict it.
            return true;
        }

        #endregion // CanExecuteSpinCommand

        #region FocusEditor

        internal bool FocusEditor()
        {
            // The textbox is preferred; before a template supplies one, the control itself is
            // focused.
            if (null != _textBox)
                return _textBox.Focus();

            return this.Focus();
        }

        #endregion // FocusEditor

        #endregion // Internal

        #endregion //Private
        
        #endregion //Methods
    }

    #endregion //SpinEditorBase
}
