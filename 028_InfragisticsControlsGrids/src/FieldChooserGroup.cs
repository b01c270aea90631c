using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
	/// <summary>
	/// Represents collection of drop locations shown in a <see cref="FieldChooser"/> which can be used to add pivot data to the associated <see cref="XamPivotGrid"/>. 
	/// </summary>
	public class FieldChooserGroup : ItemsControl
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="FieldChooserGroup"/> class.
		/// </summary>
		protected internal FieldChooserGroup(ChooserGroupType groupType)
		{
			// Setting DefaultStyleKey makes WPF look up the theme style keyed on FieldChooserGroup
			// instead of the ItemsControl style.
			this.DefaultStyleKey = typeof(FieldChooserGroup);
			this.GroupType = groupType;
		}

		/// <summary>
		/// Gets the type of the FieldChooserGroup.
		/// </summary>
		public ChooserGroupType GroupType { get; private set; }

		#region Dependency Properties

		#region HeaderTemplateProperty

		/// <summary>
        /// Identifies the <see cref="HeaderTemplate"/> dependency property
		/// </summary>
		public static readonly DependencyProperty HeaderTemplateProperty = DependencyProperty.Register("HeaderTemplate", 
                                                                                typeof(DataTemplate), 
                                                                                typeof(FieldChooserGroup), null);

		#endregion // HeaderTemplateProperty

        #region HeaderProperty

        /// <summary>
        /// Identifies the <see cref="Header"/> dependency property
        /// </summary>
        public static readonly DependencyProperty HeaderProperty = DependencyProperty.Register("Header",
                                                                                typeof(object), 
                                                                                typeof(FieldChooserGroup), null);
        #endregion // HeaderProperty
        #endregion // Dependency Properties

        /// <summary>
        /// Gets or sets the Header of the FieldChooserGroup.
        /// </summary>
        public object Header
        {
            get { return this.GetValue(HeaderProperty) as object; }
            set { this.SetValue(HeaderProperty, value); }
        }

		/// <summary>
        /// Gets or sets the HeaderTemplate of the FieldChooserGroup.
		/// </summary>
		public DataTemplate HeaderTemplate
		{
			get { return this.GetValue(HeaderTemplateProperty) as DataTemplate; }
			set { this.SetValue(HeaderTemplateProperty, value); }
		}

		/// <summary>
		/// Gets a reference to the associated <see cref="FieldChooser"/> instance.
		/// </summary>
		public FieldChooser FieldChooser { get; internal set; }

        /// <summary>
		/// Returns true or false depending on whether the item is its own container.
		/// </summary>
		protected override bool IsItemItsOwnContainerOverride(object item)
		{
			// Items that already are FieldChooserItem instances are used directly; any other item
			// is wrapped in a container from GetContainerForItemOverride.
			return item is FieldChooserItem;
		}

        /// <summary>
        /// Returns a new <see cref="FieldChooserItem"/> used as an item container.
		/// </summary>
		protected override DependencyObject GetContainerForItemOverride()
		{
			return new FieldChooserItem();
		}

		/// <summary>
		/// Prepares the specified element to display the specified item.
		/// </summary>
		protected override void PrepareContainerForItemOverride(DependencyObject element, object item)
		{
			// The cast cannot fail for generated containers, because the two overrides above only
			// ever produce or accept FieldChooserItem.
			var treeViewItem = (FieldChooserItem)element;
			// The group is assigned before anything else, because VerifyItemIsSelected on the item
			// returns early while ChooserGroup is null.
			treeViewItem.ChooserGroup = this;
			// Bindings are made only for data items. An item that is its own container keeps
			// whatever FieldUniqueName and FieldOrdinal it was given, and a null item gets no
			// bindings.
			if (item != treeViewItem && item != null)
			{
				// An empty member path means no binding, so FieldUniqueName stays null and
				// FieldOrdinal stays at its default of -1.
				if (!string.IsNullOrEmpty(this.FieldChooser.FieldUniqueNameMemberPath))
				{
                    var bindingFieldUniqueName = new System.Windows.Data.Binding()
					{
						Path = new PropertyPath(this.FieldChooser.FieldUniqueNameMemberPath),
						Source = item
					};
					treeViewItem.SetBinding(FieldChooserItem.FieldUniqueNameProperty, bindingFieldUniqueName);
				}

				if (!string.IsNullOrEmpty(this.FieldChooser.FieldOrdinalMemberPath))
				{
                    var bindingFieldOrdinal = new System.Windows.Data.Binding()
					{
						Path = new PropertyPath(this.FieldChooser.FieldOrdinalMemberPath),
						Source = item
					};
					treeViewItem.SetBinding(FieldChooserItem.FieldOrdinalProperty, bindingFieldOrdinal);
				}
			}

			base.PrepareContainerForItemOverride(element, item);
		}

		/// <summary>
		/// Undoes the effects of the <see cref="M:System.Windows.Controls.ItemsControl.PrepareContainerForItemOverride(System.Windows.DependencyObject,System.Object)"/> method.
		/// </summary>
		protected override void ClearContainerForItemOverride(DependencyObject element, object item)
		{
			base.ClearContainerForItemOverride(element, item);

			var treeViewItem = (FieldChooserItem)element;
			// These conditions mirror PrepareContainerForItemOverride, so only properties that
			// were bound there are cleared here.
			if (item != treeViewItem && item != null)
			{
				if (!string.IsNullOrEmpty(this.FieldChooser.FieldUniqueNameMemberPath))
				{
					treeViewItem.ClearValue(FieldChooserItem.FieldUniqueNameProperty);
				}

				if (!string.IsNullOrEmpty(this.FieldChooser.FieldOrdinalMemberPath))
				{
					treeViewItem.ClearValue(FieldChooserItem.FieldOrdinalProperty);
				}
			}

			// Detaching the group lets a reused container start clean; until it is reassigned,
			// VerifyItemIsSelected does nothing.
			treeViewItem.ChooserGroup = null;
		}
	}
}
