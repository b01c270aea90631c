using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Olap;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Grids
{
	/// <summary>
	/// Represents an item of the <see cref="FieldChooser"/> which can be used to add pivot data to the associated <see cref="XamPivotGrid"/>. 
	/// </summary>
	[TemplateVisualState(GroupName = "CommonStates", Name = "Normal")]
	[TemplateVisualState(GroupName = "CommonStates", Name = "MouseOver")]

	[TemplateVisualState(GroupName = "SelectionStates", Name = "Selected")]
	[TemplateVisualState(GroupName = "SelectionStates", Name = "Unselected")]

	public class FieldChooserItem : ContentControl, INotifyPropertyChanged
	{
		#region Private Members

		/// <summary>
		/// These resolvers cast without checking. ResolveNameOfItem calls each one only after the
		/// matching type test.
		/// </summary>
		private static readonly Func<IAreaItemViewModel, string> measureNameResolver;
        private static readonly Func<IAreaItemViewModel, string> filterNameResolver;
		private bool _isCaprtureMouse;

		#endregion // Private Members

		#region Events

		/// <summary>
		/// Occurs when a object's property value changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		#endregion // Events

		#region Ctor
		/// <summary>
		/// Initializes a new instance of the <see cref="FieldChooserItem"/> class.
		/// </summary>
		public FieldChooserItem()
		{
			this.DefaultStyleKey = typeof(FieldChooserItem);
			// When the enabled state changes, the common state goes back to Normal, so a disabled
			// item does not keep showing MouseOver.
			this.IsEnabledChanged += this.FieldChooserItem_IsEnabledChanged;
		}

		/// <summary>
		/// Initializes the <see cref="FieldChooserItem"/> type.
		/// </summary>
		static FieldChooserItem()
		{
			measureNameResolver = (f) => ((IMeasureViewModel)f).Measure.UniqueName;
			filterNameResolver = (f) => ((IFilterViewModel)f).Hierarchy.UniqueName;
		}
		#endregion //Ctor

		#region Public Properties

		/// <summary>
		/// Gets a reference to the parent <see cref="FieldChooserGroup"/> control.
		/// </summary>
		public FieldChooserGroup ChooserGroup { get; internal set; }

		#region IsSelected

		/// <summary>
		/// Gets a value indicating whether the FieldChooserItem is selected.
		/// </summary>
		public bool IsSelected
		{
			get { return (bool)this.GetValue(IsSelectedProperty); }
			set { this.SetValue(IsSelectedProperty, value); }
		}

		/// <summary>
		/// Identifies the IsSelected Dependency Property.
		/// </summary>
		public static readonly DependencyProperty IsSelectedProperty = DependencyProperty.Register("IsSelected",
			typeof(bool), typeof(FieldChooserItem), new PropertyMetadata(OnIsSelectedChanged));

		#endregion // IsSelected

		#region FieldUniqueName

		/// <summary>
		/// Identifies the FieldUniqueName Dependency Property.
		/// </summary>
		public static readonly DependencyProperty FieldUniqueNameProperty = DependencyProperty.Register("FieldUniqueName",
																							typeof(string), typeof(FieldChooserItem), null);

		/// <summary>
		/// Gets or sets the FieldUniqueName.
		/// </summary>
		public string FieldUniqueName
		{
			get { return (string)this.GetValue(FieldUniqueNameProperty); }
			set { this.SetValue(FieldUniqueNameProperty, value); }
		}

		#endregion FieldUniqueName

		#region FieldOrdinal

		/// <summary>
		/// Identifies the FieldOrdinal Dependency Property.
		/// </summary>
		public static readonly DependencyProperty FieldOrdinalProperty = DependencyProperty.Register("FieldOrdinal",
																				typeof(int), typeof(FieldChooserItem), new PropertyMetadata(-1));

		/// <summary>
		/// Gets or sets the FieldOrdinal.
		/// </summary>
		public int FieldOrdinal
		{
			get { return (int)this.GetValue(FieldOrdinalProperty); }
			set { this.SetValue(FieldOrdinalProperty, value); }
		}

		#endregion // FieldOrdinal

		#endregion // Public Properties

		#region Internal Properties

		/// <summary>
		/// This is true only while VerifyItemIsSelected writes IsSelected. Code reached through
		/// OnIsSelectedChanged can use it to tell a data source sync from a user click.
		/// </summary>
		internal bool IsSyncToDataSource { get; set; }

		#endregion // Internal Properties

		#region Base overrides

		/// <summary>
		/// Called when the template of the <see cref="FieldChooserItem"/> is applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// Selection is synced first so the visual states below reflect it.
			// EnsureSelectionState is still called explicitly, because the change callback does
			// not run when IsSelected keeps its value, and a newly applied template needs its
			// state set anyway.
			this.VerifyItemIsSelected();
			this.EnsureSelectionState();
			this.EnsureCommonState("Normal");
		}

		internal void VerifyItemIsSelected()
		{
			if (this.ChooserGroup == null)
			{
				return;
			}

			// Only DataSource is checked for null here. FieldChooser and Owner are expected to be
			// set once the item belongs to a group.
			var olapViewModel = this.ChooserGroup.FieldChooser.Owner.DataSource;
			if (olapViewModel == null)
			{
				return;
			}

			this.IsSyncToDataSource = true;
			// Rows, Columns and Filters hold hierarchies, which are matched as IFilterViewModel;
			// Measures are matched as IMeasureViewModel. Any other group type leaves IsSelected as
			// it is.
			switch (this.ChooserGroup.GroupType)
			{
				case ChooserGroupType.Rows:
                    {
                        var itemRows = this.GetAreaItem<IFilterViewModel>(olapViewModel.Rows, this.FieldUniqueName);
						this.IsSelected = itemRows != null;
                    }
					break;
				case ChooserGroupType.Columns:
                    {
                        var itemColumns = this.GetAreaItem<IFilterViewModel>(olapViewModel.Columns, this.FieldUniqueName);
						this.IsSelected = itemColumns != null;
                    }
					break;
				case ChooserGroupType.Filters:
                    {
                        var itemFilters = this.GetAreaItem<IFilterViewModel>(olapViewModel.Filters, this.FieldUniqueName);
						this.IsSelected = itemFilters != null;
                    }
					break;
				case ChooserGroupType.Measures:
                    {
                        var itemMeasures = this.GetAreaItem<IMeasureViewModel>(olapViewModel.Measures, this.FieldUniqueName);
						this.IsSelected = itemMeasures != null;
                    }
					break;
			}

			this.IsSyncToDataSource = false;
		}

		/// <summary>
		/// Called when the left mouse button is released.
		/// </summary>
		protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
		{
			// Releasing the button closes the chooser unless StaysOpen is true.
			this.ChooserGroup.FieldChooser.IsOpen = this.ChooserGroup.FieldChooser.StaysOpen;

			// Capture is released only if CaptureMouse succeeded on the press.
			if (this._isCaprtureMouse)
			{
				this.ReleaseMouseCapture();
			}
		}

		/// <summary>
		/// Called when the left mouse button is pressed.
		/// </summary>
		protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
		{
			// Capturing the mouse makes the matching button-up arrive here even if the pointer has
			// moved off the item.
			this._isCaprtureMouse = this.CaptureMouse();
			base.OnMouseLeftButtonDown(e);
			// Each press toggles the selection. OnIsSelectedChanged then forwards the change to
			// the FieldChooser.
			this.IsSelected = !this.IsSelected;
		}

		/// <summary>
		/// Called after mouse enter event.
		/// </summary>
		/// <param name="e">Event object.</param>
		protected override void OnMouseEnter(MouseEventArgs e)
		{
			base.OnMouseEnter(e);
			this.EnsureCommonState("MouseOver");
		}

		/// <summary>
		/// Called after mouse leave event.
		/// </summary>
		/// <param name="e">Event object.</param>
		protected override void OnMouseLeave(MouseEventArgs e)
		{
			base.OnMouseLeave(e);
			this.EnsureCommonState("Normal");
		}

		#endregion // Base overrides

		#region Methods

		#region Protected Methods

		/// <summary>
		/// Applies a visual state to a <see cref="FieldChooserItem"/>.
		/// </summary>
		/// <param name="stateName">The name of the state.</param>
		/// <param name="useTransitions">A value indicating whether to use transitions.</param>
		protected virtual void GoToState(string stateName, bool useTransitions)
		{
			VisualStateManager.GoToState(this, stateName, useTransitions);
		}

		/// <summary>
		/// Called when a property was changed.
		/// </summary>
		/// <param name="propertyName">The name of the changed property.</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}

		#endregion // Protected Methods

		#region Private Methods

		private void FieldChooserItem_IsEnabledChanged(object sender, DependencyPropertyChangedEventArgs e)
		{
            this.EnsureCommonState("Normal");
		}

		private static void OnIsSelectedChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			FieldChooserItem item = (FieldChooserItem)d;
            // The result is null when the item is not a container of an ItemsControl. In that case
            // only the visual state is updated.
            FieldChooserGroup fieldChooserGroup = ItemsControl.ItemsControlFromItemContainer(item) as FieldChooserGroup;
			item.EnsureSelectionState();

			if (fieldChooserGroup != null)
			{
				fieldChooserGroup.FieldChooser.ItemSelectionChanged(item);
			}
		}

		private void EnsureSelectionState()
		{
			if (this.IsSelected)
			{
				// Transitions are off, so the state switches at once.
				this.GoToState("Selected", false);
			}
			else
			{
				this.GoToState("Unselected", false);
			}
		}

		private void EnsureCommonState(string stateName)
		{
			this.GoToState(stateName, false);
		}

		/// <summary>
		/// This returns the first item of type T whose resolved unique name equals lookupItemName
		/// by ordinal comparison. Items of other types are skipped. A null lookupItemName matches
		/// only an item whose name resolves to null, and no match returns null.
		/// </summary>
		private T GetAreaItem<T>(IList<IAreaItemViewModel> items, string lookupItemName) where T : class, IAreaItemViewModel
		{
			foreach (T item in items.OfType<T>())
			{
                var nameOfItem = this.ResolveNameOfItem(item);
                if (nameOfItem == lookupItemName)
                {
					return item;
				}
			}
			return null;
		}

        private string ResolveNameOfItem(IAreaItemViewModel areaItem)
        {
            if (areaItem is IMeasureViewModel)
            {
                return measureNameResolver(areaItem);
            }
            else if (areaItem is IFilterViewModel)
            {
                return filterNameResolver(areaItem);
            }

            // Area items that are neither measures nor filters have no name to compare.
            return null;
        }
		#endregion // Private Methods

		#endregion // Methods
	}
}
