/*
 * Builds and manages the WPF elements for the spreadsheet area. The base layout manager decides
 * sizes and positions, and this class turns each of its create, measure, arrange and remove
 * requests into work on a real element held in a field and parented by the single
 * SpreadsheetLayoutPanel passed in. Each element gets a Panel.ZIndex when it is created, so
 * stacking is fixed by constants rather than by insertion order, and most elements also receive
 * the current resource provider. Most Measure and Arrange overrides use their field without a null
 * check, so each element is expected to exist between its Create and Remove calls. Element drags
 * use a transparent rectangle that captures the mouse and forwards moves and the release to the
 * base class until capture is lost or cancelled. A pending zoom-to-selection found during Measure
 * is deferred to the panel's next LayoutUpdated.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Primitives;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Drawing;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Windows.Threading;

namespace Infragistics.Controls.Grids.Primitives
{
#region WpfSpreadsheetAreaLayoutManager
    /// <summary>
    /// Each element is kept in a field so that the matching Measure, Arrange, Preferred* and Remove
    /// overrides can reach it later; RemoveElement sets the field to null before the element leaves
    /// the panel, so the null checks elsewhere treat a removed element as absent.
    /// </summary>
    internal class WpfSpreadsheetAreaLayoutManager : SpreadsheetAreaLayoutManager
    {
        #region Member Variables

        /// <summary>
        /// Visual parent of every element created here; it also supplies the Dispatcher and the
        /// LayoutUpdated event, and it is the reference frame for all point and bounds transforms.
        /// </summary>
        private SpreadsheetLayoutPanel _panel;
        /// <summary>
        /// Current styling source; it stays null until the ResourceProvider setter runs, and in
        /// that state the fill bindings are cleared or never set.
        /// </summary>
        private SpreadsheetResourceProvider _resourceProvider;

        // tabitem area items
        private SpreadsheetTabItemArea _tabItemArea;
        /// <summary>
        /// Fill comes from the resource provider key bound in BindTabAreaBorder.
        /// </summary>
        private Rectangle _tabAreaBorder;
        /// <summary>
        /// Fill comes from the resource provider key bound in BindTabAreaBackground.
        /// </summary>
        private Rectangle _tabAreaBackground;

        // header area items
        private SpreadsheetSelectAllButton _headerIntersection;
        /// <summary>
        /// Created with hit testing disabled, so it never takes mouse input from the elements
        /// beneath it.
        /// </summary>
        private SpreadsheetPaneSplitterIntersection _splitterIntersection;

        // scroll pane items
        private SpreadsheetTabItemAreaSplitter _tabItemAreaSplitter;
        /// <summary>
        /// Popup-like control whose visibility and text are switched by ShowInputMessageControl and
        /// HideInputMessageControl.
        /// </summary>
        private SpreadsheetInputMessageControl _inputMessageControl;
        /// <summary>
        /// Created lazily by the AutomationPeerPaneCanvas property; once it exists, Measure and
        /// Arrange size it every pass.
        /// </summary>
        private Canvas _automationPeerPaneCanvas;

        // dragging
        private Rectangle _dragCaptureElement;

        // splitter items
        private SpreadsheetPaneSplitter _rowSplitter;
        /// <summary>
        /// The isRow argument of the splitter overrides selects between this pair: true means
        /// _rowSplitter and false means _colSplitter.
        /// </summary>
        private SpreadsheetPaneSplitter _colSplitter;
        /// <summary>
        /// The preview rectangles follow the same isRow selection as the splitters.
        /// </summary>
        private Rectangle _rowSplitterPreview;
        private Rectangle _colSplitterPreview;
        #endregion // Member Variables

        #region WpfSpreadsheetAreaLayoutManager overrides

        #region Constructor

        /// <summary>
        /// Only stores the panel; no element exists until the base class calls the Create
        /// overrides.
        /// </summary>
        internal WpfSpreadsheetAreaLayoutManager( SpreadsheetLayoutPanel panel )
        {
            this._panel = panel;
        }

        #endregion // Constructor

        #region Measuring and Arranging

        /// <summary>
        /// The base lays out the managed parts first, which fixes RectWithinTabsAndScrollbars
        /// before the automation canvas is placed in it.
        /// </summary>
        public override Size Arrange( Size finalSize )
        {
            Size result = base.Arrange(finalSize);

            if ( null != this._automationPeerPaneCanvas )
                this._automationPeerPaneCanvas.Arrange(this.RectWithinTabsAndScrollbars);

            // The capture element is arranged into a zero-sized rect because it gets mouse input
            // through capture rather than hit testing, so it needs no visible area and covers
            // nothing.
            if ( null != this._dragCaptureElement )
                this._dragCaptureElement.Arrange( new Rect( 0, 0, 0, 0 ) );

            return result;
        } 

        #endregion // Measuring and Arranging

        #region CancelElementDragOverride
        /// <summary>
        /// Ends a drag started by StartDragOverride; when no drag is active the field is null and
        /// nothing happens.
        /// </summary>
        protected override void CancelElementDragOverride()
        {
            Rectangle captureElement = this._dragCaptureElement;

            if ( null != captureElement )
            {
                // The field is cleared first, so any later call during the same teardown finds no
                // active drag.
                this._dragCaptureElement = null;
                captureElement.MouseUp -= new MouseButtonEventHandler(OnElementDragMouseUp);
                captureElement.LostMouseCapture -= new MouseEventHandler(OnElementDragLostCapture);
                captureElement.MouseMove -= new MouseEventHandler(OnElementDragMouseMove);
                // The handlers are detached before capture is released, so the LostMouseCapture
                // raised by this release does not re-enter CancelElementDrag through
                // OnElementDragLostCapture.
                captureElement.ReleaseMouseCapture();
                this._panel.Children.Remove(captureElement);
            }
        }
        #endregion // CancelElementDragOverride

        #region GetRelativeWindowDpiOffsetX/Y
        /// <summary>
        /// The value is passed as a point with a zero Y and only the X of the result is used; the
        /// cast requires PixelConverter to be an ElementPixelConverter.
        /// </summary>
        protected override double GetRelativeWindowDpiOffsetX( double x )
        {
            return ((ElementPixelConverter)this.PixelConverter).GetRelativeLastWindowOffset(new Point(x, 0)).X;
        }

        /// <summary>
        /// The mirror of the X version: X is passed as zero and only Y is read back.
        /// </summary>
        protected override double GetRelativeWindowDpiOffsetY( double y )
        {
            return ((ElementPixelConverter)this.PixelConverter).GetRelativeLastWindowOffset(new Point(0, y)).Y;
        }
        #endregion // GetRelativeWindowDpiOffsetX/Y

        #region InitializeSplitterIntersectionRect
        /// <summary>
        /// Copies the same intersection rect to whichever splitters currently exist; a splitter
        /// created later is not updated until the next call.
        /// </summary>
        protected override void InitializeSplitterIntersectionRect( Rect intersectionRect )
        {
            if ( null != this._colSplitter )
                this._colSplitter.IntersectionRect = intersectionRect;

            if ( null != this._rowSplitter )
                this._rowSplitter.IntersectionRect = intersectionRect;
        }
        #endregion // InitializeSplitterIntersectionRect

        #region Inplace Editor

        #region CreateInPlaceEditor
        /// <summary>
        /// The Grid hosts the editor so that the zoom transform and the clip can be applied to one
        /// container, leaving the editor's own properties alone.
        /// </summary>
        Grid _editorContainer;
        SpreadsheetCellEditorBase _editor;

        /// <summary>
        /// Builds the container, adds it to the panel at ZIndex_InPlaceEditor and registers it with
        /// the cell edit manager, which must be a WpfSpreadsheetCellEditManager or the final cast
        /// throws.
        /// </summary>
        protected override void CreateInPlaceEditor()
        {
            this._editorContainer = new System.Windows.Controls.Grid();
            this._editorContainer.SetValue(Panel.ZIndexProperty, ZIndex_InPlaceEditor);
            this._editorContainer.Background = Brushes.Transparent;
            this._panel.Children.Add(this._editorContainer);

            SpreadsheetCellEditor wpfEditor = new SpreadsheetCellEditor();
            // Border, margin and padding are zeroed so that the editor's content starts at the
            // exact rect passed to ArrangeInPlaceEditor.
            wpfEditor.BorderThickness = new Thickness();
            wpfEditor.Background = Brushes.Transparent;
            wpfEditor.Margin = new Thickness();
            wpfEditor.Padding = new Thickness();
            // Each text change tells the edit manager and invalidates the panel's measure, so the
            // editor's new desired height is read again through GetPreferredInPlaceEditorHeight on
            // the next pass.
            wpfEditor.TextChanged += ( object o, System.Windows.Controls.TextChangedEventArgs e )=>
            {
                if (this.Spreadsheet != null)
                    this.Spreadsheet.CellEditManager.OnEditorTextChanged();

                _panel.InvalidateMeasure();
            };
            // Keys pressed in the current editor go to the spreadsheet's own key processing;
            // events from an editor that has since been replaced are ignored by the sender check.
            wpfEditor.KeyDown += delegate( object o, System.Windows.Input.KeyEventArgs e )
            {
                // handle key down ourselves
                if (o == _editor)
                {
                    PresentationUtilities.GetKey(e);
					
                    _editor.Spreadsheet.ProcessKeyDown(e);
                }
            };

            // Links the editor to the spreadsheet so the KeyDown handler can reach ProcessKeyDown
            // through _editor.Spreadsheet.
            wpfEditor.Spreadsheet = Spreadsheet.ToPublic();

            this._editor = wpfEditor;
            this._editorContainer.Children.Add(wpfEditor);
            
            ((WpfSpreadsheetCellEditManager)Spreadsheet.CellEditManager).InplaceEditorContainer = this._editorContainer;
        }
        #endregion //CreateInputEditor

        #region RemoveInPlaceEditor
        /// <summary>
        /// Removing the container also takes the editor, its only child, out of the visual tree;
        /// _editor is cleared so the KeyDown check no longer matches it.
        /// </summary>
        protected override void RemoveInPlaceEditor()
        {
            this.RemoveElement(ref this._editorContainer);
            this._editor = null;
        }
        #endregion // RemoveInPlaceEditor

        #region MeasureInPlaceEditor
        /// <summary>
        /// Must follow CreateInPlaceEditor, because _editorContainer is used without a null check.
        /// </summary>
        protected override void MeasureInPlaceEditor(Size size)
        {
           this._editorContainer.Measure(size);
        }
        #endregion //MeasureInputEditor

        #region ArrangeInPlaceEditor

        /// <summary>
        /// Rect from the previous arrange, used so that an automation focus change is raised only
        /// when the editor actually moves or resizes.
        /// </summary>
        Rect _lastEditorArrangeRect;
        /// <summary>
        /// Non-null while a focus-change notification is queued, which keeps at most one in the
        /// dispatcher queue.
        /// </summary>
        DispatcherOperation _editorFocusChangeOperation;

        /// <summary>
        /// The editor is arranged at its logical rect and scaled by the pane's zoom through
        /// RenderTransform. For rect (100,50,80,20) at zoom 1.5, zoomedRect is (100,50,120,30),
        /// because only the size is scaled. Against a pane clip of (0,0,200,70) it does not fit,
        /// the intersection is (100,50,100,20), removing the offset gives (0,0,100,20) and dividing
        /// by 1.5 gives about (0,0,66.7,13.3), which the transform scales back to the visible
        /// 100x20.
        /// </summary>
        protected override void ArrangeInPlaceEditor(Rect rect, Rect paneAreaClipRect)
        {
            SpreadsheetPane pane = this.GetInPlaceEditorPane();

            if (pane != null)
            {
                // The zoom transform is reassigned on every arrange, so it follows zoom changes in
                // the editor's pane.
                this._editorContainer.RenderTransform = pane.RowScrollRegion.ZoomTransform;

                double zoom = pane.RowScrollRegion.ZoomLevel;
                Rect zoomedRect = rect;
                zoomedRect.Width *= zoom;
                zoomedRect.Height *= zoom;

                // When the whole zoomed editor lies inside the pane area, any clip left from an
                // earlier arrange is removed.
                if (paneAreaClipRect.Contains(zoomedRect))
                {
                    this._editorContainer.Clip = null;
                }
                else
                {
                    // The zoom is applied later through the container's render transform, so
                    // the clip is translated back into logical pixels (and the X and Y offset
                    // of the editor rect is removed).
                    Rect clip = Rect.Intersect(zoomedRect, paneAreaClipRect);
                    if (!clip.IsEmpty)
                    {
                        clip.X -= rect.X;
                        clip.Y -= rect.Y;

                        clip.X /= zoom;
                        clip.Y /= zoom;
                        clip.Width /= zoom;
                        clip.Height /= zoom;
                    }

                    this._editorContainer.Clip = new RectangleGeometry(clip);                    
                }
            }

            // This runs even when no pane is found; in that case the transform and clip keep their
            // previous values.
            this._editorContainer.Arrange(rect);

			// Arrange can run many times at one position, so the notification is limited to real
			// changes of the rect.
			if ( rect != this._lastEditorArrangeRect )
            {
                _lastEditorArrangeRect = rect;

                // FromElement returns only a peer that already exists, so the event is queued only
                // after an automation client has created one for the editor.
                if (_editorFocusChangeOperation == null 
                    && System.Windows.Automation.Peers.UIElementAutomationPeer.FromElement(this._editor) != null)
                {
                    _editorFocusChangeOperation = this._panel.Dispatcher.BeginInvoke(
                        new Action(()=>
                        {
                            // The pending field is reset first so a later move can queue a new
                            // notification, and the peer is looked up again because the editor may
                            // have changed by the time the dispatcher runs this.
                            _editorFocusChangeOperation = null;
                            var peer = System.Windows.Automation.Peers.UIElementAutomationPeer.FromElement(this._editor);

                            if (peer != null)
                                peer.RaiseAutomationEvent(System.Windows.Automation.Peers.AutomationEvents.AutomationFocusChanged);
                        }));
                }
            }
        }
        #endregion //ArrangeInputEditor

        #region GetPreferredEditorHeight
        /// <summary>
        /// Returns the size from the last MeasureInPlaceEditor; it is 0 until the container has
        /// been measured.
        /// </summary>
        protected override double GetPreferredInPlaceEditorHeight()
        {
            return _editorContainer.DesiredSize.Height;
        }
        #endregion //GetPreferredEditorHeight

        #region Background
        /// <summary>
        /// The clip geometry is kept in a field so that each arrange can change its Rect in place
        /// instead of building a new geometry.
        /// </summary>
        Rectangle _inplaceEditorBackground;
        RectangleGeometry _inplaceEditorClip;

        #region CreateInPlaceEditorBackground
        protected override void CreateInPlaceEditorBackground()
        {
            // The background is a sibling of the pane panels rather than being
            // placed behind the inplace editor so that it doesn't occlude other panes.
            // 
            this._inplaceEditorClip = new RectangleGeometry();
            this._inplaceEditorBackground = new Rectangle();
            // Clicks pass through to the pane elements below, and pixel snapping is turned off so
            // the fill matches the cell rect.
            this._inplaceEditorBackground.IsHitTestVisible = false;
            this._inplaceEditorBackground.Clip = _inplaceEditorClip;
            this._inplaceEditorBackground.SnapsToDevicePixels = false;
            this._inplaceEditorBackground.SetValue(Panel.ZIndexProperty, ZIndex_InPlaceEditorBackground);
            this._panel.Children.Add(this._inplaceEditorBackground);
        } 
        #endregion // CreateInPlaceEditorBackground

        #region RemoveInPlaceEditorBackground
        protected override void RemoveInPlaceEditorBackground()
        {
            this.RemoveElement(ref this._inplaceEditorBackground);
        } 
        #endregion // RemoveInPlaceEditorBackground

        #region MeasureInPlaceEditorBackground
        protected override void MeasureInPlaceEditorBackground(Size size)
        {
            this._inplaceEditorBackground.Measure(size);
        } 
        #endregion // MeasureInPlaceEditorBackground

        #region ArrangeInPlaceEditorBackground
        /// <summary>
        /// The background is clipped to the pane area in its own coordinates. For a background of
        /// (100,50,80,20) and a pane clip of (0,0,150,60), the intersection is (100,50,50,10), and
        /// the offset moves it to (0,0,50,10). Unlike the editor's clip, no division by zoom is
        /// made.
        /// </summary>
        protected override void ArrangeInPlaceEditorBackground(Rect backgroundRect, Rect paneAreaClipRect)
        {
            Rect clipRect = Rect.Intersect(backgroundRect, paneAreaClipRect);

            // An empty intersection is left as is and not offset.
            if (false == clipRect.IsEmpty)
                clipRect.Offset(-backgroundRect.X, -backgroundRect.Y);

            // Setting Rect on the shared geometry updates the clip already assigned in
            // CreateInPlaceEditorBackground.
            this._inplaceEditorClip.Rect = clipRect;

            this._inplaceEditorBackground.Arrange(backgroundRect);
        }
        #endregion // ArrangeInPlaceEditorBackground

        #endregion //Background

        #endregion

        #region Input Message

        #region CreateInputMessageControl
        /// <summary>
        /// The control gets the resource provider that is current now; later changes reach it
        /// through the ResourceProvider setter.
        /// </summary>
        protected override void CreateInputMessageControl()
        {
            this._inputMessageControl = new SpreadsheetInputMessageControl();
            this._inputMessageControl.SetValue(Panel.ZIndexProperty, ZIndex_InputMessage);
            this._panel.Children.Add(this._inputMessageControl);

            Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(
                this._inputMessageControl, this._resourceProvider);
        }
        #endregion //CreateInputMessageControl

        #region RemoveInputMessageControl
        protected override void RemoveInputMessageControl()
        {
            this.RemoveElement(ref this._inputMessageControl);
        }
        #endregion //RemoveInputMessageControl

        #region MeasureInputMessageControl
        protected override void MeasureInputMessageControl(Size size)
        {
            this._inputMessageControl.Measure(size);
        }
        #endregion //MeasureInputMessageControl

        #region ArrangeInputMessageControl
        protected override void ArrangeInputMessageControl(Rect rect)
        {
            this._inputMessageControl.Arrange(rect);
        }
        #endregion //ArrangeInputMessageControl

        #region PreferredInputMessageControlHeight
        /// <summary>
        /// Read from the last MeasureInputMessageControl; the control must exist, because no null
        /// check is made.
        /// </summary>
        protected override double PreferredInputMessageControlHeight
        {
            get { return this._inputMessageControl.DesiredSize.Height; }
        }
        #endregion //PreferredInputMessageControlHeight

        #region PreferredInputMessageControlWidth
        protected override double PreferredInputMessageControlWidth
        {
            get { return this._inputMessageControl.DesiredSize.Width; }
        }
        #endregion //PreferredInputMessageControlWidth

        #region HideInputMessageControl
        /// <summary>
        /// The control is collapsed rather than removed, so ShowInputMessageControl can reuse it.
        /// </summary>
        protected override void HideInputMessageControl()
        {
            this._inputMessageControl.Visibility = Visibility.Collapsed;
        }
        #endregion //HideInputMessageControl

        #region ShowInputMessageControl
        /// <summary>
        /// The control is made visible before the title and message are set, and both strings
        /// replace any earlier text.
        /// </summary>
        protected override void ShowInputMessageControl(string message, string title)
        {
            this._inputMessageControl.Visibility = Visibility.Visible;
            this._inputMessageControl.Title = title;
            this._inputMessageControl.Message = message;
        }
        #endregion //ShowInputMessageControl

        #endregion // Input Message

        #region InvalidateArrange / InvalidateMeasure
        /// <summary>
        /// Layout work is carried out by the hosting panel, so both invalidations go to it.
        /// </summary>
        protected internal override void InvalidateArrange()
        {
            this._panel.InvalidateArrange();
        }

        protected internal override void InvalidateMeasure()
        {
            this._panel.InvalidateMeasure();
        }
        #endregion // InvalidateArrange / InvalidateMeasure

        #region Layers

        #region GetRelativeLayerBounds
        /// <summary>
        /// The layout slot is the rect the container was given in its last Arrange, relative to its
        /// parent, which is _panel.
        /// </summary>
        protected override Rect GetRelativeLayerBounds<T>(IElementLayerContainer layer)
        {
            // just verify that the actual pixels are computed. since the panels are
            // arranged by rows and columns they should be explicit
            return LayoutInformation.GetLayoutSlot(layer.ToView());
        } 
        #endregion //GetRelativeLayerBounds

        #region MeasureLayerContainer
        protected override void MeasureLayerContainer<T>(IElementLayerContainer layer, Size size)
        {
            layer.ToView().Measure(size);
        } 
        #endregion //MeasureLayerContainer

        #region ArrangeLayerContainer
        protected override void ArrangeLayerContainer<T>(IElementLayerContainer layer, Rect rect)
        {
            layer.ToView().Arrange(rect);
        } 
        #endregion //ArrangeLayerContainer

        #region CreateHeaderLayerContainer
        /// <summary>
        /// Builds the header container for one scroll region at ZIndex 200: above the select-all
        /// button at 100 and below the tab area background at 225. It adds background, gridline,
        /// content and selection layers in that sequence and registers the container with the
        /// panel.
        /// </summary>
        protected override IElementLayerContainer CreateHeaderLayerContainer(SpreadsheetScrollRegion scrollRegion)
        {
            // we need to keep the data surface layers as one panel so that tooltips
            // can in front of user content
            SpreadsheetScrollRegionPanel panel = new SpreadsheetScrollRegionPanel(scrollRegion);

            panel.SetValue(Panel.ZIndexProperty, 200);

            // order of layers is odd but need rects behind boundaries
            this.AddLayer(panel, new SpreadsheetHeaderBackgroundLayer(scrollRegion, new SpreadsheetElementLayerView<SpreadsheetScrollRegion>()));
            this.AddLayer(panel, new SpreadsheetHeaderGridlineLayer(scrollRegion, new SpreadsheetElementLayerView<SpreadsheetScrollRegion>()));
            this.AddLayer(panel, new SpreadsheetHeaderContentLayer(scrollRegion, new SpreadsheetElementLayerView<SpreadsheetScrollRegion>()));
            this.AddLayer(panel, new SpreadsheetHeaderSelectionLayer(scrollRegion, new SpreadsheetElementLayerView<SpreadsheetScrollRegion>()));

            this._panel.Children.Add(panel);
            
            return panel;
        }

        /// <summary>
        /// The view is attached to its layer before the container takes the layer in, so the layer
        /// already has a working view when the container receives it.
        /// </summary>
        private void AddLayer<T>(ElementLayerContainer<T> container, ElementLayer<T> layer) where T : class
        {
            layer.View.Attach(layer);
            container.AddChild(layer);
        }
        #endregion //CreateHeaderLayerContainer

        #region CreatePaneLayerContainer
        /// <summary>
        /// Builds a pane's container with ten layers: background, cell backgrounds, gridlines,
        /// values, borders, buttons, selection, shapes, invalid-data marks and the interaction
        /// overlay. No ZIndex is set, so the container keeps the default of 0.
        /// </summary>
        protected override IElementLayerContainer CreatePaneLayerContainer(SpreadsheetPane pane)
        {
            // we need to keep the data surface layers as one panel so that tooltips
            // can in front of user content
            SpreadsheetPanePanel panel = new SpreadsheetPanePanel(pane);

            // order of layers is odd but need rects behind boundaries
            this.AddLayer(panel, new SpreadsheetPaneBackgroundLayer(pane, new XamlElementLayerView<SpreadsheetPane>()));
            this.AddLayer(panel, new SpreadsheetPaneCellBackgroundLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
            this.AddLayer(panel, new SpreadsheetPaneGridlineLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));
            // This is the only layer added without an explicit view argument.
            this.AddLayer(panel, new SpreadsheetPaneCellValueLayer(pane));
            // Borders and buttons both use the aliased view, so their thin lines land on whole
            // device pixels.
            this.AddLayer(panel, new SpreadsheetPaneCellBorderLayer(pane, new CellBorderLayerView()));
            this.AddLayer(panel, new SpreadsheetPaneButtonLayer(pane, new CellBorderLayerView()));

            this.AddLayer(panel, new SpreadsheetPaneSelectionLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));

            this.AddLayer(panel, new SpreadsheetPaneShapeLayer(pane, new XamlElementLayerView<SpreadsheetPane>()));
            
            this.AddLayer(panel, new SpreadsheetPaneInvalidDataLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));

            this.AddLayer(panel, new SpreadsheetPaneInteractionOverlayLayer(pane, new SpreadsheetElementLayerView<SpreadsheetPane>()));

            this._panel.Children.Add(panel);
            
            return panel;
        }

        /// <summary>
        /// The only difference from the base view is the edge mode of the renderer; the cast
        /// requires the attached layer to be a SpreadsheetRendererElementLayer for panes.
        /// </summary>
        private class CellBorderLayerView : SpreadsheetElementLayerView<SpreadsheetPane>
        {
            public override ILayerRenderer CreateRenderer()
            {
                SpreadsheetLayerRenderer<SpreadsheetPane> renderer = new SpreadsheetLayerRenderer<SpreadsheetPane>((SpreadsheetRendererElementLayer<SpreadsheetPane>)this.Layer);
                // render the borders aliased
                RenderOptions.SetEdgeMode(renderer, EdgeMode.Aliased);
                return renderer;
            }
        }

        #endregion //CreatePaneLayerContainer

        #region OnLayerContainerRemoved
        /// <summary>
        /// Tears down every layer in a removed container: each layer is taken out of the container,
        /// disposed and detached from its view, and then the container leaves the panel.
        /// </summary>
        protected override void OnLayerContainerRemoved<T>(IElementLayerContainer layer)
        {
            var panel = layer.ToView();

            // The children are copied first, because removing layers can change panel.Children
            // while the loop runs over it.
            object[] children = new object[panel.Children.Count];
            panel.Children.CopyTo(children, 0);

            foreach (object o in children)
            {
                // the layer may have already been scheduled for removal
                var view = XamlElementLayerView<T>.GetLayerView(o as UIElement);

                if (null != view)
                {
                    var layerObject = view.Layer;

                    if (layerObject != null)
                    {                        
                        ((ElementLayerContainer<T>)layer).RemoveChild((ElementLayer<T>)layerObject);
                        layerObject.Dispose();
                        view.Detach(layerObject);
                    }
                }
            }
            // The container is removed after its layers, even if none of its children matched.
            this._panel.Children.Remove(panel);
        }
        #endregion //OnLayerContainerRemoved

        #endregion // Layers

        #region Measure

        /// <summary>
        /// Computes the desired size of the tabs and scroll bar
        /// </summary>
        /// <param name="availableSize"></param>
        /// <returns></returns>
        public override Size Measure( Size availableSize )
        {
            // The base measures the managed parts; the extra elements are then measured with no
            // size limit, since their size comes from Arrange.
            Size result = base.Measure(availableSize);

            if ( null != this._automationPeerPaneCanvas )
                this._automationPeerPaneCanvas.Measure( new Size( double.PositiveInfinity, double.PositiveInfinity ) );

            if ( null != this._dragCaptureElement )
                this._dragCaptureElement.Measure( new Size( double.PositiveInfinity, double.PositiveInfinity ) );

            // Removing and re-adding the handler keeps exactly one subscription, however many
            // measure passes run before the next LayoutUpdated.
            if (SheetPaneManager != null && SheetPaneManager.HasPendingZoomToSelection)
            {
                this._panel.LayoutUpdated -= new EventHandler(OnLayoutUpdated);
                this._panel.LayoutUpdated += new EventHandler(OnLayoutUpdated);
            }
            return result;
        }

        #endregion // Measure
        #region OnSheetPaneManagerChanged
        /// <summary>
        /// The measure is invalidated because the new manager changes the layout. An existing
        /// automation peer of the panel is pointed at the new manager, and no peer is created when
        /// none exists.
        /// </summary>
        protected override void OnSheetPaneManagerChanged( SpreadsheetPaneManager oldValue, SpreadsheetPaneManager newValue )
        {
            this._panel.InvalidateMeasure();

            var peer = UIElementAutomationPeer.FromElement(this._panel) as Infragistics.AutomationPeers.SpreadsheetLayoutPanelAutomationPeer;

            if (peer != null)
                peer.SheetPaneManager = newValue;
        }
        #endregion // OnSheetPaneManagerChanged

        #region OnSubObjectPropertyChanged
        /// <summary>
        /// When edit mode toggles and the background exists, its fill is refreshed from the edit
        /// cell's fill, or set to transparent when there is none.
        /// </summary>
        protected override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            base.OnSubObjectPropertyChanged (sender, property, extraInfo);

            if (sender is Spreadsheet && property == "IsInEditMode" && this._inplaceEditorBackground != null)
            {
                CellFill cf = this.Spreadsheet.CellEditManager.EditCellFill;

                this._inplaceEditorBackground.Fill = cf != null ? cf.CreateCellFillBrush() : Brushes.Transparent;
            }
        }
        #endregion // OnSubObjectPropertyChanged

        #region OnTabManagerChanged
        /// <summary>
        /// The tab item area and any existing automation peer follow the new tab manager; a tab
        /// area created later reads TabManager in CreateTabItemAreaSplitter's sibling
        /// CreateTabItemArea.
        /// </summary>
        protected override void OnTabManagerChanged( SpreadsheetTabManager oldValue, SpreadsheetTabManager newValue )
        {
            if ( null != this._tabItemArea )
                this._tabItemArea.TabManager = newValue;

            var peer = UIElementAutomationPeer.FromElement(this._panel) as Infragistics.AutomationPeers.SpreadsheetLayoutPanelAutomationPeer;

            if (peer != null)
                peer.TabManager = newValue;
        }
        #endregion // OnTabManagerChanged

        #endregion // WpfSpreadsheetAreaLayoutManager overrides

        #region Base Class Properties Overrides//

        #region AutomationPeerPaneCanvas

        /// <summary>
        /// Created on first read as a fully transparent canvas that ignores hit tests at ZIndex 0,
        /// so it serves as a host without being seen or clicked; after that, Measure and Arrange
        /// size it.
        /// </summary>
        internal FrameworkElement AutomationPeerPaneCanvas
        {
            get
            {
                if ( null == this._automationPeerPaneCanvas )
                {
                    this._automationPeerPaneCanvas = new Canvas();
                    this._automationPeerPaneCanvas.IsHitTestVisible = false;
                    this._automationPeerPaneCanvas.Opacity = 0;
                    this._automationPeerPaneCanvas.SetValue(Panel.ZIndexProperty, 0);
                    this._panel.Children.Add( this._automationPeerPaneCanvas );
                }

                return this._automationPeerPaneCanvas;
            }
        }

        #endregion // AutomationPeerPaneCanvas 

        #region ResourceProvider
        /// <summary>
        /// Setting the same provider again does nothing. A new provider is pushed to the panel, the
        /// tab item area and each existing styled element; missing elements are skipped through
        /// SetResourceProvider. The tab area fills are then rebound. The splitter previews are not
        /// in this list, because their fill binding is set only when they are created.
        /// </summary>
        internal SpreadsheetResourceProvider ResourceProvider
        {
            get { return this._resourceProvider; }
            set
            {
                if ( value != this._resourceProvider )
                {
                    this._resourceProvider = value;
                    
                    Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(this._panel, value);
                    
                    if (this._tabItemArea != null)
                        this._tabItemArea.ResourceProvider = value;

                    this.SetResourceProvider(this._tabItemAreaSplitter);
                    this.SetResourceProvider(this._headerIntersection);
                    this.SetResourceProvider(this._splitterIntersection);
                    this.SetResourceProvider(this._rowSplitter);
                    this.SetResourceProvider(this._colSplitter);
                    this.SetResourceProvider(this._inputMessageControl);
                    this.BindTabAreaBorder();
                    this.BindTabAreaBackground();
                }
            }
        } 
        #endregion // ResourceProvider

        #region BindTabAreaBackground/BindTabAreaBorder
        /// <summary>
        /// The fill is bound to the provider's indexer with the key TabAreaBackground, so it
        /// follows the provider's value for that key; without a provider the fill is cleared.
        /// Nothing happens until the rectangle exists, which is why CreateTabAreaBackground calls
        /// this after creating it.
        /// </summary>
        private void BindTabAreaBackground()
        {
            if ( null != this._tabAreaBackground )
            {
                if (null != this._resourceProvider)
                    this._tabAreaBackground.SetBinding(Shape.FillProperty, new Binding("[TabAreaBackground]") { Source = this._resourceProvider });
                else
                    this._tabAreaBackground.ClearValue(Shape.FillProperty);
            }
        }

        /// <summary>
        /// Same pattern as BindTabAreaBackground, using the key TabAreaBorder.
        /// </summary>
        private void BindTabAreaBorder()
        {
            if (null != this._tabAreaBorder)
            {
                if (null != this._resourceProvider)
                    this._tabAreaBorder.SetBinding(Shape.FillProperty, new Binding("[TabAreaBorder]") { Source = this._resourceProvider });
                else
                    this._tabAreaBorder.ClearValue(Shape.FillProperty);
            }
        }
        #endregion // BindTabAreaBackground/BindTabAreaBorder

        #region GetPanel
        /// <summary>
        /// Row scroll regions are looked up among RowInfo header layers and all other regions among
        /// ColumnInfo; the match is by the region's Implementation, and null is returned when no
        /// header container belongs to the region.
        /// </summary>
        internal Panel GetPanel(SpreadsheetScrollRegion scrollRegion)
        {
            return (scrollRegion is SpreadsheetRowScrollRegion ? this.RowInfo : this.ColumnInfo).HeaderLayerInfos.Where<SheetLayerInfo<SpreadsheetScrollRegion>>
                (p=>p.ViewObject == scrollRegion.Implementation)
                .Select<SheetLayerInfo<SpreadsheetScrollRegion>, Panel>(i=>i.LayerContainer.ToView())
                .FirstOrDefault<Panel>();
        } 

        /// <summary>
        /// A null pane is matched against a null ViewObject rather than rejected; null is returned
        /// when no pane layer matches.
        /// </summary>
        internal Panel GetPanel(SpreadsheetPane pane)
        {
            var p = pane != null ? pane.Implementation : null;

            return this.PaneInfos.Where<SheetLayerInfo<SpreadsheetPane>>
                (i => i.ViewObject == p)
                .Select<SheetLayerInfo<SpreadsheetPane>, Panel>(i => i.LayerContainer.ToView())
                .FirstOrDefault<Panel>();
        }
        #endregion // GetPanel

        #region Header Intersection Management
        /// <summary>
        /// Copies the pane manager's all-rows-and-columns state onto the select-all button; this
        /// runs only when both the button and the manager exist.
        /// </summary>
        private void InitializeHeaderIntersection()
        {
            if ( null != this._headerIntersection && this.SheetPaneManager != null )
            {
                this._headerIntersection.AreAllRowsAndColumnsSelected = this.SheetPaneManager.HasSingleSelectionWithAllRowsAndColumns;
            }
        } 
        #endregion // Header Intersection Management

        #region OnElementDragLostCapture
        /// <summary>
        /// Losing capture for any reason, such as another element taking it, ends the drag.
        /// </summary>
        private void OnElementDragLostCapture(object sender, MouseEventArgs e)
        {
            this.CancelElementDrag();
        }
        #endregion // OnElementDragLostCapture

        #region OnElementDragMouseMove
        /// <summary>
        /// Positions are given relative to _panel, the same frame used by the point transforms
        /// below.
        /// </summary>
        private void OnElementDragMouseMove(object sender, MouseEventArgs e)
        {
            // use the base to notify of the drag position
            this.OnElementDragMouseMove(e.GetPosition(this._panel));
        }
        #endregion // OnElementDragMouseMove

        #region OnElementDragMouseUp
        private void OnElementDragMouseUp(object sender, MouseButtonEventArgs e)
        {
            // use the base to complete the drag
            this.OnElementDragMouseUp();
        }
        #endregion // OnElementDragMouseUp

        #region OnLayoutUpdated
        /// <summary>
        /// This handler runs once: it unsubscribes before doing anything. Running after
        /// LayoutUpdated means the layout pass that found the pending zoom has finished, so sizes
        /// are current when the zoom is processed, and the pending flag is checked again in case
        /// the zoom was handled in between.
        /// </summary>
        private void OnLayoutUpdated(object sender, EventArgs e)
        {
            this._panel.LayoutUpdated -= new EventHandler(OnLayoutUpdated);

            if (this.SheetPaneManager != null && this.SheetPaneManager.HasPendingZoomToSelection)
            {
                this.SheetPaneManager.ProcessPendingZoomToSelection();
            }
        }
        #endregion // OnLayoutUpdated

        #region RemoveElement
        /// <summary>
        /// The field is set to null through ref before the element leaves the panel, so for example
        /// RemoveElement(ref _rowSplitter) makes GetPreferredSplitterThickness(true) return 0
        /// afterwards. The element's resource provider is cleared as it is removed.
        /// </summary>
        private void RemoveElement<T>(ref T child) where T : FrameworkElement
        {
            T element = child;
            child = null;

            Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(element, null);
            this._panel.Children.Remove(element);
        }
        #endregion // RemoveElement

        #region SetResourceProvider
        /// <summary>
        /// Used by the ResourceProvider setter so that elements not yet created are simply skipped.
        /// </summary>
        private void SetResourceProvider(FrameworkElement element)
        {
            if (null != element)
                Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(element, this._resourceProvider);
        }
        #endregion // SetResourceProvider

        #region RemoveScrollBar

        /// <summary>
        /// The attached scroll info is cleared after removal, so the removed bar keeps no link to
        /// the scroll state.
        /// </summary>
        protected override void RemoveScrollBar(IPlatformScrollBarAdapter scrollBar)
        {
            ScrollBar ssBar = scrollBar.ToScrollBar();
            this._panel.Children.Remove(ssBar);
            SpreadsheetLayoutPanel.SetScrollInfo(ssBar, null);
        }

        #endregion // RemoveScrollBar

        #region InitializeScrollBar

        /// <summary>
        /// With no scroll info the bar is disabled and given an empty 0 to 0 range; otherwise the
        /// attached SpreadsheetLayoutPanel scroll info links it to the scroll state. The enabled
        /// flag is not changed in the second branch.
        /// </summary>
        protected override void InitializeScrollBar(IPlatformScrollBarAdapter scrollBar, SpreadsheetScrollInfo scrollInfo)
        {
            ScrollBar ssBar = scrollBar.ToScrollBar();

            if ( null == scrollInfo )
            {
                ssBar.IsEnabled = false;
                ssBar.Minimum = ssBar.Maximum = 0;
            }
            else
            {
                SpreadsheetLayoutPanel.SetScrollInfo( ssBar, scrollInfo );
            }
        }
        #endregion // InitializeScrollBar 

        #region MeasureScrollBar

        protected override void MeasureScrollBar(IPlatformScrollBarAdapter scrollBar, Size size)
        {
            scrollBar.ToScrollBar().Measure(size);
        }
        #endregion // MeasureScrollBar 

        #region GetPreferredScrollBarHeight/Width
        protected override double GetPreferredScrollBarHeight(IPlatformScrollBarAdapter scrollBar)
        {
            return scrollBar.ToScrollBar().DesiredSize.Height;
        }

        protected override double GetPreferredScrollBarWidth(IPlatformScrollBarAdapter scrollBar)
        {
            return scrollBar.ToScrollBar().DesiredSize.Width;
        }
        #endregion // GetPreferredScrollBarHeight/Width 
    
        #region CreateScrollBar

        /// <summary>
        /// Any orientation other than Vertical becomes Horizontal. The bar is added to the panel at
        /// ZIndex_ScrollBars before it is wrapped in the adapter.
        /// </summary>
        protected override IPlatformScrollBarAdapter CreateScrollBar(ScrollInfoOrientation orientation)
        {
            ScrollBar sbar = new ScrollBar();
            sbar.Orientation = orientation == ScrollInfoOrientation.Vertical
                    ? System.Windows.Controls.Orientation.Vertical
                    : System.Windows.Controls.Orientation.Horizontal;

            sbar.SetValue(Panel.ZIndexProperty, ZIndex_ScrollBars);
			this._panel.Children.Add(sbar);

            return XamlScrollBarAdapter.Create(sbar);
        }

        #endregion // CreateScrollBar

        #region ArrangeScrollBar

        protected override void ArrangeScrollBar(IPlatformScrollBarAdapter scrollBar, Rect rect)
        {
            scrollBar.ToScrollBar().Arrange(rect);
        }
        #endregion // ArrangeScrollBar 

        #region ArrangeSelectAllButton
        /// <summary>
        /// The button must exist, because no null check is made.
        /// </summary>
        protected override void ArrangeSelectAllButton(Rect rect)
        {
            this._headerIntersection.Arrange(rect);
        } 
        #endregion // ArrangeSelectAllButton

        #region CreateSelectAllButton
        /// <summary>
        /// Reads the ResourceProvider property, which returns the same field the other Create
        /// methods use; ZIndex 100 keeps the button below the header containers at 200.
        /// </summary>
        protected override void CreateSelectAllButton()
        {
            this._headerIntersection = new SpreadsheetSelectAllButton();

            Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(this._headerIntersection, this.ResourceProvider);

            this._headerIntersection.SetValue(Panel.ZIndexProperty, 100);
            this._panel.Children.Add(this._headerIntersection);
        }
        #endregion // CreateSelectAllButton

        #region RemoveSelectAllButton
        protected override void RemoveSelectAllButton()
        {
            this.RemoveElement(ref this._headerIntersection);
        }
        #endregion // RemoveSelectAllButton

        #region MeasureSelectAllButton
        /// <summary>
        /// The selection state is synced before the button is measured, so the measure sees the
        /// current state.
        /// </summary>
        protected override void MeasureSelectAllButton(Size size)
        {
            this.InitializeHeaderIntersection();
            this._headerIntersection.Measure(size);
        } 
        #endregion // MeasureSelectAllButton

        #region InvalidateSelectAllButton
        /// <summary>
        /// Only the selection state is refreshed here; no layout is invalidated.
        /// </summary>
        protected override void InvalidateSelectAllButton()
        {
            this.InitializeHeaderIntersection();
        } 
        #endregion // InvalidateSelectAllButton

        #region ArrangeSplitter
        /// <summary>
        /// The chosen splitter must exist, because no null check is made.
        /// </summary>
        protected override void ArrangeSplitter(bool isRow, Rect rect)
        {
            (isRow 
                ? (FrameworkElement)this._rowSplitter
                : this._colSplitter).Arrange(rect);
        }
        #endregion // ArrangeSplitter

        #region MeasureSplitter
        protected override void MeasureSplitter(bool isRow, Size size)
        {
            (isRow
                ? (FrameworkElement)this._rowSplitter
                : this._colSplitter).Measure(size);
        } 
        #endregion // MeasureSplitter

        #region CreateSplitter
        /// <summary>
        /// A row splitter lies between row scroll regions and so is a horizontal bar, while the
        /// column splitter is vertical; this is why GetPreferredSplitterThickness reads Height for
        /// rows and Width for columns.
        /// </summary>
        protected override void CreateSplitter(bool isRow)
        {
            Orientation orientation = isRow ? Orientation.Horizontal : Orientation.Vertical;

            SpreadsheetPaneSplitter splitter = new SpreadsheetPaneSplitter();

            splitter.Orientation = orientation;
            // Gives the splitter a reference back to this manager.
            splitter.LayoutManager = this;
            splitter.SetValue(Panel.ZIndexProperty, ZIndex_Splitter);

            // AppStyling
            Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(splitter, this._resourceProvider);

            // The new splitter takes the place of any earlier one in the field.
            if (isRow)
                this._rowSplitter = splitter;
            else
                this._colSplitter = splitter;

            this._panel.Children.Add(splitter);
        }
        #endregion // CreateSplitter

        #region RemoveSplitter
        protected override void RemoveSplitter(bool isRow)
        {
            if (isRow)
                this.RemoveElement(ref this._rowSplitter);
            else
                this.RemoveElement(ref this._colSplitter);
        }
        #endregion // RemoveSplitter

        #region InitializeSplitter
        /// <summary>
        /// Assigns the enabled state and the public forms of the two neighbouring regions to the
        /// selected splitter, which must already exist.
        /// </summary>
        protected override void InitializeSplitter(bool isRow, bool isEnabled, SpreadsheetScrollRegion regionBefore, SpreadsheetScrollRegion regionAfter)
        {
            SpreadsheetPaneSplitter splitter = isRow ? this._rowSplitter : this._colSplitter;

            splitter.IsEnabled = isEnabled;
            splitter.PaneBefore = regionBefore.ToPublic();
            splitter.PaneAfter = regionAfter.ToPublic();

        } 
        #endregion // InitializeSplitter

        #region GetPreferredSplitterThickness
        /// <summary>
        /// Returns the splitter's measured thickness across its bar, or 0 when that splitter has
        /// not been created or has been removed.
        /// </summary>
        protected override double GetPreferredSplitterThickness(bool isRow)
        {
            SpreadsheetPaneSplitter splitter = isRow ? this._rowSplitter : this._colSplitter;

            if (null != splitter)
            {
                return isRow ? splitter.DesiredSize.Height : splitter.DesiredSize.Width;
            }

            return 0;
        }
        #endregion // GetPreferredSplitterThickness

        #region ArrangeSplitterIntersection
        protected override void ArrangeSplitterIntersection(Rect rect)
        {
            this._splitterIntersection.Arrange(rect);
        } 
        #endregion // ArrangeSplitterIntersection

        #region MeasureSplitterIntersection
        protected override void MeasureSplitterIntersection(Size size)
        {
            this._splitterIntersection.Measure(size);
        } 
        #endregion // MeasureSplitterIntersection

        #region RemoveSplitterIntersection
        protected override void RemoveSplitterIntersection()
        {
            this.RemoveElement(ref this._splitterIntersection);
        } 
        #endregion // RemoveSplitterIntersection

        #region CreateSplitterIntersection
        /// <summary>
        /// The intersection is drawn only; hit testing is off, so input reaches the splitters
        /// around it.
        /// </summary>
        protected override void CreateSplitterIntersection()
        {
            this._splitterIntersection = new SpreadsheetPaneSplitterIntersection();

            // AppStyling
            Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(this._splitterIntersection, this._resourceProvider);

            this._splitterIntersection.IsHitTestVisible = false;
            this._splitterIntersection.SetValue(Panel.ZIndexProperty, ZIndex_SplitterIntersection);
            this._panel.Children.Add(this._splitterIntersection);
        } 
        #endregion // CreateSplitterIntersection

        #region CreateSplitterPreview
        /// <summary>
        /// The fill is bound to the SheetPaneSplitterPreview key only when a provider exists at
        /// creation time; otherwise the preview has no fill.
        /// </summary>
        protected override void CreateSplitterPreview(bool isRow)
        {
            Rectangle preview = new Rectangle();
            
            preview.SetValue(Panel.ZIndexProperty, ZIndex_SplitterPreview);

            // AppStyling
            if (this._resourceProvider != null)
                preview.SetBinding(Shape.FillProperty, new Binding("[SheetPaneSplitterPreview]") { Source = this._resourceProvider });
            
            if (isRow)
                this._rowSplitterPreview = preview;
            else
                this._colSplitterPreview = preview;

            this._panel.Children.Add(preview);
        }

        /// <summary>
        /// The preview for the chosen orientation must exist, because no null check is made.
        /// </summary>
        protected override void ArrangeSplitterPreview(bool isRow, Rect rect)
        {
            (isRow
                ? (FrameworkElement)this._rowSplitterPreview
                : this._colSplitterPreview).Arrange(rect);
        }

        protected override void RemoveSplitterPreview(bool isRow)
        {
            if (isRow)
                RemoveElement(ref this._rowSplitterPreview);
            else
                RemoveElement(ref this._colSplitterPreview);
        } 

        protected override void MeasureSplitterPreview(bool isRow, Size size)
        {
            (isRow
                ? (FrameworkElement)this._rowSplitterPreview
                : this._colSplitterPreview).Measure(size);
        }
        #endregion // CreateSplitterPreview

        #region StartDragOverride
        /// <summary>
        /// Returns whether mouse capture succeeded. While the drag lasts, the element is arranged
        /// at a zero-sized rect and receives input through capture alone.
        /// </summary>
        protected override bool StartDragOverride(SpreadsheetCursor cursor)
        {
            // Capture the mouse with a transparent element added to the layout panel
            // so the drag is tracked over the whole panel.
            //
            this._dragCaptureElement = new Rectangle();
            this._dragCaptureElement.Fill = Brushes.Transparent;

			// The cursor helper shows the drag cursor on the capture element; it is kept in Tag so
			// it stays reachable for as long as the element exists.
			Infragistics.Controls.Primitives.CustomCursorHelper cursorHelper = new Controls.Primitives.CustomCursorHelper(this._dragCaptureElement, true);

			SpreadsheetCursorManager.InitializeCursorHelper(cursor, cursorHelper);

			this._dragCaptureElement.Tag = cursorHelper;
			this._panel.Children.Add(this._dragCaptureElement);

            // wire handlers before capturing so we don't miss anything
            this._dragCaptureElement.MouseUp += new MouseButtonEventHandler(OnElementDragMouseUp);
            this._dragCaptureElement.LostMouseCapture+=new MouseEventHandler(OnElementDragLostCapture);
            this._dragCaptureElement.MouseMove += new MouseEventHandler(OnElementDragMouseMove);

            // This element becomes the one that CancelElementDragOverride later detaches and
            // removes.
            return this._dragCaptureElement.CaptureMouse();
        } 
        #endregion // StartDragOverride

        #region TabAreaBackground

        #region ArrangeTabAreaBackground
        protected override void ArrangeTabAreaBackground(Rect rect)
        {
            this._tabAreaBackground.Arrange(rect);
        }
        #endregion // ArrangeTabAreaBackground

        #region RemoveTabAreaBackground
        protected override void RemoveTabAreaBackground()
        {
            this.RemoveElement(ref this._tabAreaBackground);
        }
        #endregion // RemoveTabAreaBackground

        #region CreateTabAreaBackground
        /// <summary>
        /// ZIndex 225 puts the background above the header containers at 200 and below the tab area
        /// border at 250; the fill binding is applied once the rectangle exists.
        /// </summary>
        protected override void CreateTabAreaBackground()
        {
            this._tabAreaBackground = new Rectangle();
            this._tabAreaBackground.UseLayoutRounding = true;
            this._tabAreaBackground.SetValue(Panel.ZIndexProperty, 225);
            this._panel.Children.Add(this._tabAreaBackground);
            this.BindTabAreaBackground();
        }
        #endregion // CreateTabAreaBackground

        #region MeasureTabAreaBackground
        protected override void MeasureTabAreaBackground(Size size)
        {
            this._tabAreaBackground.Measure(size);
        }
        #endregion // MeasureTabAreaBackground 

        #endregion // TabAreaBackground

        #region TabAreaBorder

        #region ArrangeTabAreaBorder
        protected override void ArrangeTabAreaBorder(Rect rect)
        {
            this._tabAreaBorder.Arrange(rect);
        }
        #endregion // ArrangeTabAreaBorder

        #region MeasureTabAreaBorder
        protected override void MeasureTabAreaBorder(Size size)
        {
            this._tabAreaBorder.Measure(size);
        } 
        #endregion // MeasureTabAreaBorder

        #region RemoveTabAreaBorder
        protected override void RemoveTabAreaBorder()
        {
            this.RemoveElement(ref this._tabAreaBorder);
        }
        #endregion // RemoveTabAreaBorder

        #region CreateTabAreaBorder
        protected override void CreateTabAreaBorder()
        {
            // Layout rounding keeps the thin border on whole pixels.
            this._tabAreaBorder = new Rectangle();
            this._tabAreaBorder.UseLayoutRounding = true;

            // size the border by the dpi scale factor
            this._tabAreaBorder.Height = this.PixelConverter.LogicalToDevicePixelFactor;
            
            this._tabAreaBorder.SetValue(Panel.ZIndexProperty, 250);
            this._panel.Children.Add(this._tabAreaBorder);
            this.BindTabAreaBorder();
        }
        #endregion // CreateTabAreaBorder

        #region PreferredTabAreaBorderHeight
        protected override double PreferredTabAreaBorderHeight
        {
            get { return this._tabAreaBorder.StrokeThickness; }
        } 
        #endregion // PreferredTabAreaBorderHeight 

        #endregion // TabAreaBorder

        #region TabItemArea

        #region ArrangeTabItemArea
        protected override void ArrangeTabItemArea(Rect rect)
        {
            this._tabItemArea.Arrange(rect);
        }
        #endregion // ArrangeTabItemArea 

        #region MeasureTabItemArea
        protected override void MeasureTabItemArea(Size size)
        {
            this._tabItemArea.Measure(size);
        } 

        #endregion // MeasureTabItemArea

        #region PreferredTabItemAreaWidth
        /// <summary>
        /// Returns 0 when the tab item area is absent, so the base can lay out without it.
        /// </summary>
        protected override double PreferredTabItemAreaWidth 
        {
            get { return this._tabItemArea == null ? 0 : this._tabItemArea.DesiredSize.Width; }
        } 
        #endregion // PreferredTabItemAreaWidth 

        #region PreferredTabItemAreaHeight
        protected override double PreferredTabItemAreaHeight 
        {
            get { return this._tabItemArea == null ? 0 : this._tabItemArea.DesiredSize.Height; }
        } 
        #endregion // PreferredTabItemAreaHeight

        #region RemoveTabItemArea
        /// <summary>
        /// The area is kept in a local because RemoveElement sets the field to null; its tab
        /// manager and provider are then cleared so the removed area holds no references to them.
        /// </summary>
        protected override void RemoveTabItemArea()
        {
            SpreadsheetTabItemArea area = this._tabItemArea;
            this.RemoveElement(ref this._tabItemArea);
            area.TabManager = null;
            area.ResourceProvider = null;
        }
        #endregion // RemoveTabItemArea

        #region CreateTabItemArea
        /// <summary>
        /// The new area takes the current tab manager and provider; later changes reach it through
        /// OnTabManagerChanged and the ResourceProvider setter.
        /// </summary>
        protected override void CreateTabItemArea()
        {
            this._tabItemArea = new SpreadsheetTabItemArea();
            this._tabItemArea.UseLayoutRounding = true;
            this._tabItemArea.TabManager = this.TabManager;
            this._tabItemArea.ResourceProvider = this._resourceProvider;
            this._tabItemArea.SetValue(Panel.ZIndexProperty, ZIndex_TabArea);
            this._panel.Children.Add(this._tabItemArea);
        }
        #endregion // CreateTabItemArea 

        #endregion // TabItemArea

        #region TabItemAreaSplitter

        #region ArrangeTabItemAreaSplitter
        protected override void ArrangeTabItemAreaSplitter(Rect rect)
        {
            this._tabItemAreaSplitter.Arrange(rect);
        }
        #endregion // ArrangeTabItemAreaSplitter

        #region RemoveTabItemAreaSplitter
        protected override void RemoveTabItemAreaSplitter()
        {
            this.RemoveElement(ref this._tabItemAreaSplitter);
        }
        #endregion // RemoveTabItemAreaSplitter

        #region CreateTabItemAreaSplitter
        /// <summary>
        /// The splitter takes the provider that is current now; it sits at ZIndex_TabAreaSplitter.
        /// </summary>
        protected override void CreateTabItemAreaSplitter()
        {
            _tabItemAreaSplitter = new SpreadsheetTabItemAreaSplitter();
            Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(this._tabItemAreaSplitter, this._resourceProvider);
			this._tabItemAreaSplitter.SetValue(Panel.ZIndexProperty, ZIndex_TabAreaSplitter);
            this._panel.Children.Add(this._tabItemAreaSplitter);
        } 
        #endregion // CreateTabItemAreaSplitter

        #region MeasureTabItemAreaSplitter
        protected override void MeasureTabItemAreaSplitter(Size size)
        {
            this._tabItemAreaSplitter.Measure(size);
        }
        #endregion // MeasureTabItemAreaSplitter 

        #region PreferredTabItemAreaSplitterHeight
        protected override double PreferredTabItemAreaSplitterHeight 
        {
            // Returns 0 when the splitter is absent.
            get { return this._tabItemAreaSplitter == null ? 0 : this._tabItemAreaSplitter.DesiredSize.Height; }
        } 
        #endregion // PreferredTabItemAreaSplitterHeight

        #region PreferredTabItemAreaSplitterWidth
        protected override double PreferredTabItemAreaSplitterWidth 
        { 
            get { return this._tabItemAreaSplitter == null ? 0 : this._tabItemAreaSplitter.DesiredSize.Width; }
        } 
        #endregion // PreferredTabItemAreaSplitterWidth 
    
        #endregion // TabItemAreaSplitter

        #region TransformPointFromPanel
        /// <summary>
        /// Maps a point from panel coordinates into the pane container's own coordinates, which
        /// include any transform on the container.
        /// </summary>
        protected override Point TransformPointFromPanel(SheetLayerInfo<SpreadsheetPane> paneLayer, Point panelPoint)
        {
            return this._panel.TransformToDescendant(paneLayer.LayerContainer.ToView())
                .Transform( panelPoint );
        }
        #endregion //TransformPointFromPanel

        #region TransformPointFromControl
        /// <summary>
        /// Maps a point from the spreadsheet control's coordinates into the panel's. Any exception,
        /// such as when the panel is not a visual descendant of the control, returns the point
        /// unchanged.
        /// </summary>
        protected override Point TransformPointFromControl(Point controlPoint)
        {
            var ss = Spreadsheet.ToPublic();

            try
            {
                return ss.TransformToDescendant(this._panel)
                .Transform(controlPoint);
            }
            catch {
                // no transform is available so use the point as is
                return controlPoint;
            }
        } 
        #endregion // TransformPointFromControl

        #region TransformPointFromPaneLayer
        /// <summary>
        /// Same mapping as the pane overload, for header containers of scroll regions.
        /// </summary>
        protected override Point TransformPointFromPanel(SheetLayerInfo<SpreadsheetScrollRegion> paneLayer, Point panelPoint)
        {
            return this._panel.TransformToDescendant(paneLayer.LayerContainer.ToView())
                .Transform( panelPoint );
        }
        #endregion //TransformPointFromPaneLayer

        #region TransformBoundsToPanel
        /// <summary>
        /// The reverse direction: bounds in the pane container's coordinates are mapped up to the
        /// panel, and TransformBounds returns the axis-aligned box around the transformed rect.
        /// </summary>
        protected override Rect TransformBoundsToPanel(SheetLayerInfo<SpreadsheetPane> paneLayer, Rect panelPanelBounds)
        {
            return paneLayer.LayerContainer.ToView()
                .TransformToAncestor(this._panel)
                .TransformBounds(panelPanelBounds);
        }
        #endregion //TransformBoundsToPanel

        #region TransformPointToPanel
        /// <summary>
        /// Point version of TransformBoundsToPanel, mapping from the pane container up to the
        /// panel.
        /// </summary>
        protected override Point TransformPointToPanel(SheetLayerInfo<SpreadsheetPane> paneLayer, Point panelPanelPoint)
        {
            return paneLayer.LayerContainer.ToView()
                .TransformToAncestor(this._panel)
                .Transform(panelPanelPoint);
        } 
        #endregion //TransformPointToPanel
        #endregion // Base Class Properties Overrides
    }
    #endregion // WpfSpreadsheetAreaLayoutManager

}
