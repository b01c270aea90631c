/*
 * Hosts the Format Cells dialog: the static constructor creates four routed commands and registers
 * class-level bindings whose shared handlers forward each command to the instance that received
 * it. An instance built with a view model uses it as its DataContext and as the target of every
 * command and tab change. When the template is applied, the control looks up the required
 * TabControl part, listens to its selection, and adds one TabItem per visible section in a fixed
 * order. Each TabItem's content pairs its section with the view model, and a
 * TabItemContentTemplateSelector picks the matching template property. Selecting a tab writes the
 * section back to the view model, and apply or cancel closes the ToolWindow that hosts the
 * control.
 */
using System;
using System.ComponentModel;
using Infragistics.Controls.Grids.Primitives;
using System.Windows;
using System.Windows.Input;
using Infragistics.Windows.Editors;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;

using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Windows.Controls;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// The control for Format Cells dialog.
	/// </summary>
	[TemplatePart( Name = PartMainTabControl, Type = typeof( TabControl ) )] 
public class SpreadsheetFormatCellsDialogControl : Control
	{
		#region Constants

		/// <summary>
		/// Name of the element the control template must supply as a TabControl; OnApplyTemplate
		/// throws InvalidOperationException when it is missing or of another type.
		/// </summary>
		private const string PartMainTabControl = "MainTabControl";

		#endregion  // Constants

		#region Static members

		#region Command Definitions

		/// <summary>
		/// Command that applies a border preset to the cells.
		/// </summary>
		public static readonly RoutedCommand ApplyCellBorderPresetCommand;

		/// <summary>
		/// Command that applies the dialog settings.
		/// </summary>
		public static readonly RoutedCommand ApplySettingsCommand;

		/// <summary>
		/// Command that cancels the dialog settings.
		/// </summary>
		public static readonly RoutedCommand CancelSettingsCommand;

		/// <summary>
		/// Command that toggles a border line of the cells.
		/// </summary>
		public static readonly RoutedCommand ToggleCellBorderLineCommand;

		#endregion  // Command Definitions

		#region Dependency Property Definitions

		/// <summary>
		/// Identifies the <see cref="AlignmentTabTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AlignmentTabTemplateProperty = DependencyProperty.Register( "AlignmentTabTemplate", 
			typeof( DataTemplate ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		/// <summary>
		/// Identifies the <see cref="BorderTabTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty BorderTabTemplateProperty = DependencyProperty.Register( "BorderTabTemplate",
			typeof( DataTemplate ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		/// <summary>
		/// Identifies the <see cref="FillTabTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FillTabTemplateProperty = DependencyProperty.Register( "FillTabTemplate",
			typeof( DataTemplate ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		/// <summary>
		/// Identifies the <see cref="FontTabTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FontTabTemplateProperty = DependencyProperty.Register( "FontTabTemplate",
			typeof( DataTemplate ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		/// <summary>
		/// Identifies the <see cref="NumberTabTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty NumberTabTemplateProperty = DependencyProperty.Register( "NumberTabTemplate",
			typeof( DataTemplate ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		/// <summary>
		/// Identifies the <see cref="ProtectionTabTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ProtectionTabTemplateProperty = DependencyProperty.Register( "ProtectionTabTemplate",
			typeof( DataTemplate ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		/// <summary>
		/// Identifies the <see cref="TitleDescription"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleDescriptionProperty = DependencyProperty.Register( "TitleDescription",
			typeof( string ), typeof( SpreadsheetFormatCellsDialogControl ), new FrameworkPropertyMetadata() );

		#endregion Dependency Property Definitions

		/// <summary>
		/// Initializes static members of the SpreadsheetFormatCellsDialogControl class.
		/// </summary>
		static SpreadsheetFormatCellsDialogControl()
		{
			#region DefaultStyleKeyProperty.OverrideMetadata

			// Makes WPF look up the default style keyed by this type, so the themed template that
			// supplies MainTabControl is applied without an explicit Style.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata( typeof( SpreadsheetFormatCellsDialogControl ), 
									new FrameworkPropertyMetadata( typeof( SpreadsheetFormatCellsDialogControl ) ) );
			#endregion // DefaultStyleKeyProperty.OverrideMetadata

			#region FocusVisualStyleProperty.OverrideMetadata

			// An empty focus visual style means no focus rectangle is drawn around the dialog
			// control as a whole.
			FrameworkElement.FocusVisualStyleProperty.OverrideMetadata( typeof( SpreadsheetFormatCellsDialogControl ), 
									new FrameworkPropertyMetadata( SpreadsheetUtilities.CreateEmptyStyle() ) );

			#endregion // FocusVisualStyleProperty.OverrideMetadata

			#region FocusableProperty.OverrideMetadata

			// The control itself takes no keyboard focus, so focus lands on the editors inside its
			// tabs.
			UIElement.FocusableProperty.OverrideMetadata( typeof( SpreadsheetFormatCellsDialogControl ), 
									new FrameworkPropertyMetadata( false ) );
			#endregion // FocusableProperty.OverrideMetadata

			#region CommandBinding Definitions

			// Every command shares the same two static handlers, which branch on e.Command.
			// Registering them as class bindings lets any instance handle a command routed from
			// inside its visual tree without adding per-instance CommandBindings.
			ApplyCellBorderPresetCommand = new RoutedCommand( "ApplyCellBorderPresetCommand", typeof( SpreadsheetFormatCellsDialogControl ) );
			CommandBinding bindingApplyCellBorderPresetCommand = new CommandBinding( ApplyCellBorderPresetCommand,
						new ExecutedRoutedEventHandler( ExecuteCommandHandler ),
						new CanExecuteRoutedEventHandler( CanExecuteCommandHandler ) );
			CommandManager.RegisterClassCommandBinding( typeof( SpreadsheetFormatCellsDialogControl ), bindingApplyCellBorderPresetCommand );

			// Apply is bound the same way; its handler validates through the view model before the
			// window is closed.
			ApplySettingsCommand = new RoutedCommand( "ApplySettingsCommand", typeof( SpreadsheetFormatCellsDialogControl ) );
			CommandBinding bindingApplySettingsCommand = new CommandBinding( ApplySettingsCommand,
						new ExecutedRoutedEventHandler( ExecuteCommandHandler ),
						new CanExecuteRoutedEventHandler( CanExecuteCommandHandler ) );
			CommandManager.RegisterClassCommandBinding( typeof( SpreadsheetFormatCellsDialogControl ), bindingApplySettingsCommand );

			// Cancel shares the same handlers and only closes the hosting window.
			CancelSettingsCommand = new RoutedCommand( "CancelSettingsCommand", typeof( SpreadsheetFormatCellsDialogControl ) );
			CommandBinding bindingCancelSettingsCommand = new CommandBinding( CancelSettingsCommand,
						new ExecutedRoutedEventHandler( ExecuteCommandHandler ),
						new CanExecuteRoutedEventHandler( CanExecuteCommandHandler ) );
			CommandManager.RegisterClassCommandBinding( typeof( SpreadsheetFormatCellsDialogControl ), bindingCancelSettingsCommand );

			// Toggle expects a SpreadsheetCellBorderType as its command parameter.
			ToggleCellBorderLineCommand = new RoutedCommand( "ToggleCellBorderLineCommand", typeof( SpreadsheetFormatCellsDialogControl ) );
			CommandBinding bindingToggleCellBorderLineCommand = new CommandBinding( ToggleCellBorderLineCommand,
						new ExecutedRoutedEventHandler( ExecuteCommandHandler ),
						new CanExecuteRoutedEventHandler( CanExecuteCommandHandler ) );
			CommandManager.RegisterClassCommandBinding( typeof( SpreadsheetFormatCellsDialogControl ), bindingToggleCellBorderLineCommand );
			#endregion  // CommandBinding Definitions

			#region Other Code

			// Assigns a static default on XamMaskedEditor, so once this type is first used it
			// applies to every masked editor in the process, not only the ones in this dialog.
			XamMaskedEditor.SpinWrapBehaviorDefault = SpinWrapBehavior.ContinuesToMaxMin;

			#endregion  // Other Code
		}

		#endregion  // Static members

		#region Member variables

		/// <summary>
		/// Created in InitializeDialog with a reference back to this control, and shared by every
		/// TabItem that AddTab creates.
		/// </summary>
		private TabItemContentTemplateSelector _tabItemContentTemplateSelector;
		/// <summary>
		/// Replaced on each OnApplyTemplate; AddTab and the selection handler both work on
		/// whichever TabControl it currently holds.
		/// </summary>
		private TabControl _mainTabControl;

		/// <summary>
		/// Assigned only by the internal constructor; the command methods, AddTab, InitializeDialog
		/// and the selection handler all read it without a null check.
		/// </summary>
		private FormatCellsDialogViewModel _formatCellsDialogViewModel;
		#endregion  // Member variables

		#region Constructors

		/// <summary>
		/// Initializes a new instance of SpreadsheetFormatCellsDialogControl class.
		/// </summary>
		public SpreadsheetFormatCellsDialogControl( )
		{
		}

		/// <summary>
		/// This constructor is used for Excel documents created with new API.
		/// </summary>
		/// <param name="formatCellsDialogViewModel"></param>
		internal SpreadsheetFormatCellsDialogControl( FormatCellsDialogViewModel formatCellsDialogViewModel)
		{
			// Rejects a null view model here, because every later path dereferences the field
			// directly.
			CoreUtilities.ValidateNotNull( formatCellsDialogViewModel, "formatCellsDialogViewModel" );

			// Set DataContext rather than hard-set the ViewModel since templates may be reused.
			this.DataContext = _formatCellsDialogViewModel = formatCellsDialogViewModel;
		}

		#endregion  // Constructors

		#region Base class overrides

		#region OnApplyTemplate

		/// <summary>
		/// See base class documentation.
		/// </summary>
		public override void OnApplyTemplate()
		{
			// Detaches from the previous template's TabControl first, so a template that is
			// applied again does not leave a handler on the discarded part.
			if ( _mainTabControl != null )
				_mainTabControl.SelectionChanged -= new SelectionChangedEventHandler( OnMainTabControl_SelectionChanged );

			base.OnApplyTemplate();

			// The as-cast yields null for an element of the wrong type, which the next check
			// treats the same as a missing part.
			_mainTabControl = GetTemplateChild( PartMainTabControl ) as TabControl;

			// The message comes from the resource string and names both the part and its expected
			// type.
			if ( _mainTabControl == null )
				throw new InvalidOperationException(
					SpreadsheetUtilities.GetResourceString( null, "LE_MissingTemplatePart",
					PartMainTabControl, typeof( TabControl ).Name, typeof( TabControl ).Name ) );

			// Subscribed before the tabs are added, so selections made while AddTab runs are
			// reported back to the view model.
			_mainTabControl.SelectionChanged += new SelectionChangedEventHandler( OnMainTabControl_SelectionChanged );

			// Tabs are built only after the part is found, because AddTab adds to and selects in
			// _mainTabControl.
			InitializeDialog( );
		}
		#endregion OnApplyTemplate

		#endregion // Base class overrides

		#region Private Methods

		#region CanExecuteCommandHandler

		/// <summary>
		/// CanExecute starts false and becomes true only for the four commands of this class, and
		/// only when the sender is this control, so inside the dialog they are always enabled.
		/// </summary>
		private static void CanExecuteCommandHandler( object sender, CanExecuteRoutedEventArgs e )
		{
			SpreadsheetFormatCellsDialogControl formatCellsDialogControl = sender as SpreadsheetFormatCellsDialogControl;
			e.CanExecute = false;
			if ( formatCellsDialogControl != null )
			{
				if ( e.Command == ApplySettingsCommand )
				{
					e.CanExecute = true;
				}	// end if...else
				else if ( e.Command == CancelSettingsCommand )
				{
					e.CanExecute = true;
				}	// end if...else
				else if ( e.Command == ApplyCellBorderPresetCommand )
				{
					e.CanExecute = true;
				}	// end if...else
				else if ( e.Command == ToggleCellBorderLineCommand )
				{
					e.CanExecute = true;
				}	// end if...else
			}	// end if
		}
		#endregion  // CanExecuteCommandHandler

		#region ExecuteCommandHandler

		/// <summary>
		/// Being static, the class binding receives the element where the binding matched as
		/// sender; that instance does the work.
		/// </summary>
		private static void ExecuteCommandHandler( object sender, ExecutedRoutedEventArgs e )
		{
			SpreadsheetFormatCellsDialogControl formatCellsDialogControl = sender as SpreadsheetFormatCellsDialogControl;
			if ( formatCellsDialogControl != null )
			{
				// The bool result of ExecuteCommandImpl is discarded here.
				formatCellsDialogControl.ExecuteCommandImpl( e.Command as RoutedCommand, e.Parameter, e.Source, e.OriginalSource );
			}	// end if
		}
		#endregion  // ExecuteCommandHandler

		#region ExecuteCommandImpl

		/// <summary>
		/// Each check stands alone, but the commands are distinct objects, so at most one branch
		/// runs; an unknown command leaves the result false.
		/// </summary>
		private bool ExecuteCommandImpl( RoutedCommand command, object parameter, object source, object originalSource )
		{
			bool bSuccess = false;
			if ( command == ApplySettingsCommand )
			{
				bSuccess = ExecuteApplySettingsCommand( source, originalSource, parameter );
			}	// end if

			if ( command == CancelSettingsCommand )
			{
				bSuccess = ExecuteCancelSettingsCommand( source, originalSource, parameter );
			}	// end if

			if ( command == ApplyCellBorderPresetCommand )
			{
				bSuccess = ExecuteApplyBorderPresetCommand( source, originalSource, parameter );
			}	// end if

			if ( command == ToggleCellBorderLineCommand )
			{
				bSuccess = ExecuteToggleBorderLineCommand( source, originalSource, parameter );
			}	// end if
			return bSuccess;
		}

		/// <summary>
		/// The command parameter must be a boxed SpreadsheetCellBorderPresetType: unboxing throws
		/// on null or on any other type.
		/// </summary>
		private bool ExecuteApplyBorderPresetCommand( object source, object originalSource, object parameter )
		{
			SpreadsheetCellBorderPresetType cellBorderPreset = (SpreadsheetCellBorderPresetType)parameter;
			// The enum-to-enum cast keeps the numeric value, so each
			// SpreadsheetCellBorderPresetType member maps to the CellBorderPresetType member with
			// the same number.
			this._formatCellsDialogViewModel.ApplyCellBorderPreset( (CellBorderPresetType)cellBorderPreset );
			return true;
		}

		/// <summary>
		/// ApplySettings fills DialogResult; when that result is Canceled, a warning with its
		/// ErrorMessage is shown and the dialog stays open so the user can correct the input.
		/// Otherwise the hosting window is closed.
		/// </summary>
		private bool ExecuteApplySettingsCommand( object source, object originalSource, object parameter )
		{
			this._formatCellsDialogViewModel.ApplySettings();
				

			if ( this._formatCellsDialogViewModel.DialogResult.Canceled )
			{

				// Warning box titled with the dialog's resource title, offering only OK.
				MessageBox.Show( this._formatCellsDialogViewModel.DialogResult.ErrorMessage, SpreadsheetUtilities.GetResourceString(null, "FormatCellsDialog_Title"),
					MessageBoxButton.OK, MessageBoxImage.Warning, MessageBoxResult.OK );
            } // end if
			else
			{
				// Reached only when the view model did not cancel the apply.
				CloseParentWindow();
                
			} // end if...else
			return true;
		}

		/// <summary>
		/// Closes without calling into the view model, so settings edited in the dialog are not
		/// applied.
		/// </summary>
		private bool ExecuteCancelSettingsCommand( object source, object originalSource, object parameter )
		{
			CloseParentWindow();
			return true;
		}

		private bool ExecuteToggleBorderLineCommand( object source, object originalSource, object parameter )
		{
			// As with presets, the parameter must be a boxed SpreadsheetCellBorderType, and the
			// cast to CellBorderType maps members by numeric value.
			SpreadsheetCellBorderType cellBorderType = (SpreadsheetCellBorderType)parameter;
			this._formatCellsDialogViewModel.ToggleCellBorderVisibility( (CellBorderType)cellBorderType );
			return true;
		}

		#endregion  // ExecuteCommandImpl

		#region AddTab

		/// <summary>
		/// Header text comes from the named resource string. The content object carries both the
		/// section, which the template selector switches on, and the view model, so the chosen
		/// template can bind to it.
		/// </summary>
		private void AddTab( string tabHeaderResourceName, FormatCellsDialogTab tab )
		{
			TabItem tabItem = new TabItem();
			tabItem.Header = SpreadsheetUtilities.GetResourceString( null, tabHeaderResourceName );
			tabItem.Content = new TabItemDataContext( tab, this._formatCellsDialogViewModel );
			tabItem.ContentTemplateSelector = this._tabItemContentTemplateSelector;


			// If the view model's SelectedTab is, for example, Font while Number and Alignment are
			// also visible, Font is added third and becomes the selected item at that point.
			this._mainTabControl.Items.Add( tabItem );

			// Select the item
			//
			if ( this._formatCellsDialogViewModel.SelectedTab == tab )
				this._mainTabControl.SelectedItem = tabItem;
		}

		#endregion  // AddTab

		#region CloseParentWindow

		/// <summary>
		/// Looks up the ToolWindow that contains this control; when the control is not hosted in
		/// one, apply and cancel leave the dialog open.
		/// </summary>
		private void CloseParentWindow()
		{
			// See if we've a ToolWindow
			//
			ToolWindow parent = ToolWindow.GetToolWindow( this );

			// If yes, close it.
			//
			if ( parent != null )
				parent.Close();
		}

		#endregion CloseParentWindow

		#region InitializeDialog

		/// <summary>
		/// The selector must exist before AddTab runs, because each TabItem copies the reference as
		/// it is created.
		/// </summary>
		private void InitializeDialog()
		{
			// Create our template selector.
			//
			this._tabItemContentTemplateSelector = new TabItemContentTemplateSelector( this );
			
			// Add tabs.  Order is important.
			//
			if ( this._formatCellsDialogViewModel.IsNumberTabVisible )
				AddTab( "FormatCellsDialog_NumberTabCaption", FormatCellsDialogTab.Number );


			// Tabs are added strictly in this order, so the on-screen order is Number, Alignment,
			// Font, Border, Fill, Protection with hidden sections skipped. A hidden section gets
			// no TabItem and cannot be selected.
			if ( this._formatCellsDialogViewModel.IsAlignmentTabVisible )
				AddTab( "FormatCellsDialog_AlignmentTabCaption", FormatCellsDialogTab.Alignment );


			if ( this._formatCellsDialogViewModel.IsFontTabVisible )
				AddTab( "FormatCellsDialog_FontTabCaption", FormatCellsDialogTab.Font );


			if ( this._formatCellsDialogViewModel.IsBorderTabVisible )
				AddTab( "FormatCellsDialog_BorderTabCaption", FormatCellsDialogTab.Border );


			if ( this._formatCellsDialogViewModel.IsFillTabVisible )
				AddTab( "FormatCellsDialog_FillTabCaption", FormatCellsDialogTab.Fill );


			if ( this._formatCellsDialogViewModel.IsProtectionTabVisible )
				AddTab( "FormatCellsDialog_ProtectionTabCaption", FormatCellsDialogTab.Protection );
		}

		#endregion  // InitializeDialog

		#region OnMainTabControl_SelectionChanged

		/// <summary>
		/// Maps the TabControl's selection back to a section, using None when nothing is selected
		/// or the content is not a TabItemDataContext.
		/// </summary>
		private void OnMainTabControl_SelectionChanged( object sender, SelectionChangedEventArgs e )
		{
			FormatCellsDialogTab tab = FormatCellsDialogTab.None;

			if ( this._mainTabControl.SelectedItem != null )
			{
				// The direct cast assumes every item is a TabItem, which holds as long as AddTab
				// is the only code adding items.
				TabItemDataContext itemData = ( (TabItem)this._mainTabControl.SelectedItem ).Content as TabItemDataContext;

				if ( itemData != null )
					tab = itemData.Tab;
			}	// end if


			// The view model is written only when the value differs, so a selection that already
			// matches causes no redundant property set.
			if ( tab != this._formatCellsDialogViewModel.SelectedTab )
				this._formatCellsDialogViewModel.SelectedTab = tab;
		}

		#endregion  // OnMainTabControl_SelectionChanged

		#endregion  // Private Methods

		#region Public Properties

		#region AlignmentTabTemplate

		/// <summary>
		/// Sets/gets the template for the Alignment Tab.
		/// </summary>
		[Bindable( true )]
		public DataTemplate AlignmentTabTemplate
		{
			// TabItemContentTemplateSelector reads this for the Alignment tab; the template's data
			// item is that tab's TabItemDataContext.
			get
			{
				return (DataTemplate)this.GetValue( AlignmentTabTemplateProperty );
			}
			set
			{
				this.SetValue( AlignmentTabTemplateProperty, value );
			}
		}
		#endregion  // AlignmentTabTemplate

		#region BorderTabTemplate

		/// <summary>
		/// Sets/gets the template for the Border Tab.
		/// </summary>
		[Bindable( true )]
		public DataTemplate BorderTabTemplate
		{
			// Chosen by the selector for the Border tab; templates can reach the view model
			// through the TabItemDataContext.
			get
			{
				return (DataTemplate)this.GetValue( BorderTabTemplateProperty );
			}
			set
			{
				this.SetValue( BorderTabTemplateProperty, value );
			}
		}
		#endregion  // BorderTabTemplate

		#region FillTabTemplate

		/// <summary>
		/// Sets/gets the template for the Fill Tab.
		/// </summary>
		[Bindable( true )]
		public DataTemplate FillTabTemplate
		{
			// Chosen by the selector for the Fill tab.
			get
			{
				return (DataTemplate)this.GetValue( FillTabTemplateProperty );
			}
			set
			{
				this.SetValue( FillTabTemplateProperty, value );
			}
		}
		#endregion  // FillTabTemplate

		#region FontTabTemplate

		/// <summary>
		/// Sets/gets the template for the Font Tab.
		/// </summary>
		[Bindable( true )]
		public DataTemplate FontTabTemplate
		{
			// Chosen by the selector for the Font tab.
			get
			{
				return (DataTemplate)this.GetValue( FontTabTemplateProperty );
			}
			set
			{
				this.SetValue( FontTabTemplateProperty, value );
			}
		}
		#endregion  // FontTabTemplate

		#region NumberTabTemplate

		/// <summary>
		/// Sets/gets the template for the Number Tab.
		/// </summary>
		[Bindable( true )]
		public DataTemplate NumberTabTemplate
		{
			// Chosen by the selector for the Number tab.
			get
			{
				return (DataTemplate)this.GetValue( NumberTabTemplateProperty );
			}
			set
			{
				this.SetValue( NumberTabTemplateProperty, value );
			}
		}
		#endregion  // NumberTabTemplate

		#region ProtectionTabTemplate

		/// <summary>
		/// Sets/gets the template for the Protection Tab.
		/// </summary>
		[Bindable( true )]
		public DataTemplate ProtectionTabTemplate
		{
			// Chosen by the selector for the Protection tab.
			get
			{
				return (DataTemplate)this.GetValue( ProtectionTabTemplateProperty );
			}
			set
			{
				this.SetValue( ProtectionTabTemplateProperty, value );
			}
		}
		#endregion  // ProtectionTabTemplate

		#region TitleDescription

		/// <summary>
		/// Sets/gets the description in the status area.
		/// </summary>
		[Bindable( true )]
		public string TitleDescription
		{
			// Stored as a dependency property, so the control template can bind to it and the text
			// can be styled or data-bound.
			get
			{
				return (string)this.GetValue( TitleDescriptionProperty );
			}
			set
			{
				this.SetValue( TitleDescriptionProperty, value );
			}
		}
		#endregion  // TitleDescription

		#endregion  // Public Properties
	}
}
