using System;
using System.Windows;
using Infragistics;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Menus;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// A specialized provider that supplies context menus for the cells of the WPF spreadsheet.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// The <b>SpreadsheetContextMenuProvider</b> inherits the ResourceProviderWithOverrides class and returns resources based on a SpreadsheetContextMenuArea identifier. 
    /// The default resource associated with all areas is a XamContextMenu object (created based on a default resource). 
    /// However, the provider also allows setting up specific resources that will be returned in place of the default, depending on the menu area.
    /// </para>
    /// </remarks>
    public class SpreadsheetContextMenuProvider : ResourceProviderWithOverrides<SpreadsheetContextMenuArea>
    {
        private ResourceDictionary _resources;
        private const string ResourceSetUri = "Themes/ResourceSets/SpreadsheetContextMenuResourceSet.xaml";


        /// <summary>
        /// Initializes a new instance of <em>SpreadsheetContextMenuProvider</em> class with a default set of resources.
        /// </summary>        
        public SpreadsheetContextMenuProvider()
            : base()
        {
        }


        /// <summary>
        /// Returns a resource associated with the specified identifier.
        /// </summary>
        /// <param name="id">Returns a resource for this identifier.</param>
        /// <returns>A context menu resource with specific settings for a cell regions (area).</returns>
        protected override object GetResource(SpreadsheetContextMenuArea id)
        {
            // Resources load lazily on first request so the theme dictionary is only parsed when a
            // menu is actually needed.
            VerifyResources();
            return base.GetResource(id);
        }


        /// <summary>
        /// Returns a value indicating whether the specified resource is valid for the specified identifier.
        /// </summary>
        /// <param name="id">The identifier for which to check the resource.</param>
        /// <param name="resource">The resource that needs validation.</param>
        /// <returns>True if the resource is valid (and can be returned by GetResource, false otherwise.</returns>
        /// <remarks>
        /// <p class="body">
        /// Resources of type <b>XamContextMenu</b> are considered valid for all identifiers.
        /// </p>
        /// </remarks>
        protected override bool IsResourceValid(SpreadsheetContextMenuArea id, object resource)
        {
            // A null resource counts as valid, so clearing an override is accepted rather than
            // rejected.
            return resource == null || resource is XamContextMenu;
        }


        /// <summary>
        /// The resourceSetName argument is not used; the URI always comes from ResourceSetUri.
        /// </summary>
        private static ResourceDictionary LoadResourceSet( string resourceSetName )
		{
            Uri uri = CoreUtilities.BuildEmbeddedResourceUri(typeof(SpreadsheetContextMenuProvider).Assembly, ResourceSetUri);
            return new ResourceDictionary { Source = uri };
		}

		/// <summary>
		/// Loads the default set once; later calls keep the same dictionary and do not reassign
		/// DefaultResources.
		/// </summary>
		private void VerifyResources()
		{
			if ( _resources == null )
			{
				_resources = LoadResourceSet( "ContextMenu" );
				this.DefaultResources = _resources;
			}
		}
    }
}
