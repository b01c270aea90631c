using System;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Windows.Automation;
using Infragistics.Controls.Editors.Primitives;

using Infragistics.Documents.Excel;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Grids.Dialogs
{
	/// <summary>
	/// Wraps the options chosen in the sort dialog so they can be edited and then either copied
	/// back with ApplyOptions or dropped by never calling it.
	/// </summary>
	[WpfWidgetAttribute("SpreadsheetSortOptionsDialogViewModel")]
	internal class SortOptionsDialogViewModel : IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Fields

		internal SpreadsheetSortOptionsDialogViewModel ExternalObject;

		private SortDialogViewModel sortDialogViewModel;

		bool caseSensitive;

		WorksheetSortType sortOrientation;

		#endregion

		/// <summary>
		/// Creates a new wrapper on every call and leaves the ExternalObject field as it was, so
		/// repeated reads of the interface property each get a fresh wrapper unless that field is
		/// assigned elsewhere.
		/// </summary>
		internal virtual SpreadsheetSortOptionsDialogViewModel CreateExternalObject()
		{
			SpreadsheetSortOptionsDialogViewModel _externalObject = new SpreadsheetSortOptionsDialogViewModel(this);
			// An empty property name asks the wrapper to refresh every property at once, so it
			// starts out in step with this model.
			_externalObject.OnImplementation_PropertyChanged(String.Empty);
			return _externalObject;
		}

		object IWidgetInternalObject.ExternalObject
		{
			get
			{
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		/// <summary>
		/// Initializes a new instance of the SortOptionsDialogViewModel class.
		/// </summary>
		public SortOptionsDialogViewModel(SortDialogViewModel sortDialogViewModel)
		{
            // The owning sort dialog model supplies the initial values, the resource strings and
            // the left-to-right flag, so this model cannot work without it.
            if (null == sortDialogViewModel)
            {
                throw new ArgumentNullException("sortDialogViewModel");
            }
			this.sortDialogViewModel = sortDialogViewModel;

            // These are copies of the owner's values; edits stay local until ApplyOptions writes
            // them back.
            this.CaseSensitive = this.sortDialogViewModel.CaseSensitive;
            this.SortOrientation = this.sortDialogViewModel.SortOrientation;
		}

		public event PropertyChangedEventHandler PropertyChanged;

		private string GetResourceString(string resourceName, params object[] args)
		{
			return this.sortDialogViewModel.GetResourceString(resourceName, args);
		}

		/// <summary>
		/// Writes the edited values back to the owning sort dialog model; nothing is sent back
		/// before this call.
		/// </summary>
		public void ApplyOptions()
		{
            this.sortDialogViewModel.CaseSensitive = this.CaseSensitive;
            this.sortDialogViewModel.SortOrientation = this.SortOrientation;
		}

		protected void OnPropertyChanged(string propertyName)
		{
			PropertyChangedEventHandler propCh = this.PropertyChanged;
			if (null != propCh)
				propCh(this, new PropertyChangedEventArgs(propertyName));
		}

		/// <summary>
		/// Gets whether the options dialog is allowed to provide options for sorting left to right.
		/// </summary>
		public bool AllowSortingLeftToRight
		{
			get
			{
				return this.sortDialogViewModel.AllowSortingLeftToRight;
			}
		}

		/// <summary>
		/// Gets the cancel button text.
		/// </summary>
		public string CancelButtonText
		{
			get
			{
				return this.GetResourceString("SortDialog_Cancel");
			}
		}

		/// <summary>
		/// Gets or sets whether the sort is case sensitive.
		/// </summary>
		public bool CaseSensitive
		{
			get
			{
				return this.caseSensitive;
			}
			set
			{
				if (value != this.caseSensitive)
				{
					this.caseSensitive = value;
					this.OnPropertyChanged("CaseSensitive");
				}
			}
		}

		/// <summary>
		/// Gets or sets whether we are sorting columns
		/// </summary>
		public bool IsSortingColumns
		{
			get
			{
				// Two views of the same orientation value, as radio buttons need: for example,
				// setting IsSortingRows to false switches the orientation to Columns.
				return this.SortOrientation == WorksheetSortType.Columns;
			}
			set
			{
				var orientation = value
					? WorksheetSortType.Columns
					: WorksheetSortType.Rows;

				// Setting a value that is already current returns at once and raises no
				// notifications.
				if (this.sortOrientation == orientation)
					return;

				// The SortOrientation setter raises its own notification before this one, but not
				// one for IsSortingRows, so a paired binding may need to re-read the value itself.
				this.SortOrientation = orientation;
				this.OnPropertyChanged("IsSortingColumns");
			}
		}

		/// <summary>
		/// Gets or sets whether we are sorting rows
		/// </summary>
		public bool IsSortingRows
		{
			get
			{
				return this.SortOrientation == WorksheetSortType.Rows;
			}
			set
			{
				var orientation = value
					? WorksheetSortType.Rows
					: WorksheetSortType.Columns;

				if (this.sortOrientation == orientation)
					return;

				// As in IsSortingColumns, no notification is raised here for IsSortingColumns.
				this.SortOrientation = orientation;
				this.OnPropertyChanged("IsSortingRows");
			}
		}

		/// <summary>
		/// Gets the OK button text.
		/// </summary>
		public string OkButtonText
		{
			get
			{
                // Uses the same resource key as SortOptionsDialogOkButtonText, so both return the
                // same text.
                return this.GetResourceString("SortOptionsDialog_OK");
			}
		}

		/// <summary>
		/// Gets the Case Sensitive check text.
		/// </summary>
		public string SortOptionsDialogCaseSensitiveText
		{
            get
            {
                return this.GetResourceString("SortOptionsDialog_CaseSensitive");
            }
		}

		/// <summary>
		/// Gets the Dialog's cancel button text.
		/// </summary>
		public string SortOptionsDialogCancelButtonText
		{
            get
            {
                return this.GetResourceString("SortOptionsDialog_Cancel");
            }
		}

		/// <summary>
		/// Gets the Sort Left to Right radio button text.
		/// </summary>
		public string SortOptionsDialogSortLeftToRightText
		{
			get
			{
                return this.GetResourceString("SortOptionsDialog_SortLeftToRight");
			}
		}

		/// <summary>
		/// Gets the Sort Top to Bottom radio button text.
		/// </summary>
		public string SortOptionsDialogSortTopToBottomText
		{
			get
			{
                return this.GetResourceString("SortOptionsDialog_SortTopToBottom");
			}
		}

		/// <summary>
		/// Gets the dialog's title.
		/// </summary>
		public string SortOptionsDialogTitle
		{
			get
			{
                return this.GetResourceString("SortOptionsDialog_Title");
			}
		}

		public string SortOptionsDialogOkButtonText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_OK");
			}
		}

		/// <summary>
		/// Gets the Orientation text.
		/// </summary>
		public string SortOptionsDialogOrientationText
		{
			get
			{
                return this.GetResourceString("SortOptionsDialog_Orientation");
			}
		}

		/// <summary>
		/// Gets or sets the sort orientation used by the sort dialog.
		/// </summary>
		public WorksheetSortType SortOrientation
		{
			get
			{
				return this.sortOrientation;
			}
			set
			{
				if (value != this.sortOrientation)
				{
					this.sortOrientation = value;
					this.OnPropertyChanged("SortOrientation");
				}
			}
		}
	}
}
