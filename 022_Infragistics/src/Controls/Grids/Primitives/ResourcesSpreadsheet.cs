/*
 * Resolves the brushes and templates the spreadsheet draws with, and loads localized text for
 * resource string overrides. SpreadsheetResourceProvider loads an embedded XAML resource set into
 * DefaultResources when it is built. Each request asks the base provider first. When that gives
 * null, a built-in default is computed from the core DefaultColors and cached per id. Subclasses
 * change those defaults by overriding GetDefaultResource. Raising "Item[]" drops the cache, and
 * the explicit ISpreadsheetResourceProvider members let core code query by the core id enum.
 */
using System.Collections.Generic;
using Infragistics.Controls.Grids.Primitives;
using System.Windows;
using Infragistics.Controls.Primitives;
using Core = Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// The strongly typed class used for the <see cref="XamSpreadsheet"/> <see cref="ResourceString"/> overrides.
    /// </summary>
    public class SpreadsheetResourceString : ResourceStringBase
    {
        #region Methods

        #region Internal Methods

        /// <summary>
        /// Looks up ResourceName through the core utilities, passing null as the first argument.
        /// </summary>
        internal override string LoadResourceString()
        {
            return Core.SpreadsheetUtilities.GetResourceString(null, this.ResourceName);
        }

        #endregion //Internal Methods

        #endregion //Methods
    }

    /// <summary>
    /// Provides resources for the XamSpreadsheet control.
    /// </summary>
    public class SpreadsheetResourceProvider : ResourceProviderWithOverrides<SpreadsheetResourceId>, ISpreadsheetResourceProvider
    {
        #region Member Variables

        /// <summary>
        /// Per-id cache of computed defaults, created lazily in GetResource; a null result is
        /// stored too, so an id with no default is not recomputed on each request.
        /// </summary>
        private Dictionary<SpreadsheetResourceId, object> _defaults;
        /// <summary>
        /// The loaded resource set; once assigned it is also DefaultResources and VerifyResources
        /// does not load it again.
        /// </summary>
        private ResourceDictionary _resources;
        /// <summary>
        /// Path of the XAML resource set embedded in this assembly, resolved by LoadResourceSet.
        /// </summary>
        private const string ResourceSetUri = "Themes/ResourceSets/SpreadsheetResourceSet.xaml";

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetResourceProvider"/> class.
        /// </summary>
        public SpreadsheetResourceProvider() 
        {
            // Loads the resource set up front so DefaultResources is set before any lookup.
            this.VerifyResources();
        }

        #endregion //Constructor

        #region Base class overrides

        #region IsResourceValid

        /// <summary>
        /// Validates the resource being stored against a specified resource id.
        /// </summary>
        /// <param name="id">The id of the resource being validated.</param>
        /// <param name="resource">The resource being validated.</param>
        /// <returns>Whether the resource is valid.</returns>
        protected override bool IsResourceValid(SpreadsheetResourceId id, object resource)
        {
            // the tooltip template should be a datatemplate
            if ( id == SpreadsheetResourceId.TabDropIndicatorTemplate ||
                 id == SpreadsheetResourceId.ToolTipTemplate)
            {
                // Template ids accept only a DataTemplate, so null is rejected for them, unlike
                // the brush ids below.
                return resource is DataTemplate;
            }

            // Every other id may be cleared with null or set to any Brush; any other type fails
            // validation.
            return resource == null || resource is System.Windows.Media.Brush;
        }

        #endregion //IsResourceValid

        #region GetResource

        /// <summary>
        /// Returns the resource for the specified resource id.
        /// </summary>
        /// <param name="id">The resource id used to dereference the resource.</param>
        /// <returns>The resource for the specified resource id.</returns>
        protected override object GetResource(SpreadsheetResourceId id)
        {
            // Ensures the resource set is loaded before the base lookup; once the constructor has
            // run, this only checks the field.
            this.VerifyResources();

            // A non-null base result always wins; built-in defaults are consulted only when it is
            // null.
            object resource = base.GetResource(id);

            if (null == resource)
            {
                if (null == this._defaults)
                    this._defaults = new Dictionary<SpreadsheetResourceId, object>();

                // Example: the first request for AutomaticGridline with no base value computes a
                // brush and stores it; the next request returns that same brush instance from the
                // cache.
                if (!this._defaults.TryGetValue(id, out resource))
                    this._defaults[id] = resource = this.GetDefaultResource(id);
            }

            return resource;
        }

        #endregion //GetResource

        #region OnPropertyChanged

        /// <summary>
        /// Invoked when a property value changes.
        /// </summary>
        /// <param name="propertyName">The name of the property that has been modified.</param>
        protected override void OnPropertyChanged(string propertyName)
        {
            // clear the cache of default values when new resources are loaded
            if ("Item[]" == propertyName)
                this._defaults = null;

            // The cache is cleared before notifying, so handlers that re-read resources get
            // freshly computed defaults.
            base.OnPropertyChanged(propertyName);
        }

        #endregion //OnPropertyChanged

        #endregion //Base class overrides

        #region Methods

        #region Private Methods

        #region GetDefaultResource

        /// <summary>
        /// Built-in fallback for ids the base lookup leaves null; a subclass overrides it and calls
        /// this for ids it does not handle. GetResource caches the result, so it runs once per id
        /// until the cache is cleared.
        /// </summary>
        internal virtual object GetDefaultResource(SpreadsheetResourceId id)
        {
            switch (id)
            {
                // These ids map to a solid brush of the core default color; the cast to the core
                // enum goes by numeric value, so each id here must have the same value in both
                // enums.
                case SpreadsheetResourceId.CellSelectionFill:
                case SpreadsheetResourceId.CellSelectionInnerBorder:
                case SpreadsheetResourceId.CellSelectionOuterBorder:
                case SpreadsheetResourceId.CellSelectionDragBorder:
                case SpreadsheetResourceId.CellSelectionDragBorderInHeader:
                case SpreadsheetResourceId.CellSelectionHandleFill:
                case SpreadsheetResourceId.CellSelectionHandleBorder:
                case SpreadsheetResourceId.SelectAllBackground:
                case SpreadsheetResourceId.SelectAllTriangleFill:
                case SpreadsheetResourceId.SelectAllTriangleHotTrackFill:
                case SpreadsheetResourceId.SelectAllTriangleSelectedFill:
                case SpreadsheetResourceId.RowHeaderBackground:
                case SpreadsheetResourceId.RowHeaderSelectedBackground:
                case SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground:
                case SpreadsheetResourceId.RowHeaderHotTrackBackground:
                case SpreadsheetResourceId.RowHeaderForeground:
                case SpreadsheetResourceId.RowHeaderSelectedForeground:
                case SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground:
                case SpreadsheetResourceId.RowHeaderHotTrackForeground:
                case SpreadsheetResourceId.RowHeaderSelectedBorder:
                case SpreadsheetResourceId.RowHeaderHotTrackBorder:
                case SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground:
                case SpreadsheetResourceId.ColumnHeaderBackground:
                case SpreadsheetResourceId.ColumnHeaderSelectedBackground:
                case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground:
                case SpreadsheetResourceId.ColumnHeaderHotTrackBackground:
                case SpreadsheetResourceId.ColumnHeaderForeground:
                case SpreadsheetResourceId.ColumnHeaderSelectedForeground:
                case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground:
                case SpreadsheetResourceId.ColumnHeaderHotTrackForeground:
                case SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground:
                case SpreadsheetResourceId.ColumnHeaderSelectedBorder:
                case SpreadsheetResourceId.ColumnHeaderHotTrackBorder:
                case SpreadsheetResourceId.MultiSelectActiveCellBorder:
                case SpreadsheetResourceId.AutomaticGridline:
                case SpreadsheetResourceId.ResizeColumnLine:
                case SpreadsheetResourceId.ResizeRowLine:
                case SpreadsheetResourceId.TabItemActiveForeground:
                case SpreadsheetResourceId.TabItemActiveBackground:
                case SpreadsheetResourceId.TabItemSelectedForeground:
                case SpreadsheetResourceId.TabItemSelectedBackground:
                case SpreadsheetResourceId.TabItemHotTrackForeground:
                case SpreadsheetResourceId.TabItemHotTrackBackground:
                case SpreadsheetResourceId.TabItemBackground:
                case SpreadsheetResourceId.TabItemForeground:
                case SpreadsheetResourceId.SelectedTabHighlight:
                case SpreadsheetResourceId.TabAreaBackground:
                case SpreadsheetResourceId.TabAreaBorder:
                case SpreadsheetResourceId.AddSheetButtonForeground:
                case SpreadsheetResourceId.AddSheetButtonDisabledForeground:
                case SpreadsheetResourceId.AddSheetButtonHotTrackForeground:
                case SpreadsheetResourceId.TabScrollButtonForeground:
                case SpreadsheetResourceId.TabScrollButtonDisabledForeground:
                case SpreadsheetResourceId.TabScrollButtonHotTrackForeground:
                case SpreadsheetResourceId.TabAreaSplitterForeground:
                case SpreadsheetResourceId.SheetPaneSplitterBackground:
                case SpreadsheetResourceId.SheetPaneSplitterPreview:
                case SpreadsheetResourceId.InputMessageBorder:
                case SpreadsheetResourceId.InputMessageBackground:
                case SpreadsheetResourceId.InputMessageForeground:
                case SpreadsheetResourceId.InvalidDataBorder:
                case SpreadsheetResourceId.DropDownButtonBorder:
                case SpreadsheetResourceId.DropDownButtonBackground:
                case SpreadsheetResourceId.DropDownButtonForeground:
                case SpreadsheetResourceId.DropDownButtonOpenBorder:
                case SpreadsheetResourceId.DropDownButtonOpenBackground:
                case SpreadsheetResourceId.DropDownButtonOpenForeground:
                case SpreadsheetResourceId.UnselectCellsBorder:
                case SpreadsheetResourceId.UnselectCellsFill:
                    return Core.SpreadsheetUtilities.CreateBrush(Core.DefaultColors.GetDefaultColor((Core.SpreadsheetResourceId)id));                    

                // Column header borders blend two core colors at a 90 degree gradient angle, which
                // in WPF runs the gradient top to bottom.
                case SpreadsheetResourceId.ColumnHeaderBorder:
                case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder:
                    return new System.Windows.Media.LinearGradientBrush(
                        Core.DefaultColors.GetDefaultColor((Core.SpreadsheetResourceId)id),
                        Core.DefaultColors.GetDefaultColor2((Core.SpreadsheetResourceId)id),
                        90);
                    
                // Row header borders use angle 0, so the gradient runs left to right.
                case SpreadsheetResourceId.RowHeaderBorder:
                case SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder:
                    return new System.Windows.Media.LinearGradientBrush(
                        Core.DefaultColors.GetDefaultColor((Core.SpreadsheetResourceId)id),
                        Core.DefaultColors.GetDefaultColor2((Core.SpreadsheetResourceId)id),
                        0);
            }

            // Ids not listed, including the two template ids, get null, which GetResource caches
            // and returns.
            return null;
        }

        #endregion //GetDefaultResource

        #region LoadResourceSet

        private static ResourceDictionary LoadResourceSet()
        {
            // Builds an embedded-resource URI into this assembly; assigning it as Source makes the
            // ResourceDictionary load that XAML.
            System.Uri uri = CoreUtilities.BuildEmbeddedResourceUri(typeof(SpreadsheetResourceProvider).Assembly, ResourceSetUri);
            return new ResourceDictionary()
            {
                Source = uri
            };
        }

        #endregion //LoadResourceSet

        #region VerifyResources
        
        private void VerifyResources()
        {
            // Only the first call loads; _resources is assigned nowhere else, so the set is loaded
            // once per provider.
            if (null == this._resources)
            {
                this._resources = LoadResourceSet();
                this.DefaultResources = this._resources;
            }
        }

        #endregion //VerifyResources

        #endregion //Private Methods

        #region ISpreadsheetResourceProvider Explicit Implementation

        object ISpreadsheetResourceProvider.this[Core.SpreadsheetResourceId resourceId]
        {
            // Casts the core id to this library's enum by numeric value and reads through this
            // provider's own indexer.
            get { return this[(SpreadsheetResourceId)resourceId]; }
        }

        int ISpreadsheetResourceProvider.ResourceVersion
        {
            // Passes the base ResourceVersion through unchanged to core callers.
            get { return this.ResourceVersion; }
        }

        #endregion //ISpreadsheetResourceProvider Explicit Implementation

        #endregion //Methods
    }
}
