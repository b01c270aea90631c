using System.Windows;
using System.Windows.Controls;

using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// This template selector is used to choose the template for the content of the tab items.
	/// </summary>
public class TabItemContentTemplateSelector : DataTemplateSelector
	{
		#region Constructor

		/// <summary>
		/// The selector keeps the dialog and reads its template properties at selection time, so
		/// template values set later are still picked up.
		/// </summary>
		internal TabItemContentTemplateSelector( SpreadsheetFormatCellsDialogControl dialog )
		{
			_dialog = dialog;
		}
		#endregion  // Constructor

		#region Member variables

		private SpreadsheetFormatCellsDialogControl _dialog;

		#endregion  // Member variables

		#region Base class overrides

		#region SelectTemplate

		/// <summary>
		/// Returns the template that should be used based on the specified object type and data.
		/// </summary>
		/// <param name="item">Item to use to determine template</param>
		/// <param name="container">Container that will display the template</param>
		/// <returns>Value of one of the properties defining the templates.</returns>
		public override DataTemplate SelectTemplate( object item, DependencyObject container )
		{
			DataTemplate template = null;

			// The item must be a TabItemDataContext; any other item throws here.
			switch ( ( (TabItemDataContext)item ).Tab )
			{
				case FormatCellsDialogTab.Number:
					template = this._dialog.NumberTabTemplate;
					break;
				case FormatCellsDialogTab.Alignment:
					template = this._dialog.AlignmentTabTemplate;
					break;
				case FormatCellsDialogTab.Font:
					template = this._dialog.FontTabTemplate;
					break;
				case FormatCellsDialogTab.Border:
					template = this._dialog.BorderTabTemplate;
					break;
				case FormatCellsDialogTab.Fill:
					template = this._dialog.FillTabTemplate;
					break;
				case FormatCellsDialogTab.Protection:
					template = this._dialog.ProtectionTabTemplate;
					break;
				// None, or an unset template property, yields null, and the tab content is then
				// shown without a template.
				default:
					break;
			}	// end switch

			return template;
		}

		#endregion  // SelectTemplate

		#endregion // Base class overrides
	}
}
