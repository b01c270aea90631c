/*
 * Wraps one sort condition of a spreadsheet sort dialog as an editable row that raises change
 * notifications. The constructor unpacks a key/value pair of column and sort condition into a
 * column index, a condition kind, a direction and a color, icon or custom-list value;
 * TryCreateSortCondition later builds a sort condition back from the edited state. Setters raise
 * PropertyChanged through OnPropertyChanged, and for a change of kind or column the owning
 * SortDialogViewModel is first asked to rebuild this row's direction and color lists. A
 * custom-list sort is held as the ordered kind with a CustomList direction, and
 * SortConditionTypeResolved turns it back into the custom-list kind. Absolute and relative column
 * indexes are kept in step through the view model's index offset.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Controls.Grids.Dialogs
{
	/// <summary>
	/// Index, IsActive, Spreadsheet and both list properties all go through the SortDialogViewModel
	/// passed to the constructor, so an instance cannot work without it.
	/// </summary>
	[System.Runtime.CompilerServices.WpfWidget]
	internal class SortConditionWrapper : System.Runtime.CompilerServices.IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Constructors

		internal Grids.SortConditionWrapper ExternalObject;

		#region CreateExternalObject

		/// <summary>
		/// Builds the outer Grids.SortConditionWrapper around this instance and raises its change
		/// notification with an empty property name rather than one specific property.
		/// </summary>
		internal virtual Grids.SortConditionWrapper CreateExternalObject()
		{
			Grids.SortConditionWrapper retVal = new Grids.SortConditionWrapper(this);
			retVal.OnImplementation_PropertyChanged(String.Empty);
			return retVal;
		}

		#endregion //CreateExternalObject

		#region System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		/// <summary>
		/// When ExternalObject has not been set, the result comes from CreateExternalObject
		/// instead.
		/// </summary>
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }
		#endregion //System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject

		/// <summary>
		/// sortDialogViewModel must be assigned before the values are calculated, because setting
		/// RelativeColumnIndex there reads the view model's index offset. indexFixUp is added to
		/// the column index taken from the pair; for example, key index 2 with indexFixUp 1 gives
		/// relative index 3, and with an offset of 5 that is absolute index 8.
		/// </summary>
		internal SortConditionWrapper(SortDialogViewModel sortDialogViewModel, object sortCondition, int indexFixUp = 0)
		{
			this.sortDialogViewModel = sortDialogViewModel;
			this.CalculateInitialValuesFromSortCondition(sortCondition, indexFixUp);
		}
		#endregion //Constructors

		#region Base class overrides

		/// <summary>
		/// Raised when a property on this object has a new value.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		/// <summary>
		/// Raised when a property on this object has a new value.
		/// </summary>
		/// <param name="propertyName">
		/// The name of the property that changed.
		/// </param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// Property-specific side effects run before the event is raised, so listeners see the
			// rebuilt direction and color lists.
			switch (propertyName)
			{
				case "SortConditionType":
					{
						// The switch uses the resolved kind. An ordered kind with a CustomList
						// direction resolves to the custom-list kind and is not matched here, so
						// that combination is kept. Changing to fill, font color or icon drops
						// only the custom-list part of the direction: for example,
						// DescendingCustomList becomes Descending.
						switch (this.SortConditionTypeResolved)
						{
							case SpreadsheetSortDialogConditionType.FillSortCondition:
							case SpreadsheetSortDialogConditionType.FontColorSortCondition:
							case SpreadsheetSortDialogConditionType.IconSortCondition:
							case SpreadsheetSortDialogConditionType.OrderedSortCondition:
								{
									switch (this.SortDirection)
									{
										case SortDirectionWithCustomListOptions.AscendingCustomList:
											// Assigning SortDirection re-enters OnPropertyChanged,
											// so its "SortDirection" event is raised before the
											// "SortConditionType" event.
											this.SortDirection = SortDirectionWithCustomListOptions.Ascending;
											break;
										case SortDirectionWithCustomListOptions.DescendingCustomList:
											this.SortDirection = SortDirectionWithCustomListOptions.Descending;
											break;
									}
									break;
								}
						}
						// The direction list is rebuilt after the fix-up above, so it matches the
						// corrected direction.
						this.sortDialogViewModel.VerifySortDirectionList(this);
						this.VerifyColorSortingCriteriaListItems();
					}
					break;
				case "Column":
					{
						this.sortDialogViewModel.VerifySortDirectionList(this);
						this.VerifyColorSortingCriteriaListItems();
						break;
					}
			}
			// The handler is copied to a local so that the null check and the call act on the same
			// delegate.
			var evt = this.PropertyChanged;
			if (evt != null)
				evt(this, new PropertyChangedEventArgs(propertyName));
		}
		#endregion //Base class overrides

		#region Methods
		public override string ToString()
		{
			// Produces text such as "0 - FillSortCondition": the row's position followed by the
			// resolved kind.
			return String.Format("{0} - {1}", this.Index, this.SortConditionTypeResolved);
		}

		/// <summary>
		/// Writes backing fields directly, so none of the notifications or list checks run while
		/// the object is being built.
		/// </summary>
		private void CalculateInitialValuesFromSortCondition(object sortCondition, int indexFixUp)
		{
			if (sortCondition == null)
			{
				this.RelativeColumnIndex = 0;
				return;
			}

			SortCondition actualSortCondition = null;
			int calculatedRelativeColumnIndex = 0;

			Type sortConditionType = sortCondition.GetType();

			// Only these two pair shapes are recognised, by exact type comparison. Any other
			// object leaves actualSortCondition null, so only indexFixUp is applied to the index.
			if (sortConditionForWorksheetorFilterRegionType == sortConditionType)
			{
				var kvp = (KeyValuePair<RelativeIndex, SortCondition>)sortCondition;
				actualSortCondition = kvp.Value;
				calculatedRelativeColumnIndex = kvp.Key.Index;
			}
			else if (sortConditionForTableType == sortConditionType)
			{
				var kvp = (KeyValuePair<WorksheetTableColumn, SortCondition>)sortCondition;
				actualSortCondition = kvp.Value;
				calculatedRelativeColumnIndex = kvp.Key.Index;
			}

			bool ascendingCustomList = false;

			if (actualSortCondition != null)
			{
				// The lookup matches exact runtime types from the map below. A condition type that
				// is not in the map returns here.
				if (!TypeToSpreadsheetSortDialogConditionTypeDictionary.TryGetValue(actualSortCondition.GetType(), out this.sortConditionType))
					return;

				switch (this.sortConditionType)
				{
					case SpreadsheetSortDialogConditionType.FillSortCondition:
						{
							var filllSortCondition = actualSortCondition as FillSortCondition;
							if (filllSortCondition != null)
							{
								this.colorValue = filllSortCondition.Fill;
							}
						}
						break;
					case SpreadsheetSortDialogConditionType.FontColorSortCondition:
						{
							var fontColorSortCondition = actualSortCondition as FontColorSortCondition;
							if (fontColorSortCondition != null)
							{
								this.colorValue = fontColorSortCondition.FontColorInfo;
							}
						}
						break;
					case SpreadsheetSortDialogConditionType.IconSortCondition:
						{
							var iconSortCondition = actualSortCondition as IconSortCondition;
							if (iconSortCondition != null)
							{
								// The icon set and icon index are kept together as one tuple.
								// TryCreateSortCondition casts ColorValue back to this exact tuple
								// type.
								var iconSetAndIndex = Tuple.Create(iconSortCondition.IconSet, (int?)iconSortCondition.IconIndex);
								this.colorValue = iconSetAndIndex;
							}
						}
						break;
					case SpreadsheetSortDialogConditionType.CustomListSortCondition:
						{
							var customListSortCondition = actualSortCondition as CustomListSortCondition;
							if (customListSortCondition != null)
							{
								// Builds two display strings. The ascending one appends each item
								// in list order, and the descending one inserts each item at the
								// front. For example, Low, Mid, High gives "Low, Mid, High" and
								// "High, Mid, Low".
								StringBuilder sbAsc = new StringBuilder();
								StringBuilder sbDesc = new StringBuilder();
								List<string> customList = new List<string>();
								foreach (var item in customListSortCondition.List)
								{
									if (sbAsc.Length > 0)
										sbAsc.Append(", ");
									sbAsc.Append(item);
									if (sbDesc.Length > 0)
										sbDesc.Insert(0, ", ");
									sbDesc.Insert(0, item);
									customList.Add(item);
								}
								this.customListAscendingString = sbAsc.ToString();
								this.customListDescendingString = sbDesc.ToString();
								this.customList = customList.ToArray();
								// The custom list is stored as the ordered kind. The CustomList
								// direction chosen below is what makes SortConditionTypeResolved
								// report it as a custom list again.
								this.sortConditionType = SpreadsheetSortDialogConditionType.OrderedSortCondition;
								ascendingCustomList = true;
							}
						}
						break;
				}

				// Any direction other than Descending is treated as ascending. The flag picks the
				// CustomList variant for either direction.
				switch (actualSortCondition.SortDirection)
				{
					case Infragistics.Documents.Excel.Sorting.SortDirection.Ascending:
					default:
						this.sortDirection = ascendingCustomList ? SortDirectionWithCustomListOptions.AscendingCustomList : SortDirectionWithCustomListOptions.Ascending;
						break;
					case Infragistics.Documents.Excel.Sorting.SortDirection.Descending:
						this.sortDirection = ascendingCustomList ? SortDirectionWithCustomListOptions.DescendingCustomList : SortDirectionWithCustomListOptions.Descending;
						break;
				}
			}

			// Going through the RelativeColumnIndex setter also computes the absolute index and
			// raises the column notifications. With a null sortCondition the index is simply set
			// to 0.
			calculatedRelativeColumnIndex = calculatedRelativeColumnIndex + indexFixUp;
			this.RelativeColumnIndex = calculatedRelativeColumnIndex;
		}

		/// <summary>
		/// Returns the strings built from a custom-list condition at construction. For other
		/// wrappers they are whatever Clone copied, or the field default.
		/// </summary>
		internal string GetCustomListDisplayText(bool asc)
		{
			if (asc)
				return this.customListAscendingString;
			else
				return this.customListDescendingString;
		}

		private int GetIndexOffset()
		{
			return this.sortDialogViewModel.GetIndexOffset();
		}

		/// <summary>
		/// Absolute index = relative index + the view model's offset; for example, offset 3 and
		/// value 2 give absolute 5. Both indexes are compared because the offset can change while
		/// the relative index stays the same. forceNotification raises all three notifications even
		/// when nothing changed. "Column" is raised first, so the lists are rebuilt before the
		/// index-specific events.
		/// </summary>
		internal void SetRelativeColumnIndex(int value, bool forceNotification = false)
		{
			var relativeIndex = value;
			var absoluteIndex = relativeIndex + this.GetIndexOffset();
			bool absoluteColumnIndexChanged = this.absoluteColumnIndex != absoluteIndex;

			bool relativeColumnIndexChanged = this.relativeColumnIndex != relativeIndex;
			if (!forceNotification && !relativeColumnIndexChanged && !absoluteColumnIndexChanged)
				return;

			this.absoluteColumnIndex = absoluteIndex;
			this.relativeColumnIndex = relativeIndex;

			this.OnPropertyChanged("Column");
			if(forceNotification || absoluteColumnIndexChanged)
				this.OnPropertyChanged("AbsoluteColumnIndex");
			if(forceNotification || relativeColumnIndexChanged)
				this.OnPropertyChanged("RelativeColumnIndex");
		}

		/// <summary>
		/// The view model fills this row's color list first, and then the list property is
		/// announced as changed.
		/// </summary>
		internal void VerifyColorSortingCriteriaListItems()
		{
			this.sortDialogViewModel.VerifyColorSortingCriteriaListItems(this);
			this.OnPropertyChanged("ColorSortingCriteriaListItems");
		}

		/// <summary>
		/// The first row (Index 0) gets the view model's sort-by text and every later row gets the
		/// then-by text.
		/// </summary>
		internal void VerifySortbyLabelText()
		{
			if (this.Index == 0)
				this.SortByLabelText = this.sortDialogViewModel.SortByText;
			else
				this.SortByLabelText = this.sortDialogViewModel.ThenByText;
		}

		/// <summary>
		/// The constructor call with a null condition sets relative index 0 on the fresh object.
		/// The copied backing fields then overwrite that state without raising notifications. The
		/// customList array is shared by reference. The color list is not copied; it is built
		/// lazily on first access, while the direction list is verified here.
		/// </summary>
		public SortConditionWrapper Clone()
		{
			SortConditionWrapper newSortConditionWrapper = new SortConditionWrapper(this.sortDialogViewModel, null, 0);
			newSortConditionWrapper.sortDirection = this.sortDirection;
			newSortConditionWrapper.sortConditionType = this.sortConditionType;
			newSortConditionWrapper.relativeColumnIndex = this.relativeColumnIndex;
			newSortConditionWrapper.absoluteColumnIndex = this.absoluteColumnIndex;
			newSortConditionWrapper.colorValue = this.colorValue;
			newSortConditionWrapper.customListAscendingString = this.customListAscendingString;
			newSortConditionWrapper.customListDescendingString = this.customListDescendingString;
			newSortConditionWrapper.customList = this.customList;
			newSortConditionWrapper.sortByLabelText = this.sortByLabelText;

			this.sortDialogViewModel.VerifySortDirectionList(newSortConditionWrapper);

			return newSortConditionWrapper;
		}

		/// <summary>
		/// Linear search over the color list. A null ColorValue matches the first item whose
		/// DataValue is null; otherwise Equals is used. Returns -1 when nothing matches. Reading
		/// ColorSortingCriteriaListItems may build the list first.
		/// </summary>
		public int GetColorValueIndex()
		{
			int retVal = -1;
			object localColorValue = this.ColorValue;
			bool localColorValueIsNull = localColorValue == null;
			for (int i = 0; i < this.ColorSortingCriteriaListItems.Count; i++)
			{
				object processedColorValue = this.ColorSortingCriteriaListItems[i].DataValue;
				bool processedColorValueIsNull = processedColorValue == null;
				if (localColorValueIsNull)
				{
					if (processedColorValueIsNull)
						return i;
				}
				else
				{
					if (processedColorValue.Equals(localColorValue))
						return i;
				}
			}
			return retVal;
		}

		/// <summary>
		/// Uses the resolved kind and resolved direction, so a custom-list row stored as ordered
		/// produces a CustomListSortCondition from the array captured at construction. For fill,
		/// font color and icon, ColorValue must be null or hold that kind's exact type, because a
		/// direct cast is used. A null value returns false with error info that carries a localized
		/// "cannot be null" message. Kinds not listed return false with no error info.
		/// </summary>
		internal bool TryCreateSortCondition(out SortCondition sortCondition, out SortDialogViewModel.ApplySortErrorInfo applySortErrorInfo)
		{
			var resolvedSortDirection = this.SortDirectionResolved;

			switch (this.SortConditionTypeResolved)
			{
				case SpreadsheetSortDialogConditionType.CustomListSortCondition:
					sortCondition = new CustomListSortCondition(resolvedSortDirection, customList);
					applySortErrorInfo = null;
					return true;
				case SpreadsheetSortDialogConditionType.FillSortCondition:
					{
						CellFill cellFill = (CellFill)this.ColorValue;
						if (cellFill == null)
						{							
							string criteriaFieldDisplayText = this.Spreadsheet.GetResourceString("SpreadsheetSortDialogConditionTypes_FillSortCondition_DisplayText");
							applySortErrorInfo = new SortDialogViewModel.ApplySortErrorInfo(this, "Cell Color", this.Spreadsheet.GetResourceString("SortDialog_SortConditionError_FieldCannotBeNull", criteriaFieldDisplayText));
							sortCondition = null;
							return false;
						}
						sortCondition = new FillSortCondition(cellFill, resolvedSortDirection);
						applySortErrorInfo = null;
						return true;
					}
				case SpreadsheetSortDialogConditionType.FontColorSortCondition:
					{
						WorkbookColorInfo cellFontColor = (WorkbookColorInfo)this.ColorValue;
						if (null == cellFontColor)
						{							
							string criteriaFieldDisplayText = this.Spreadsheet.GetResourceString("SpreadsheetSortDialogConditionTypes_FontColorSortCondition_DisplayText");
							applySortErrorInfo = new SortDialogViewModel.ApplySortErrorInfo(this, "Font Color", this.Spreadsheet.GetResourceString("SortDialog_SortConditionError_FieldCannotBeNull", criteriaFieldDisplayText));
							sortCondition = null;
							return false;
						}
						sortCondition = new FontColorSortCondition(cellFontColor, resolvedSortDirection);
						applySortErrorInfo = null;
						return true;
					}
				case SpreadsheetSortDialogConditionType.IconSortCondition:
					{
						var colorValueAsIconSetAndIndex = ((Tuple<FormatConditionIconSet, int?>)this.ColorValue);
						if (colorValueAsIconSetAndIndex == null)
						{							
							string criteriaFieldDisplayText = this.Spreadsheet.GetResourceString("SpreadsheetSortDialogConditionTypes_IconSortCondition_DisplayText");
							applySortErrorInfo = new SortDialogViewModel.ApplySortErrorInfo(this, "Conditional Formatting Icon", this.Spreadsheet.GetResourceString("SortDialog_SortConditionError_FieldCannotBeNull", criteriaFieldDisplayText));
							sortCondition = null;
							return false;
						}
						sortCondition = new IconSortCondition(colorValueAsIconSetAndIndex.Item1, colorValueAsIconSetAndIndex.Item2, resolvedSortDirection);
						applySortErrorInfo = null;
						return true;
					}
				case SpreadsheetSortDialogConditionType.OrderedSortCondition:
					sortCondition = new OrderedSortCondition(resolvedSortDirection);
					applySortErrorInfo = null;
					return true;
				default:
					{
						sortCondition = null;
						applySortErrorInfo = null;
						return false;
					}
			}
		}
		#endregion //Methods

		#region Properties
		#region Public Properties

		#region SortByLabelText

		private string sortByLabelText;
		public string SortByLabelText
		{
			get { return this.sortByLabelText; }
			set
			{
				// Uses a culture-aware comparison that accepts nulls. An equal value raises no
				// notification.
				if (String.Compare(this.sortByLabelText, value, System.StringComparison.CurrentCulture) == 0)
					return;

				this.sortByLabelText = value;

				this.OnPropertyChanged("SortByLabelText");
			}
		}
		#endregion //SortByLabelText

		#region SortDirectionResolved
		/// <summary>
		/// Collapses the four dialog directions into the two sort directions; both custom-list
		/// variants map to their plain counterparts.
		/// </summary>
		internal Infragistics.Documents.Excel.Sorting.SortDirection SortDirectionResolved
		{
			get
			{
				switch (this.sortDirection)
				{
					case SortDirectionWithCustomListOptions.Ascending:
					case SortDirectionWithCustomListOptions.AscendingCustomList:
						return Infragistics.Documents.Excel.Sorting.SortDirection.Ascending;
					case SortDirectionWithCustomListOptions.Descending:
					case SortDirectionWithCustomListOptions.DescendingCustomList:
						return Infragistics.Documents.Excel.Sorting.SortDirection.Descending;
					default:
						return Infragistics.Documents.Excel.Sorting.SortDirection.Ascending;
				}
			}
		}
		#endregion //SortDirectionResolved
		#region Spreadsheet
		/// <summary>
		/// Used to look up the localized strings for the error messages in TryCreateSortCondition.
		/// </summary>
		internal Infragistics.Controls.Grids.Core.Spreadsheet Spreadsheet
		{
			get
			{
				return this.sortDialogViewModel.Spreadsheet;
			}
		}
		#endregion //Spreadsheet

		#region TypeToSpreadsheetSortDialogConditionTypeDictionary

		/// <summary>
		/// Built lazily once per thread. Its capacity is the number of enum values, and it maps
		/// each concrete condition class to its dialog kind.
		/// </summary>
		[ThreadStatic]
		private static Dictionary<Type, SpreadsheetSortDialogConditionType> typeToSpreadsheetSortDialogConditionTypeDictionary;
		private static Dictionary<Type, SpreadsheetSortDialogConditionType> TypeToSpreadsheetSortDialogConditionTypeDictionary
		{
			get
			{
				if (typeToSpreadsheetSortDialogConditionTypeDictionary == null)
				{
					typeToSpreadsheetSortDialogConditionTypeDictionary = new Dictionary<Type, SpreadsheetSortDialogConditionType>(Enum.GetValues(typeof(SpreadsheetSortDialogConditionType)).Length);
					typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(OrderedSortCondition), SpreadsheetSortDialogConditionType.OrderedSortCondition);
					typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(FillSortCondition), SpreadsheetSortDialogConditionType.FillSortCondition);
					typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(FontColorSortCondition), SpreadsheetSortDialogConditionType.FontColorSortCondition);
					typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(IconSortCondition), SpreadsheetSortDialogConditionType.IconSortCondition);
					typeToSpreadsheetSortDialogConditionTypeDictionary.Add(typeof(Infragistics.Documents.Excel.Sorting.CustomListSortCondition), SpreadsheetSortDialogConditionType.CustomListSortCondition);
				}

				return typeToSpreadsheetSortDialogConditionTypeDictionary;
			}
		}
		#endregion //TypeToSpreadsheetSortDialogConditionTypeDictionary

		#region AbsoluteColumnIndex

		private int absoluteColumnIndex;
		/// <summary>
		/// Inverse of SetRelativeColumnIndex: relative = absolute minus offset. For example, offset
		/// 3 and value 5 give relative 2. It raises notifications in the same order but has no
		/// force option.
		/// </summary>
		public int AbsoluteColumnIndex
		{
			get { return this.absoluteColumnIndex; }
			set
			{
				var absoluteIndex = value;
				var relativeIndex = absoluteIndex - this.GetIndexOffset();

				bool absoluteColumnIndexChanged = this.absoluteColumnIndex != absoluteIndex;
				bool relativeColumnIndexChanged = this.relativeColumnIndex != relativeIndex;
				if (!relativeColumnIndexChanged && !absoluteColumnIndexChanged)
					return;

				this.absoluteColumnIndex = absoluteIndex;
				this.relativeColumnIndex = relativeIndex;

				this.OnPropertyChanged("Column");

				if (absoluteColumnIndexChanged)
					this.OnPropertyChanged("AbsoluteColumnIndex");
				if(relativeColumnIndexChanged)
					this.OnPropertyChanged("RelativeColumnIndex");
			}
		}
		#endregion //AbsoluteColumnIndex

		#region ColorSortingCriteriaListItems
		/// <summary>
		/// Created on first read. The field is assigned before the list is verified, so if the view
		/// model reads this property while filling it, it gets the same collection instead of
		/// creating another.
		/// </summary>
		private ObservableCollectionExtended<ComboBoxListItem> colorSortingCriteriaListItems;
		[System.Runtime.CompilerServices.WpfSuppressWidgetMember]
		public IList<ComboBoxListItem> ColorSortingCriteriaListItems
		{
			get
			{
				if (this.colorSortingCriteriaListItems == null)
				{
					this.colorSortingCriteriaListItems = new ObservableCollectionExtended<ComboBoxListItem>();
					this.VerifyColorSortingCriteriaListItems();
				}

				return this.colorSortingCriteriaListItems;
			}
		}
		#endregion //ColorSortingCriteriaListItems

		#region ColorValue

		private object colorValue;
		public object ColorValue
		{
			get { return this.colorValue; }
			// Raises a notification on every assignment, even when the value is unchanged.
			set
			{
				this.colorValue = value;

				this.OnPropertyChanged("ColorValue");
			}
		}
		#endregion //ColorValue

		#region Index
		internal int Index
		{
			get
			{
				// Computed on each call from the row's position in the view model's collection, so
				// it follows reordering.
				return this.sortDialogViewModel.SortConditionWrappers.IndexOf(this);
			}
		}
		#endregion //Index

		#region IsActive

		public bool IsActive
		{
			get
			{
				// Decided entirely by the view model.
				return this.sortDialogViewModel.IsActive(this);
			}
		}
		#endregion //IsActive

		#region RelativeColumnIndex

		private int relativeColumnIndex;
		public int RelativeColumnIndex
		{
			get { return this.relativeColumnIndex; }
			set
			{
				this.SetRelativeColumnIndex(value, false);
			}
		}
		#endregion //RelativeColumnIndex

		#region SortDirection

		private SortDirectionWithCustomListOptions sortDirection;
		public SortDirectionWithCustomListOptions SortDirection
		{
			get { return this.sortDirection; }
			set
			{
				if (value == this.sortDirection)
					return;

				this.sortDirection = value;

				this.OnPropertyChanged("SortDirection");
			}
		}
		#endregion //SortDirection

		#region SortConditionType

		private SpreadsheetSortDialogConditionType sortConditionType = SpreadsheetSortDialogConditionType.OrderedSortCondition;
		public SpreadsheetSortDialogConditionType SortConditionType
		{
			get { return this.sortConditionType; }
			// A custom-list kind is stored as ordered; a custom list is expressed through the
			// CustomList direction instead. Every assignment notifies, so the lists are
			// re-verified even when the value is unchanged.
			set
			{
				if (value == SpreadsheetSortDialogConditionType.CustomListSortCondition)
					value = SpreadsheetSortDialogConditionType.OrderedSortCondition;

				this.sortConditionType = value;

				this.OnPropertyChanged("SortConditionType");
			}
		}
		#endregion //SortConditionType
		#region SortConditionTypeResolved

		public SpreadsheetSortDialogConditionType SortConditionTypeResolved
		{
			get
			{
				// An ordered kind combined with either CustomList direction resolves to the
				// custom-list kind; otherwise the stored kind is returned.
				if (this.sortConditionType == SpreadsheetSortDialogConditionType.OrderedSortCondition)
				{
					switch (this.SortDirection)
					{
						case SortDirectionWithCustomListOptions.AscendingCustomList:
						case SortDirectionWithCustomListOptions.DescendingCustomList:
							return SpreadsheetSortDialogConditionType.CustomListSortCondition;
					}
				}

				return this.sortConditionType;
			}
		}
		#endregion //SortConditionTypeResolved

		#region SortDirectionsListItems
		private ObservableCollectionExtended<ComboBoxListItem> sortDirectionsCollection;
		public IList<ComboBoxListItem> SortDirectionsListItems
		{
			get
			{
				// Created lazily and assigned before VerifySortDirectionList is called, in the
				// same way as the color list.
				if (this.sortDirectionsCollection == null)
				{
					this.sortDirectionsCollection = new ObservableCollectionExtended<ComboBoxListItem>();
					this.sortDialogViewModel.VerifySortDirectionList(this);
				}
				
				return this.sortDirectionsCollection;
			}
		}
#endregion //SortDirectionsListItems
		#endregion //Public Properties

		#region Private Properties
		private SortDialogViewModel sortDialogViewModel;
		private string customListAscendingString;
		private string customListDescendingString;
		/// <summary>
		/// Set only from a custom-list condition at construction or copied by Clone.
		/// TryCreateSortCondition passes it to the new custom-list condition.
		/// </summary>
		private string[] customList;

		/// <summary>
		/// Exact type tokens of the two key/value pair shapes that
		/// CalculateInitialValuesFromSortCondition accepts.
		/// </summary>
		[ThreadStatic]
		private static Type sortConditionForWorksheetorFilterRegionType = typeof(KeyValuePair<Infragistics.Documents.Excel.RelativeIndex, SortCondition>);
		[ThreadStatic]
		private static Type sortConditionForTableType = typeof(KeyValuePair<Infragistics.Documents.Excel.WorksheetTableColumn, SortCondition>);
		#endregion //Private Properties		
		#endregion //Properties
	}
}
