/*
 * Loads a XAML resource dictionary embedded in the XamPivotGrid assembly and hands out two named
 * DataTemplates from it. The dictionary and each template are cached in static fields on first
 * access. Each getter loads the dictionary first if it is not yet cached, so the getters can be
 * called in any order.
 */
using System.IO;
using System.Windows;
using System.Windows.Markup;

namespace Infragistics.Controls.Grids
{
	internal static class PivotGridDataTemplates
	{
		#region Members

		private static ResourceDictionary _resources;
		
		#endregion //Members

        #region DragTemplate

		private static DataTemplate _dragTemplate;
		#region DragTemplate

		public static DataTemplate DragTemplate
		{
            get 
            { 
                if (_resources == null)
			    {
				    _resources = GetResources();
			    }

			    if (_dragTemplate == null)
			    {
				    // The as cast yields null for a missing key or non-template entry, and a null
				    // result is looked up again on each later read.
				    _dragTemplate = _resources["dragTemplate"] as DataTemplate;
			    }
			    return _dragTemplate;
                
            }
			
		}
		#endregion // DragTemplate
		#endregion // DragTemplate

		#region RemoveItemDragCursorTemplate

		private static DataTemplate _removeItemDragCursorTemplate;
		#region RemoveItemDragCursorTemplate

		public static DataTemplate RemoveItemDragCursorTemplate
		{
            get 
            {
                if (_resources == null)
			    {
				    _resources = GetResources();
			    }
			    if (_removeItemDragCursorTemplate == null)
			    {
				    _removeItemDragCursorTemplate = _resources["removeItemDragCursorTemplate"] as DataTemplate;
			    }
			    return _removeItemDragCursorTemplate;
            }
			
		}
		#endregion // RemoveItemDragCursorTemplate
		#endregion // RemoveItemDragCursorTemplate

		#region Methods
		#region Private Methods
		private static ResourceDictionary GetResources()
		{
			// The name must match the embedded resource exactly; if it does not, the stream is
			// null and this method returns null.
			Stream stream = typeof(XamPivotGrid).Assembly.GetManifestResourceStream("Infragistics.Controls.Grids.themes.Templates.xaml");
			if (stream != null)
			{
				// The parsed root becomes null here unless it is a ResourceDictionary.
				return XamlReader.Load(stream) as ResourceDictionary;
			}
			return null;
		}
		#endregion //Private Methods
		#endregion //Methods

	}
}
