' Hosts the report design surface, with the white page and the report element placed at
' PageXOffset and PageYOffset. A press goes through FindMoveableObject to find the design element
' under the cursor. It then updates SelectedObjects and picks an available action: drag, one of
' eight handle resizes, an area resize or none. While the left button is held, moves only reshape
' the move mask as a preview; the button up applies the same offset from the press point to the
' real objects and raises UIElementChanged. Drops, in-place text editing and rubber-band area
' selection are handled here as well, and all of them report to the host through events.
Option Explicit On
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Input
Imports System.Windows.Shapes
Imports System.Collections.Generic
Imports Tortenix.Insight.ReportDesignControls

Namespace ReportDesignControls
''' <summary>
''' The action state machine lives in two fields: m_ActionAvailable is chosen on button down from
''' what was hit, and m_ActionInProgress takes the same value on the first move with the left button
''' held. Only m_ActionInProgress drives the commit on button up. CreateDesignSurface must run after
''' Design is set and before any mouse input, because the mouse handlers use ReportUIMoveMask and
''' SelectAreaRectangle without checking for Nothing.
''' </summary>
Public Class DesignUICanvas
    Inherits Canvas

    'MOUSE BUTTONS:
    'You can't solve the problem of handling both mouse buttons in the PrevireMouseRightButton.
    'A right or left mouse button click is detected by clicking the button down and up WITHOUT
    'moving the mouse in between. This means that either the mouse down or mouse up can be handled
    'and action taken, but action can't be taken on both events in both routines because the mouse 
    'stays where it is between the up/downs.


#Region " Constructor and Drop Handler "

    ''' <summary>
    ''' Only calls the base constructor; the canvas stays empty until CreateDesignSurface builds the
    ''' page and its elements.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Vertical distance from the canvas top to the page. It places the page and report element,
    ''' and it is part of the top clamp when dragging top-aligned objects. Example: with a TopMargin
    ''' of 40, a top-aligned object cannot be dropped above canvas Y 90.
    ''' </summary>
    Public Const PageYOffset As Short = 50

    ''' <summary>
    ''' Created lazily by the UIEditText property. CreateDesignSurface sets it back to Nothing along
    ''' with clearing Children, so the next access makes a new box and adds it to the new child set.
    ''' </summary>
    Private WithEvents m_UIEditText As TextBox
    ''' <summary>
    ''' Scratch list filled by GetHitTestResult during a canvas-wide hit test and read back by
    ''' FindMoveableObject. It is cleared at the start of every FindMoveableObject call, so results
    ''' never carry over between presses or drops.
    ''' </summary>
    Private hitResultsList As List(Of Object) = New List(Of Object)

    ''' <summary>
    ''' ReportUIReport covers the whole page at the page offsets; CompleteReportDesign may stretch
    ''' its Height, together with ReportUIPage's, for subreports or tall content.
    ''' </summary>
    Public ReportUIReport As DesignUIReport
    Public ReportUIPage As Rectangle
    ''' <summary>
    ''' Rubber-band rectangle shown while an area select is in progress. Its canvas Left, Top, Width
    ''' and Height are read back by SelectDisplayObjectInRectangle to decide which display objects
    ''' to select.
    ''' </summary>
    Private SelectAreaRectangle As Rectangle

    ''' <summary>
    ''' Press point in canvas coordinates. Every drag and resize offset, in both the move preview
    ''' and the commit on button up, is measured from this point rather than from the previous move.
    ''' The mask is therefore redrawn for the full offset each time.
    ''' </summary>
    Private m_origCursorLocation As Point
    ''' <summary>
    ''' m_ActionInProgress is reset to None on every press, set on the first qualifying move, and
    ''' read on button up. m_ActionAvailable is set on a press that hits a design element and is
    ''' cleared by ActionComplete.
    ''' </summary>
    Private m_ActionInProgress As MouseActionEnum
    Private m_ActionAvailable As MouseActionEnum

    ''' <summary>
    ''' Created lazily by the SelectedObjects property; reading it through the property guarantees
    ''' it is never Nothing.
    ''' </summary>
    Private m_SelectedObjects As List(Of DesignUIBase)
    ''' <summary>
    ''' Preview outline that drag and resize moves adjust instead of the real objects;
    ''' CreateDesignSurface creates it with this canvas as its parent.
    ''' </summary>
    Private m_ReportUIMoveMask As DesignUIMoveMask

    ''' <summary>
    ''' Report definition supplying page size, margins, areas and bands. It must be assigned before
    ''' CreateDesignSurface, which reads the page size, and before any drag commit, which reads the
    ''' margins.
    ''' </summary>
    Private m_Design As InsightReportBase
    Private m_DesignAreaType As DesignAreaTypeEnum = DesignAreaTypeEnum.Report 'Flag to prevent multiple occurences of a Report Header or Footer

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised once as a change starts, either on the first move of a drag or resize or on a
    ''' double-click that will request text editing, so listeners see the objects before they
    ''' change. UIElementChanged follows once per selected object from ActionComplete.
    ''' </summary>
    Public Event UIElementAboutToChange(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event UIElementSelected(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)
    Public Event UIElementChanged(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementChanged_EventArgs)
    ''' <summary>
    ''' Both drop events carry the dragged data as an Object array. UIElementDropped gives a target
    ''' element and a point relative to it; UIElementDroppedIntoText gives the text field and that
    ''' field's top-left on this canvas.
    ''' </summary>
    Public Event UIElementDropped(ByVal Sender As Object, ByVal e As DesignUICanvas_UIDropped_EventArgs)
    Public Event UIElementDroppedIntoText(ByVal Sender As Object, ByVal e As DesignUICanvas_UIDropped_EventArgs)
    ''' <summary>
    ''' RequestEditText fires on the button up that follows a double-click on a single text field.
    ''' CompleteEditText fires when the edit box loses focus.
    ''' </summary>
    Public Event RequestEditText(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event CompleteEditText(ByVal Sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised for every mouse move over the canvas, whatever the button state, with the original
    ''' event arguments.
    ''' </summary>
    Public Event UIElementMouseOver(ByVal Sender As Object, ByVal e As MouseEventArgs)

#End Region

#Region " Properties "

    ''' <summary>
    ''' Reads the live keyboard state through My.Computer.Keyboard at the moment of the call, not
    ''' the modifier state recorded with the mouse event being handled.
    ''' </summary>
    Private ReadOnly Property CtrlKeyDown() As Boolean
        Get
            If My.Computer.Keyboard.CtrlKeyDown Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property ReportUIMoveMask() As DesignUIMoveMask
        Get
            Return m_ReportUIMoveMask
        End Get
        Set(ByVal Value As DesignUIMoveMask)
            m_ReportUIMoveMask = Value
        End Set
    End Property

    ''' <summary>
    ''' Horizontal distance from the canvas left to the page. CreateDesignSurface reads it when
    ''' placing the page, so it must be set before that call; changing it later does not move
    ''' existing elements. It also offsets the left-margin clamp when dragging left-aligned objects.
    ''' </summary>
    Public Property PageXOffset As Short

    ''' <summary>
    ''' Creates the edit box on first use, hidden and wrapping, adds it to Children and wires
    ''' LostFocus so that losing focus ends the edit. Later calls return the same box until
    ''' CreateDesignSurface clears it.
    ''' </summary>
    Public ReadOnly Property UIEditText() As TextBox
        Get
            If m_UIEditText Is Nothing Then
                m_UIEditText = New TextBox
                m_UIEditText.Visibility = Visibility.Hidden
                m_UIEditText.TextWrapping = TextWrapping.WrapWithOverflow
                Me.Children.Add(m_UIEditText)
                AddHandler m_UIEditText.LostFocus, AddressOf UIEditText_LostFocus
            End If
            Return m_UIEditText
        End Get
    End Property

    ''' <summary>
    ''' Returns the live list, so callers that add or remove items change the canvas selection
    ''' directly, without updating the Selected flags or the move mask.
    ''' </summary>
    Public ReadOnly Property SelectedObjects() As List(Of DesignUIBase)
        Get
            If m_SelectedObjects Is Nothing Then m_SelectedObjects = New List(Of DesignUIBase)
            Return m_SelectedObjects
        End Get
    End Property

    ''' <summary>
    ''' The first pass returns the exact runtime type when every selected object shares it; the
    ''' uninitialised commonType starts as Nothing. If the types differ, a second pass maps display
    ''' objects, areas, bands and reports all to DesignUIBase. Example: a DesignUIBand and a
    ''' DesignUIDisplayObject give Nothing in the first pass and DesignUIBase in the second. An
    ''' empty selection returns Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedObjectsCommonClassType() As Type
        Get
            Dim commonType As Type
            For Each designUI As DesignUIBase In SelectedObjects
                Dim objType As Type = designUI.GetType
                If commonType Is Nothing Then
                    commonType = objType
                Else
                    If Not commonType Is objType Then
                        commonType = Nothing
                        Exit For
                    End If
                End If
            Next
            If commonType Is Nothing Then
                For Each designUI As DesignUIBase In SelectedObjects
                    Dim objType As Type = Nothing
                    If TypeOf designUI Is DesignUIDisplayObject Then
                        objType = GetType(DesignUIBase)
                    ElseIf TypeOf designUI Is DesignUIArea Then
                        objType = GetType(DesignUIBase)
                    ElseIf TypeOf designUI Is DesignUIBand Then
                        objType = GetType(DesignUIBase)
                    ElseIf TypeOf designUI Is DesignUIReport Then
                        objType = GetType(DesignUIBase)
                    End If
                    If commonType Is Nothing Then
                        commonType = objType
                    Else
                        If Not commonType Is objType Then
                            commonType = Nothing
                            Exit For
                        End If
                    End If
                Next
            End If
            Return commonType
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing as soon as any selected object is not a display object, and also for an
    ''' empty selection. If every DisplayObject has the same runtime type, that type is returned.
    ''' Otherwise GetType(DisplayObject) acts as a marker for a second pass, which asks each
    ''' DisplayObject for GetCommonClassType and returns it only if all of them agree.
    ''' </summary>
    Public ReadOnly Property SelectedObjectsCommonDisplayObjectType() As Type
        Get
            Dim commonType As Type
            For Each designUI As DesignUIBase In SelectedObjects      'Determine if all the selected objects are display objects of the same type
                If TypeOf designUI Is DesignUIDisplayObject Then
                    Dim displayUI As DesignUIDisplayObject = CType(designUI, DesignUIDisplayObject)
                    If commonType Is Nothing Then
                        commonType = displayUI.DisplayObject.GetType
                    Else
                        If commonType IsNot displayUI.DisplayObject.GetType Then
                            commonType = GetType(DisplayObject)
                            Exit For
                        End If
                    End If
                Else
                    Return Nothing
                End If
            Next designUI
            If commonType Is GetType(DisplayObject) Then        'If the display objects are different types then all find one thing in common with all 
                For Each designUI As DesignUIBase In SelectedObjects
                    If TypeOf designUI Is DesignUIDisplayObject Then
                        Dim displayUI As DesignUIDisplayObject = CType(designUI, DesignUIDisplayObject)
                        If commonType Is GetType(DisplayObject) Then
                            ' The marker is replaced by the first object's common class type, and
                            ' each later object must match it or the result becomes Nothing.
                            commonType = displayUI.DisplayObject.GetCommonClassType
                        Else
                            If commonType IsNot displayUI.DisplayObject.GetCommonClassType Then
                                commonType = Nothing
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            Return commonType
        End Get
    End Property

    Public Property Design() As InsightReportBase
        Get
            Return m_Design
        End Get
        Set(ByVal Value As InsightReportBase)
            m_Design = Value
        End Set
    End Property

    Public Property DesignAreaType() As DesignAreaTypeEnum
        Get
            Return m_DesignAreaType
        End Get
        Set(ByVal Value As DesignAreaTypeEnum)
            m_DesignAreaType = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes m_origCursorLocation, which is updated on each button press and on each drop that
    ''' does not land directly on a subarea.
    ''' </summary>
    Public ReadOnly Property MouseClickPoint() As Point
        Get
            Return m_origCursorLocation
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Rebuilds the surface from Design. Everything previously on the canvas is discarded,
    ''' including the edit box and the old rubber band, so a second call gives a fresh surface.
    ''' SelectedObjects itself is not cleared here.
    ''' </summary>
    Public Sub CreateDesignSurface()
        SnapsToDevicePixels = True
        AllowDrop = True
        Canvas.SetLeft(Me, 0)
        Canvas.SetTop(Me, 0)
        VerticalAlignment = VerticalAlignment.Top
        HorizontalAlignment = HorizontalAlignment.Left
        Background = Brushes.LightYellow
        m_UIEditText = Nothing
        ' Resetting m_UIEditText before clearing matters: the old box is removed here, and the
        ' property only adds a new box when the field is Nothing.
        Children.Clear()

        'Create the Move Mask. The parent of the move mask must be the same as the object being selected
        ReportUIMoveMask = New DesignUIMoveMask(Me)

        ' The page rectangle gives the white paper background and sits at the same offsets as
        ' ReportUIReport, so the two overlap exactly.
        ReportUIPage = New Rectangle
        ReportUIPage.Width = Design.PageWidth
        ReportUIPage.Height = Design.PageHeight
        ReportUIPage.Fill = Brushes.White
        Children.Add(ReportUIPage)
        Canvas.SetLeft(ReportUIPage, PageXOffset)
        Canvas.SetTop(ReportUIPage, PageYOffset)

        ReportUIReport = New DesignUIReport(Me, Me, Design)
        ReportUIReport.Width = Design.PageWidth
        ReportUIReport.Height = Design.PageHeight
        ReportUIReport.Name = "__ReportName"
        Canvas.SetLeft(ReportUIReport, PageXOffset)
        Canvas.SetTop(ReportUIReport, PageYOffset)
        ' Only full reports can carry a watermark. The cast to InsightReport is reached only when
        ' isReport is True, because AndAlso stops after a False first operand.
        If Design.isReport AndAlso CType(Design, InsightReport).Watermark <> "" Then
            Dim watermark As TextBlock = CreateWatermark(CType(Design, InsightReport).Watermark, Design.UseableWidth, Design.UseableHeight)
            Children.Add(watermark)
            ' The watermark sits 200 units right of the page's left edge, but its top of 150 is
            ' measured from the canvas top, not from PageYOffset.
            Canvas.SetLeft(watermark, PageXOffset + 200)
            Canvas.SetTop(watermark, 150)
        End If

        ' The canvas is sized to the page plus its left and top offsets, with no extra space to
        ' the right or below. Example: PageXOffset 20 with an 816 by 1056 page gives an 836 by
        ' 1106 canvas.
        Width = PageXOffset + Design.PageWidth
        Height = PageYOffset + Design.PageHeight

        ' Added last and hidden; OnPreviewMouseMove shows and resizes it during an area select,
        ' and BringToFront lifts it above the design elements.
        SelectAreaRectangle = New Rectangle
        SelectAreaRectangle.Visibility = Visibility.Hidden
        SelectAreaRectangle.Fill = Brushes.Tomato
        SelectAreaRectangle.Opacity = 0.5
        Children.Add(SelectAreaRectangle)
    End Sub

    ''' <summary>
    ''' Meant to be called once the report's elements are in place. Bringing each display object
    ''' forward in turn leaves all of them above areas and bands, stacked in the order they appear
    ''' in Children.
    ''' </summary>
    Public Sub CompleteReportDesign(ByVal RequiredHeight As Integer)        'Move DesignUI objects to the front of the Z-Order
        For Each childElement As UIElement In Children                      'Selection handles are moved to the front at selection event handler
            If TypeOf childElement Is DesignUIDisplayObject Then BringToFront(childElement)   'so don't do them now      
        Next

        ' Subreports always take RequiredHeight, even when it is smaller. Full reports only grow,
        ' when RequiredHeight exceeds UseableHeight. The canvas Height set by CreateDesignSurface
        ' is not changed here.
        If Design.isSubReport Or RequiredHeight > Design.UseableHeight Then     'Change the height of the display for subreports
            ReportUIReport.Height = RequiredHeight
            ReportUIPage.Height = RequiredHeight
        End If
    End Sub

    ''' <summary>
    ''' Positions and shows the shared edit box over an element. Field is kept in Tag: the button-up
    ''' commit compares selected objects with it to keep the box aligned after a resize. LostFocus
    ''' passes it to BringToFront, which throws unless it is a child of this canvas.
    ''' </summary>
    Public Sub ShowEditText(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Text As String, ByVal Field As Object)
        UIEditText.Width = Width
        UIEditText.Height = Height
        UIEditText.BorderBrush = Brushes.Black
        UIEditText.Background = Brushes.White
        UIEditText.AcceptsReturn = True
        UIEditText.Text = Text
        UIEditText.Visibility = Visibility.Visible
        UIEditText.Tag = Field                              'A reference to the selected object
        Canvas.SetLeft(UIEditText, Left)
        Canvas.SetTop(UIEditText, Top)
        BringToFront(UIEditText)
        ' Focus is taken last, after the box is visible and on top. When focus later moves away,
        ' UIEditText_LostFocus hides the box and raises CompleteEditText.
        UIEditText.Focus()
    End Sub

    ''' <summary>
    ''' Selects an element from code. With Ctrl held, a display object is added to the selection,
    ''' except that a selection starting with a non-display element is cleared first. Without Ctrl,
    ''' or for any other element, the selection is replaced. Unlike MouseButtonDown, it neither
    ''' redraws the move mask nor raises UIElementSelected.
    ''' </summary>
    Public Sub SelectUIElement(ByVal SelectedUIElement As DesignUIBase)
        m_ActionInProgress = MouseActionEnum.None
        If Not CtrlKeyDown Or Not TypeOf SelectedUIElement Is DesignUIDisplayObject Then          'If Ctrl Key doesn't it's a new selection and clear SelectedObjects 
            For Each designUI As DesignUIBase In SelectedObjects
                designUI.Selected = False
            Next
            SelectedObjects.Clear()
        Else
            ' A nonzero Count is treated as True here.
            If TypeOf SelectedUIElement Is DesignUIDisplayObject And SelectedObjects.Count Then     'If you are adding to a selection then don't add a category or 
                If Not TypeOf SelectedObjects(0) Is DesignUIDisplayObject Then          'Band or subarea to a list of display objects 
                    For Each designUI As DesignUIBase In SelectedObjects
                        designUI.Selected = False
                    Next
                    SelectedObjects.Clear()
                End If
            End If
        End If
        SelectedUIElement.Selected = True
        SelectedObjects.Add(SelectedUIElement)
    End Sub

    ''' <summary>
    ''' Renumbers the z-index of visible children in Children order, starting at 1; hidden and
    ''' collapsed children keep their current value. Interlocked.Increment returns the incremented
    ''' value, which is always the larger argument to Math.Max. Example: children that are visible,
    ''' hidden, visible get 1, unchanged, 2.
    ''' </summary>
    Private Sub ResetZOrder()
        Dim nextZIndex As Integer = 0
        For zindex As Integer = 0 To Children.Count - 1
            If Children(zindex).Visibility = Visibility.Visible Then
                Canvas.SetZIndex(Children(zindex), Math.Max(System.Threading.Interlocked.Increment(nextZIndex), nextZIndex - 1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves one child to the front or the back and shifts the others by one so their relative
    ''' order is kept. To the front, firstZIndex ends as the count of non-collapsed children minus
    ''' one (hidden ones still count). The element takes that value, and children that were above it
    ''' drop by one. To the back, the element takes 0 and children below it rise by one. Example:
    ''' with four visible children at 0 to 3, bringing the one at 1 forward gives it 3, and those at
    ''' 2 and 3 become 1 and 2.
    ''' </summary>
    Private Sub UpdateZOrder(ByVal element As UIElement, ByVal moveToFront As Boolean)
        ' Both guards throw before any z-index changes, so a Nothing or foreign element leaves the
        ' canvas untouched.
        If element Is Nothing Then Throw New ArgumentNullException("element")
        If Not Children.Contains(element) Then Throw New ArgumentException("Must be a child element of the Canvas.", "element")
        Dim firstZIndex As Integer = -1                                                 'Find the Z-Index of the first non-collapsed element
        If moveToFront Then
            For Each child As UIElement In Children
                If child.Visibility <> Visibility.Collapsed Then System.Threading.Interlocked.Increment(firstZIndex)
            Next
        Else
            firstZIndex = 0
        End If
        ' delta is +1 whenever firstZIndex is 0, as for every send to back, and -1 otherwise.
        Dim delta As Integer = CInt(IIf(firstZIndex = 0, 1, -1))            'this will increment or decrement the z-index based on this command
        Dim elementOldIndex As Integer = Canvas.GetZIndex(element)
        For Each child As UIElement In Children                         'loop through all the children
            If child Is element Then
                Canvas.SetZIndex(element, firstZIndex)
            Else
                Dim zIndex As Integer = Canvas.GetZIndex(child)
                ' only need to adjust zindexes that were in front of the element if bringing to
                ' front; only those behind it if pushing to back
                If (moveToFront AndAlso elementOldIndex < zIndex) OrElse (Not moveToFront AndAlso zIndex < elementOldIndex) Then
                    Canvas.SetZIndex(child, zIndex + delta)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ends a drag or resize. The selected objects are copied to a separate list first, so handlers
    ''' of UIElementChanged can change SelectedObjects without breaking the loop. Afterwards the
    ''' mask outline is cleared and both action fields return to None.
    ''' </summary>
    Private Sub ActionComplete()
        Dim ChangedObjects As New List(Of UIElement)
        For Each designUI As UIElement In SelectedObjects
            ChangedObjects.Add(designUI)
        Next
        For Each designUI As UIElement In ChangedObjects
            RaiseEvent UIElementChanged(Me, New DesignUICanvas_UIElementChanged_EventArgs(CType(designUI, UIElement)))
        Next designUI
        ReportUIMoveMask.OutlineUnSelected()
        m_ActionInProgress = MouseActionEnum.None
        m_ActionAvailable = MouseActionEnum.None
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Walks up from the element the input came from until it reaches a DesignUIBase or
    ''' DesignUIMapSection, and returns that element. The walk uses the visual tree, or the logical
    ''' tree for non-visual elements, and returns Nothing when it runs out of parents. Rectangle
    ''' shapes get special handling so that a press inside a rectangle can reach the object beneath
    ''' it.
    ''' </summary>
    Private Function FindMoveableObject(ByVal HitElement As DependencyObject, ByVal origCursorLocation As Point) As UIElement
        hitResultsList.Clear()
        While HitElement IsNot Nothing
            If TypeOf HitElement Is DesignUIBase Or TypeOf HitElement Is DesignUIMapSection Then
                ' Find the DesignUI object by Hit Testing to the last item in the stack
                If TypeOf HitElement Is DesignUIDisplayObject Then
                    ' For a rectangle shape, a canvas-wide hit test collects every DesignUIBase or
                    ' DesignUIMapSection under the point, which WPF reports from topmost down.
                    If TypeOf CType(HitElement, DesignUIDisplayObject).DisplayObject Is BasicShape Then       'If is a rectangle then hit the display object behind it
                        If CType(CType(HitElement, DesignUIDisplayObject).DisplayObject, BasicShape).ShapeType = ReportTypes.ShapeTypeEnum.Rectangle Then
                            VisualTreeHelper.HitTest(Me, Nothing, AddressOf GetHitTestResult, New PointHitTestParameters(origCursorLocation))
                            If hitResultsList.Count > 0 Then
                                ' Each match reassigns HitElement, so the last qualifying item in
                                ' hit-test order wins. With none, the rectangle itself stays.
                                Dim hitRectangle As DependencyObject = HitElement
                                HitElement = Nothing
                                ' Rules for each hit: a rectangle is chosen only when the point is
                                ' on its 2-unit border band; any other basic shape is always
                                ' chosen; other display objects are chosen only if nothing has
                                ' been chosen yet. Hits that are not display objects are skipped.
                                For Each hitItem As UIElement In hitResultsList
                                    If TypeOf hitItem Is DesignUIDisplayObject Then
                                        If TypeOf CType(hitItem, DesignUIDisplayObject).DisplayObject Is BasicShape Then
                                            If CType(CType(hitItem, DesignUIDisplayObject).DisplayObject, BasicShape).ShapeType = ReportTypes.ShapeTypeEnum.Rectangle Then
                                                ' CInt rounds to the nearest integer. A Left or Top
                                                ' that was never set returns NaN, so the item's
                                                ' position on this canvas is used instead.
                                                Dim left As Integer = CInt(If(Double.IsNaN(Canvas.GetLeft(hitItem)), hitItem.TranslatePoint(New Point(0, 0), Me).X, Canvas.GetLeft(hitItem)))     'Left and Top are Doubles which get unpredettable answers for code line below. Force to Int
                                                Dim top As Integer = CInt(If(Double.IsNaN(Canvas.GetTop(hitItem)), hitItem.TranslatePoint(New Point(0, 0), Me).Y, Canvas.GetTop(hitItem)))
                                                Dim objectRectangle As New Rect(left, top, CType(CType(hitItem, DesignUIDisplayObject).DisplayObject, BasicShape).Width, CType(CType(hitItem, DesignUIDisplayObject).DisplayObject, BasicShape).Height)
                                                ' Example: a rectangle at 100,100 sized 50 by 40
                                                ' shrinks to 102,102 sized 46 by 36. A press at
                                                ' 101,120 lies outside that, on the border, and
                                                ' picks the rectangle; a press at 120,120 lies
                                                ' inside and lets an object beneath be chosen.
                                                objectRectangle.Inflate(-2, -2)         'In the rectangle  deflate the rectangle so that the background rectangle underneath is detected
                                                If Not objectRectangle.Contains(origCursorLocation) Then HitElement = CType(hitItem, UIElement)
                                            Else
                                                HitElement = CType(hitItem, UIElement)  'Is a vertical line so allow the line to be selected.
                                            End If
                                        Else
                                            If HitElement Is Nothing Then HitElement = CType(hitItem, UIElement)
                                        End If
                                    End If
                                Next hitItem
                                ' If no hit qualified, the rectangle that started the search is
                                ' kept, so the press still resolves to an element.
                                If HitElement Is Nothing Then HitElement = hitRectangle
                            End If
                        End If
                    End If
                End If
                ' Reaching any DesignUIBase or DesignUIMapSection ends the walk, whether or not
                ' the rectangle search ran.
                Exit While
            ElseIf TypeOf HitElement Is Visual Then
                ' Visual parents are followed where they exist; LogicalTreeHelper covers content
                ' elements that are not Visuals.
                HitElement = VisualTreeHelper.GetParent(HitElement)
            Else
                HitElement = LogicalTreeHelper.GetParent(HitElement)
            End If
        End While
        Return CType(HitElement, UIElement)
    End Function

    ''' <summary>
    ''' Callback for VisualTreeHelper.HitTest. It keeps only hits whose visual is itself a
    ''' DesignUIBase or DesignUIMapSection, and parts inside those elements are not walked up.
    ''' Returning Continue lets the test go on, so every such element under the point is collected.
    ''' </summary>
    Public Function GetHitTestResult(ByVal result As HitTestResult) As HitTestResultBehavior         'Called after Hit Testing function called. Stores the hit result into a list.
        If TypeOf result.VisualHit Is DesignUIBase Or TypeOf result.VisualHit Is DesignUIMapSection Then hitResultsList.Add(result.VisualHit)
        Return HitTestResultBehavior.Continue
    End Function

    ''' <summary>
    ''' Both BringToFront and SendToBack go through UpdateZOrder, so they throw for Nothing or for
    ''' an element that is not a child of this canvas.
    ''' </summary>
    Protected Friend Overloads Sub BringToFront(ByVal element As UIElement)
        UpdateZOrder(element, True)
    End Sub

    Private Sub SendToBack(ByVal element As UIElement)
        UpdateZOrder(element, False)
    End Sub

    Private Sub DesignUICanvas_PreviewMouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles Me.PreviewMouseMove
        RaiseEvent UIElementMouseOver(Me, e)
    End Sub

#End Region

#Region " Previews Events "

    ''' <summary>
    ''' The right button runs the same selection logic as the left, and the event is then always
    ''' marked handled, so no element beneath receives the right press. Drag and resize moves check
    ''' only the left button, so a right press alone selects an element but never moves it.
    ''' </summary>
    Protected Overrides Sub OnPreviewMouseRightButtonDown(ByVal e As System.Windows.Input.MouseButtonEventArgs)
        MyBase.OnPreviewMouseRightButtonDown(e)
        MouseButtonDown(e)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The left press is marked handled only when MouseButtonDown hits a design element that is not
    ''' template locked; otherwise it continues on to the element under the cursor.
    ''' </summary>
    Protected Overrides Sub OnPreviewMouseLeftButtonDown(ByVal e As System.Windows.Input.MouseButtonEventArgs)
        MyBase.OnPreviewMouseLeftButtonDown(e)
        MouseButtonDown(e)
    End Sub

    ''' <summary>
    ''' Runs on every press. It resolves the element under the cursor and swaps a map section for
    ''' the report section it stands for. It then updates SelectedObjects according to Ctrl and the
    ''' current selection, and chooses m_ActionAvailable and the cursor from the part that was hit.
    ''' Finally it redraws the move mask and raises UIElementSelected.
    ''' </summary>
    Private Sub MouseButtonDown(ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' Clearing the action means a new press never continues an earlier drag or resize, even if
        ' that action's button up was missed.
        m_ActionInProgress = MouseActionEnum.None
        ' The press point is stored before the hit search because FindMoveableObject uses it too,
        ' and every later move is measured from it.
        m_origCursorLocation = e.GetPosition(Me)
        Dim SelectedDesignUI As UIElement = FindMoveableObject(CType(e.Source, DependencyObject), m_origCursorLocation)
        If TypeOf SelectedDesignUI Is DesignUIMapSection Then SelectedDesignUI = CType(SelectedDesignUI, DesignUIMapSection).ReportSection  'Convert to real object
        If Not SelectedDesignUI Is Nothing Then
            ' A template-locked element ends the press here: the selection, the move mask and the
            ' cursor stay as they were, and a left press is not marked handled.
            If TypeOf SelectedDesignUI Is DesignUIBase AndAlso CType(SelectedDesignUI, DesignUIBase).TemplateLocked Then Return            'TEMPLATE LOCKED?
        End If
        ' Clicking an element that is already selected, without Ctrl, skips both branches below,
        ' so the whole selection is kept and can be dragged as a group.
        If TypeOf SelectedDesignUI Is DesignUIBase AndAlso SelectedObjects.Contains(CType(SelectedDesignUI, DesignUIBase)) Then                'SELECTION OF EXISTING SELECTION
            If CtrlKeyDown Then                           'If clicking on one of the objects in the selectedobjects list
                CType(SelectedDesignUI, DesignUIBase).Selected = False                 'remove the object from the list
                SelectedObjects.Remove(CType(SelectedDesignUI, DesignUIBase))
                SelectedDesignUI = Nothing
                ' When the removed object was the last one, the mask is not redrawn, but
                ' UIElementSelected is still raised with an empty list.
                If SelectedObjects.Count Then
                    ReportUIMoveMask.OutlineSelected(False, True)                      'And remap the movemask
                    BringToFront(ReportUIMoveMask)
                End If
                RaiseEvent UIElementSelected(Me, New DesignUICanvas_UIElementSelected_EventArgs(SelectedObjects, SelectedObjectsCommonClassType, SelectedObjectsCommonDisplayObjectType, e))     'Common class type may have changed due to removing an item from the selectedobject list
                Return
            End If
        Else                                                                                'NO PREVIOUS SELECTION
            ' A plain click on an unselected element or on empty canvas starts a new selection,
            ' and the mask outline is cleared even if nothing was hit.
            If Not CtrlKeyDown Then                                                         'If Ctrl Key doesn't it's a new selection and clear SelectedObjects 
                For Each designUI As DesignUIBase In SelectedObjects
                    designUI.Selected = False
                Next
                SelectedObjects.Clear()
                ReportUIMoveMask.OutlineUnSelected()
            Else
                ' With Ctrl, display objects and non-display elements never share a selection:
                ' adding one kind clears the other. A Ctrl-click on empty canvas counts as a
                ' non-display element here, so it clears a selection of display objects.
                If SelectedObjects.Count Then                                               'If you are adding to a selection then don't add different type objects to the selection
                    If (TypeOf SelectedDesignUI Is DesignUIDisplayObject And Not TypeOf SelectedObjects(0) Is DesignUIDisplayObject) Or _
                            (Not TypeOf SelectedDesignUI Is DesignUIDisplayObject And TypeOf SelectedObjects(0) Is DesignUIDisplayObject) Then
                        For Each designUI As DesignUIBase In SelectedObjects
                            designUI.Selected = False
                        Next
                        SelectedObjects.Clear()
                    End If
                End If
            End If
        End If

        If Not SelectedDesignUI Is Nothing AndAlso TypeOf SelectedDesignUI Is DesignUIBase Then
            Dim mouseCursor As Cursor = Cursors.Arrow
            ' e.Source.Parent is resolved late-bound, so the source must have a Parent member. A
            ' DesignUISelectedObjects parent means one of the named handle rectangles was pressed,
            ' and its Name picks the resize edge.
            If TypeOf e.Source.Parent Is DesignUISelectedObjects Then ' If the parent is the selected objects movemask then do resize
                Select Case CType(e.Source, Rectangle).Name                             'Determine which control point is being hit on the object
                    ' TopLeft and BottomRight vary the cursor: lines get the pen cursor, and
                    ' rectangles or non-shape display objects get a diagonal cursor. For other
                    ' shapes and for non-display elements it stays the arrow. The action is set in
                    ' every case.
                    Case "TopLeft"
                        m_ActionAvailable = MouseActionEnum.ResizeByTopLeft
                        If TypeOf SelectedDesignUI Is DesignUIDisplayObject Then
                            With CType(SelectedDesignUI, DesignUIDisplayObject).DisplayObject
                                If .DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Shape Then
                                    With CType(CType(SelectedDesignUI, DesignUIDisplayObject).DisplayObject, BasicShape)
                                        Select Case .ShapeType
                                            Case ReportTypes.ShapeTypeEnum.Rectangle
                                                mouseCursor = Cursors.SizeNWSE
                                            Case ReportTypes.ShapeTypeEnum.Line
                                                mouseCursor = Cursors.Pen
                                        End Select
                                    End With
                                Else
                                    mouseCursor = Cursors.SizeNWSE
                                End If
                            End With
                        End If
                    Case "TopRight"
                        m_ActionAvailable = MouseActionEnum.ResizeByTopRight
                        mouseCursor = Cursors.SizeNESW
                    Case "TopMiddle"
                        m_ActionAvailable = MouseActionEnum.ResizeByTopMiddle
                        mouseCursor = Cursors.SizeNS
                    Case "BottomLeft"
                        m_ActionAvailable = MouseActionEnum.ResizeByBottomLeft
                        mouseCursor = Cursors.SizeNESW
                    Case "BottomRight"
                        m_ActionAvailable = MouseActionEnum.ResizeByBottomRight
                        If TypeOf SelectedDesignUI Is DesignUIDisplayObject Then
                            With CType(SelectedDesignUI, DesignUIDisplayObject).DisplayObject
                                If .DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Shape Then
                                    With CType(CType(SelectedDesignUI, DesignUIDisplayObject).DisplayObject, BasicShape)
                                        Select Case .ShapeType
                                            Case ReportTypes.ShapeTypeEnum.Rectangle
                                                mouseCursor = Cursors.SizeNWSE
                                            Case ReportTypes.ShapeTypeEnum.Line
                                                mouseCursor = Cursors.Pen
                                        End Select
                                    End With
                                Else
                                    mouseCursor = Cursors.SizeNWSE
                                End If
                            End With
                        End If
                    Case "BottomMiddle"
                        m_ActionAvailable = MouseActionEnum.ResizeByBottomMiddle
                        mouseCursor = Cursors.SizeNS
                    Case "LeftMiddle"
                        m_ActionAvailable = MouseActionEnum.ResizeByLeftMiddle
                        mouseCursor = Cursors.SizeWE
                    Case "RightMiddle"
                        m_ActionAvailable = MouseActionEnum.ResizeByRightMiddle
                        mouseCursor = Cursors.SizeWE
                End Select
            ElseIf TypeOf e.Source.Parent Is DesignUIBaseLine Then    'WHEN SELECTING A BAND OR SUBAREA
                For Each designUI As DesignUIBase In SelectedObjects
                    designUI.Selected = False
                Next
                SelectedObjects.Clear()
                m_ActionAvailable = MouseActionEnum.ResizeArea
                mouseCursor = Cursors.SizeNS
            ElseIf TypeOf SelectedDesignUI Is DesignUIDisplayObject Then               'WHEN SELECTING A DISPLAY OBJECT
                BringToFront(SelectedDesignUI)
                m_ActionAvailable = MouseActionEnum.Drag
                mouseCursor = Cursors.Hand
            Else
                m_ActionAvailable = MouseActionEnum.None
            End If
            e.Handled = True

            If Not SelectedObjects.Contains(CType(SelectedDesignUI, DesignUIBase)) Then         'Select the object and add to the selection list
                CType(SelectedDesignUI, DesignUIBase).Selected = True
                SelectedObjects.Add(CType(SelectedDesignUI, DesignUIBase))
            End If
            ' The Boolean tells the mask whether the press came from a band line.
            ReportUIMoveMask.OutlineSelected(TypeOf e.Source.Parent Is DesignUIBaseLine, True)          'Redraw the move mask with the new selections
            BringToFront(ReportUIMoveMask)
            RaiseEvent UIElementSelected(Me, New DesignUICanvas_UIElementSelected_EventArgs(SelectedObjects, SelectedObjectsCommonClassType, SelectedObjectsCommonDisplayObjectType, e))

            Cursor = mouseCursor                                                                    'Set the mouse cursor

            ' A double-click does not open the editor at once. It records RequestEditText, and the
            ' following button up raises the RequestEditText event, so editing starts after the
            ' click sequence ends. This applies only when exactly one text field is selected, and
            ' UIElementAboutToChange is raised now so listeners see the field before the edit.
            If e.ClickCount() > 1 Then                                                              'DOUBLECLICK actions
                If SelectedObjects.Count = 1 Then
                    If TypeOf SelectedObjects(0) Is DesignUIDisplayObject Then
                        If CType(SelectedObjects(0), DesignUIDisplayObject).DisplayObject.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.TextField Then
                            RaiseEvent UIElementAboutToChange(Me, New EventArgs)
                            m_ActionInProgress = MouseActionEnum.RequestEditText
                        End If
                    End If
                End If
            End If
        End If
        ' After every press, selected elements other than subareas, reports and areas are raised
        ' to the top in selection order; this runs even when the press hit nothing.
        For Each child As UIElement In SelectedObjects
            If Not TypeOf child Is DesignUISubArea AndAlso Not TypeOf child Is DesignUIReport AndAlso Not TypeOf child Is DesignUIArea Then BringToFront(child)
        Next
    End Sub

    ''' <summary>
    ''' Previews moves without touching the real objects. With the left button up, a drag still
    ''' marked in progress is finished at once; otherwise an available drag only resets the cursor.
    ''' With the button held, the offset from the press point feeds the mask according to
    ''' m_ActionAvailable, and a running area select then redraws its rectangle.
    ''' </summary>
    Protected Overrides Sub OnPreviewMouseMove(ByVal e As System.Windows.Input.MouseEventArgs)
        MyBase.OnPreviewMouseMove(e)
        If e.LeftButton = MouseButtonState.Released Then
            ' A drag still in progress with the button up means no button up reached
            ' OnPreviewMouseUp since the drag began. ActionComplete ends it without moving the
            ' objects, because only OnPreviewMouseUp applies offsets.
            If m_ActionInProgress = MouseActionEnum.Drag Then
                ActionComplete()
            ElseIf m_ActionAvailable = MouseActionEnum.Drag Then
                Cursor = Cursors.Arrow
            End If
        Else
            Dim newCursorLocation As Point = e.GetPosition(Me)
            Select Case m_ActionAvailable
                Case MouseActionEnum.Drag
                    If m_ActionInProgress <> MouseActionEnum.Drag Then
                        m_ActionInProgress = MouseActionEnum.Drag
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If
                    ' CShort rounds each offset to a whole number and throws OverflowException
                    ' outside -32768 to 32767. The offset is the total distance from the press, so
                    ' a drag of 30 right and 10 up always passes 30 and -10, however many moves
                    ' came between.
                    ReportUIMoveMask.AdjustMask(CShort(newCursorLocation.X - m_origCursorLocation.X), CShort(newCursorLocation.Y - m_origCursorLocation.Y))

                ' Each resize case moves only the mask edges that belong to its handle, here the
                ' bottom edge with Y and the left edge with X. Each case raises
                ' UIElementAboutToChange once, on its first move.
                Case MouseActionEnum.ResizeByBottomLeft
                    ReportUIMoveMask.AdjustBottomMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y))
                    ReportUIMoveMask.AdjustLeftMask(CShort(newCursorLocation.X - m_origCursorLocation.X))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByBottomLeft Then
                        m_ActionInProgress = MouseActionEnum.ResizeByBottomLeft
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                Case MouseActionEnum.ResizeByBottomMiddle
                    ReportUIMoveMask.AdjustBottomMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByBottomMiddle Then
                        m_ActionInProgress = MouseActionEnum.ResizeByBottomMiddle
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                Case MouseActionEnum.ResizeByBottomRight
                    ReportUIMoveMask.AdjustBottomMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y))
                    ReportUIMoveMask.AdjustRightMask(CShort(newCursorLocation.X - m_origCursorLocation.X))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByBottomRight Then
                        m_ActionInProgress = MouseActionEnum.ResizeByBottomRight
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                Case MouseActionEnum.ResizeByLeftMiddle
                    ReportUIMoveMask.AdjustLeftMask(CShort(newCursorLocation.X - m_origCursorLocation.X))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByLeftMiddle Then
                        m_ActionInProgress = MouseActionEnum.ResizeByLeftMiddle
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                Case MouseActionEnum.ResizeByRightMiddle
                    ReportUIMoveMask.AdjustRightMask(CShort(newCursorLocation.X - m_origCursorLocation.X))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByRightMiddle Then
                        m_ActionInProgress = MouseActionEnum.ResizeByRightMiddle
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                Case MouseActionEnum.ResizeByTopLeft
                    ReportUIMoveMask.AdjustTopMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y))
                    ReportUIMoveMask.AdjustLeftMask(CShort(newCursorLocation.X - m_origCursorLocation.X))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByTopLeft Then
                        m_ActionInProgress = MouseActionEnum.ResizeByTopLeft
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                Case MouseActionEnum.ResizeByTopMiddle
                    ReportUIMoveMask.AdjustTopMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByTopMiddle Then
                        m_ActionInProgress = MouseActionEnum.ResizeByTopMiddle
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If


                Case MouseActionEnum.ResizeByTopRight
                    ReportUIMoveMask.AdjustTopMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y))
                    ReportUIMoveMask.AdjustRightMask(CShort(newCursorLocation.X - m_origCursorLocation.X))
                    If m_ActionInProgress <> MouseActionEnum.ResizeByTopRight Then
                        m_ActionInProgress = MouseActionEnum.ResizeByTopRight
                        RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                    End If

                ' Capturing the mouse keeps move and up events coming to this canvas while a band
                ' line is dragged past its edges; OnPreviewMouseUp releases it. Subareas pass
                ' their MinimumHeight so the preview cannot shrink below it, and other areas pass
                ' 0.
                Case MouseActionEnum.ResizeArea
                    If SelectedObjects.Count Then   'Make sure at least on object is selected. There is sometimes a peculiar event that occurs at closing
                        Mouse.Capture(Me)
                        Dim minimumHeight As Short = 0
                        If TypeOf SelectedObjects(0) Is DesignUISubArea Then minimumHeight = CType(SelectedObjects(0), DesignUISubArea).MinimumHeight
                        ReportUIMoveMask.AdjustBottomMask(CShort(newCursorLocation.Y - m_origCursorLocation.Y), minimumHeight)
                        If m_ActionInProgress <> MouseActionEnum.ResizeArea Then
                            m_ActionInProgress = MouseActionEnum.ResizeArea
                            RaiseEvent UIElementAboutToChange(Me, New System.EventArgs)
                        End If
                    End If

                ' With no action and a single subarea selected, the held move starts an area
                ' select anchored at the current point and empties the selection. Because the
                ' selection is then empty, this branch runs only once per press.
                Case MouseActionEnum.None
                    If SelectedObjects.Count = 1 AndAlso TypeOf SelectedObjects(0) Is DesignUISubArea Then
                        If m_ActionInProgress <> MouseActionEnum.AreaSelect Then
                            m_ActionInProgress = MouseActionEnum.AreaSelect
                            Canvas.SetLeft(SelectAreaRectangle, newCursorLocation.X)
                            Canvas.SetTop(SelectAreaRectangle, newCursorLocation.Y)
                        End If
                        SelectedObjects(0).Selected = False
                        SelectedObjects.Clear()
                    End If
            End Select

            Select Case m_ActionInProgress
                ' The rectangle spans the press point and the current point in either direction.
                ' Example: press at 100,80 and cursor at 60,120 give a width of -40, so Left is 60
                ' and Width 40; the height of 40 keeps Top at 80 with Height 40.
                Case MouseActionEnum.AreaSelect
                    SelectAreaRectangle.Visibility = Visibility.Visible
                    Dim areaWidth As Integer = CInt(newCursorLocation.X - m_origCursorLocation.X)
                    Dim areaHeight As Integer = CInt(newCursorLocation.Y - m_origCursorLocation.Y)
                    If areaWidth < 0 Then
                        Canvas.SetLeft(SelectAreaRectangle, newCursorLocation.X)
                    Else
                        Canvas.SetLeft(SelectAreaRectangle, m_origCursorLocation.X)
                    End If
                    If areaHeight < 0 Then
                        Canvas.SetTop(SelectAreaRectangle, newCursorLocation.Y)
                    Else
                        Canvas.SetTop(SelectAreaRectangle, m_origCursorLocation.Y)
                    End If
                    SelectAreaRectangle.Width = Math.Abs(areaWidth)
                    SelectAreaRectangle.Height = Math.Abs(areaHeight)
                    BringToFront(SelectAreaRectangle)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Commits on any button up. A pending edit raises RequestEditText, and an area select selects
    ''' what its rectangle covers. A drag or resize applies the offset from the press point to each
    ''' selected object, then ActionComplete reports the change and mouse capture is released.
    ''' </summary>
    Protected Overrides Sub OnPreviewMouseUp(ByVal e As System.Windows.Input.MouseButtonEventArgs)
        MyBase.OnPreviewMouseUp(e)
        If m_ActionInProgress = MouseActionEnum.RequestEditText Then
            RaiseEvent RequestEditText(Me, New EventArgs)
            m_ActionInProgress = MouseActionEnum.None

        ElseIf m_ActionInProgress = MouseActionEnum.AreaSelect Then
            SelectAreaRectangle.Visibility = Visibility.Hidden
            ' The rectangle is hidden before the search, but its Left, Top, Width and Height still
            ' hold the final area that SelectDisplayObjectInRectangle reads.
            SelectDisplayObjectInRectangle()
        ElseIf m_ActionInProgress <> MouseActionEnum.None Then
            Dim newCursorLocation As Point = e.GetPosition(Me)
            ' The mask was only a preview, so the same offsets are applied again here to the real
            ' objects. Only display objects and subareas are changed; other selected elements are
            ' left as they are.
            For i As Integer = 0 To SelectedObjects.Count - 1
                Dim selectedUI As DesignUIBase = SelectedObjects(i)
                If TypeOf selectedUI Is DesignUIDisplayObject Then
                    m_ActionAvailable = MouseActionEnum.Drag
                    Select Case m_ActionInProgress
                        Case MouseActionEnum.Drag
                            ' Left-aligned objects move by Canvas.Left and cannot pass the left
                            ' margin. Other objects move by Canvas.Right, where moving right
                            ' lowers Right, clamped at RightMargin. Example: PageXOffset 20,
                            ' LeftMargin 30, Left 60 and a drag of -50 give 10, which is below 50,
                            ' so Left becomes 50.
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                                If Canvas.GetLeft(selectedUI) + (newCursorLocation.X - m_origCursorLocation.X) < PageXOffset + m_Design.LeftMargin Then
                                    Canvas.SetLeft(selectedUI, PageXOffset + m_Design.LeftMargin)
                                Else
                                    Canvas.SetLeft(selectedUI, Canvas.GetLeft(selectedUI) + (newCursorLocation.X - m_origCursorLocation.X))
                                End If
                            Else
                                If Canvas.GetRight(selectedUI) - (newCursorLocation.X - m_origCursorLocation.X) < m_Design.RightMargin Then
                                    Canvas.SetRight(selectedUI, m_Design.RightMargin)
                                Else
                                    Canvas.SetRight(selectedUI, Canvas.GetRight(selectedUI) - (newCursorLocation.X - m_origCursorLocation.X))
                                End If
                            End If

                            ' Top-aligned objects are clamped at PageYOffset plus TopMargin; other
                            ' objects move by Canvas.Bottom with no clamp.
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                                If Canvas.GetTop(selectedUI) + (newCursorLocation.Y - m_origCursorLocation.Y) < PageYOffset + m_Design.TopMargin Then
                                    Canvas.SetTop(selectedUI, PageYOffset + m_Design.TopMargin)
                                Else
                                    Canvas.SetTop(selectedUI, Canvas.GetTop(selectedUI) + (newCursorLocation.Y - m_origCursorLocation.Y))
                                End If
                            Else
                                Canvas.SetBottom(selectedUI, Canvas.GetBottom(selectedUI) - (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If

                        ' Resizes keep every dimension at least 1. Dragging a left or top edge
                        ' changes the size by the negated offset; dragging a right or bottom edge
                        ' changes it by the offset. The anchor coordinate is shifted only for
                        ' objects anchored on the dragged side, so the opposite edge stays where
                        ' it was.
                        Case MouseActionEnum.ResizeByBottomLeft
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                                Canvas.SetLeft(selectedUI, Canvas.GetLeft(selectedUI) + (newCursorLocation.X - m_origCursorLocation.X))
                            End If
                            ' Example: Width 80 with the left edge dragged 30 right gives 80 - 30
                            ' = 50. Dragged 100 right, 80 - 100 is below 1, so Width becomes 1.
                            If selectedUI.Width - (newCursorLocation.X - m_origCursorLocation.X) >= 1 Then
                                selectedUI.Width += -(newCursorLocation.X - m_origCursorLocation.X)
                            Else
                                selectedUI.Width = 1
                            End If

                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Bottom Then
                                Canvas.SetBottom(selectedUI, Canvas.GetBottom(selectedUI) - (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If
                            If selectedUI.Height + (newCursorLocation.Y - m_origCursorLocation.Y) >= 1 Then
                                selectedUI.Height += (newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = 1
                            End If

                        Case MouseActionEnum.ResizeByBottomMiddle
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Bottom Then
                                Canvas.SetBottom(selectedUI, Canvas.GetBottom(selectedUI) - (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If
                            If selectedUI.Height + (newCursorLocation.Y - m_origCursorLocation.Y) >= 1 Then
                                selectedUI.Height += (newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = 1
                            End If

                        Case MouseActionEnum.ResizeByBottomRight
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Right Then
                                Canvas.SetRight(selectedUI, Canvas.GetRight(selectedUI) - (newCursorLocation.X - m_origCursorLocation.X))
                            End If
                            If selectedUI.Width + (newCursorLocation.X - m_origCursorLocation.X) >= 1 Then
                                selectedUI.Width += (newCursorLocation.X - m_origCursorLocation.X)
                            Else
                                selectedUI.Width = 1
                            End If

                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Bottom Then
                                Canvas.SetBottom(selectedUI, Canvas.GetBottom(selectedUI) - (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If
                            If selectedUI.Height + (newCursorLocation.Y - m_origCursorLocation.Y) >= 1 Then
                                selectedUI.Height += (newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = 1
                            End If

                            'Make sure that lines only move in the correct dimension
                            If TypeOf CType(selectedUI, DesignUIDisplayObject).DisplayObject Is LineShape Then
                                ' Straight lines keep their thin dimension at 1 however the corner
                                ' was dragged.
                                Select Case CType(CType(selectedUI, DesignUIDisplayObject).DisplayObject, LineShape).LineShapeType
                                    Case ReportTypes.LineShapeTypeEnum.Horizontal
                                        selectedUI.Height = 1
                                    Case ReportTypes.LineShapeTypeEnum.Vertical
                                        selectedUI.Width = 1
                                End Select
                            End If

                        Case MouseActionEnum.ResizeByLeftMiddle
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                                Canvas.SetLeft(selectedUI, Canvas.GetLeft(selectedUI) + (newCursorLocation.X - m_origCursorLocation.X))
                            End If
                            If selectedUI.Width + -(newCursorLocation.X - m_origCursorLocation.X) >= 1 Then
                                selectedUI.Width += -(newCursorLocation.X - m_origCursorLocation.X)
                            Else
                                selectedUI.Width = 1
                            End If

                        Case MouseActionEnum.ResizeByRightMiddle
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Right Then
                                Canvas.SetRight(selectedUI, Canvas.GetRight(selectedUI) - (newCursorLocation.X - m_origCursorLocation.X))
                            End If
                            If selectedUI.Width + (newCursorLocation.X - m_origCursorLocation.X) >= 1 Then
                                selectedUI.Width += (newCursorLocation.X - m_origCursorLocation.X)
                            Else
                                selectedUI.Width = 1
                            End If

                        Case MouseActionEnum.ResizeByTopLeft
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                                Canvas.SetLeft(selectedUI, Canvas.GetLeft(selectedUI) + (newCursorLocation.X - m_origCursorLocation.X))
                            End If
                            If selectedUI.Width + -(newCursorLocation.X - m_origCursorLocation.X) >= 1 Then
                                selectedUI.Width += -(newCursorLocation.X - m_origCursorLocation.X)
                            Else
                                selectedUI.Width = 1
                            End If

                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                                Canvas.SetTop(selectedUI, Canvas.GetTop(selectedUI) + (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If
                            If selectedUI.Height + -(newCursorLocation.Y - m_origCursorLocation.Y) >= 1 Then
                                selectedUI.Height += -(newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = 1
                            End If

                        Case MouseActionEnum.ResizeByTopMiddle
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                                Canvas.SetTop(selectedUI, Canvas.GetTop(selectedUI) + (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If
                            If selectedUI.Height + -(newCursorLocation.Y - m_origCursorLocation.Y) >= 1 Then
                                selectedUI.Height += -(newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = 1
                            End If

                        Case MouseActionEnum.ResizeByTopRight
                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.VerticalAlignment = Windows.VerticalAlignment.Top Then
                                Canvas.SetTop(selectedUI, Canvas.GetTop(selectedUI) + (newCursorLocation.Y - m_origCursorLocation.Y))
                            End If
                            If selectedUI.Height + -(newCursorLocation.Y - m_origCursorLocation.Y) >= 1 Then
                                selectedUI.Height += -(newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = 1
                            End If

                            If CType(selectedUI, DesignUIDisplayObject).DisplayObject.HorizontalAlignment = Windows.HorizontalAlignment.Right Then
                                Canvas.SetRight(selectedUI, Canvas.GetRight(selectedUI) - (newCursorLocation.X - m_origCursorLocation.X))
                            End If
                            If selectedUI.Width + (newCursorLocation.X - m_origCursorLocation.X) >= 1 Then
                                selectedUI.Width += (newCursorLocation.X - m_origCursorLocation.X)
                            Else
                                selectedUI.Width = 1
                            End If

                    End Select
                ElseIf TypeOf selectedUI Is DesignUISubArea Then
                    Select Case m_ActionInProgress
                        Case MouseActionEnum.ResizeArea
                            Dim minimumHeight As Short = CType(SelectedObjects(0), DesignUISubArea).MinimumHeight
                            If selectedUI.Height + (newCursorLocation.Y - m_origCursorLocation.Y) >= minimumHeight Then
                                selectedUI.Height += (newCursorLocation.Y - m_origCursorLocation.Y)
                            Else
                                selectedUI.Height = minimumHeight
                            End If
                    End Select
                End If

                ' If the edit box is open over this object, it is given the object's new size and
                ' moved to the object's Canvas.Left and Top.
                If UIEditText.Visibility = Visibility.Visible AndAlso selectedUI Is UIEditText.Tag Then           'Redraw text box for complex shapes
                    Dim displayUI As DesignUIDisplayObject = CType(selectedUI, DesignUIDisplayObject)
                    UIEditText.Width = selectedUI.Width
                    UIEditText.Height = displayUI.Height

                    Canvas.SetLeft(UIEditText, Canvas.GetLeft(displayUI))
                    Canvas.SetTop(UIEditText, Canvas.GetTop(displayUI))
                End If
            Next
            ' ActionComplete runs after all objects are updated, so UIElementChanged reports final
            ' positions. Capture is released last, undoing the capture taken for area resizes.
            ActionComplete()
            Mouse.Capture(Nothing)
        End If
    End Sub

#End Region

#Region " Complete Actions "

    ''' <summary>
    ''' A drop on a subarea goes straight to the host with the point relative to that subarea.
    ''' Otherwise the drop point is stored like a press and resolved with FindMoveableObject. A text
    ''' field receives the data through UIElementDroppedIntoText; any other display object passes
    ''' the drop to its OwnerCanvas with a point relative to that canvas. A drop that resolves to
    ''' anything other than a display object raises nothing.
    ''' </summary>
    Private Sub DesignUICanvas_Drop(ByVal sender As Object, ByVal e As System.Windows.DragEventArgs) Handles Me.Drop
        Try
            If TypeOf e.Source Is DesignUISubArea Then         'If dropping onto a band then create a text object with the heading of the table column
                RaiseEvent UIElementDropped(Me, New DesignUICanvas_UIDropped_EventArgs(CType(e.Data.GetData(GetType(Object())), Object()), CType(e.Source, DesignUIBase), e.GetPosition(CType(e.Source, IInputElement))))
            Else
                m_origCursorLocation = e.GetPosition(Me)
                Dim SelectedDesignUI As UIElement = FindMoveableObject(CType(e.Source, DependencyObject), m_origCursorLocation)
                If TypeOf SelectedDesignUI Is DesignUIDisplayObject Then
                    If CType(SelectedDesignUI, DesignUIDisplayObject).DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.TextField Then         'If we are dropping into a textfield object then add the 
                        Dim relativePoint As Point = e.GetPosition(CType(SelectedDesignUI, IInputElement))                                        'column name into the text field
                        ' Subtracting the point inside the field from the canvas point gives the
                        ' field's top-left on this canvas. Example: a drop at 300,200 that is
                        ' 40,10 inside the field gives 260,190.
                        Dim relativeCursorLocation As New Point(m_origCursorLocation.X - relativePoint.X, m_origCursorLocation.Y - relativePoint.Y)
                        RaiseEvent UIElementDroppedIntoText(Me, New DesignUICanvas_UIDropped_EventArgs(CType(e.Data.GetData(GetType(Object())), Object()), CType(SelectedDesignUI, DesignUIDisplayObject), relativeCursorLocation))
                    Else                                                                                                                 'If dropping onto a display object then create a new table column object
                        RaiseEvent UIElementDropped(Me, New DesignUICanvas_UIDropped_EventArgs(CType(e.Data.GetData(GetType(Object())), Object()), CType(SelectedDesignUI, DesignUIBase).OwnerCanvas, e.GetPosition(CType(SelectedDesignUI, DesignUIBase).OwnerCanvas)))
                    End If
                End If
            End If
        Catch ex As Exception   'this was added because the drag/drop events were not firing correctly in lined is WPF.  need to know if there are other events that should be paired with this in this event when using inline WPF
            ' Any exception, including a failed cast of the dropped data to an Object array, is
            ' shown in a message box instead of propagating.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ends editing when the box loses focus: the box is hidden, the host reads the result through
    ''' CompleteEditText, and the edited element is raised. Tag must hold a child of this canvas, or
    ''' UpdateZOrder throws.
    ''' </summary>
    Private Sub UIEditText_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        UIEditText.Visibility = Visibility.Hidden
        RaiseEvent CompleteEditText(Me, New EventArgs)
        BringToFront(CType(UIEditText.Tag, UIElement))
    End Sub

    ''' <summary>
    ''' Checks display objects in the page header and footer for full reports, then the report
    ''' header, footer and first detail. It then follows the chain of first child bands, checking
    ''' each band's header, footer and first detail. Only the first entry at each level is visited,
    ''' so sibling details and sibling child bands are not searched. The mask is redrawn once at the
    ''' end.
    ''' </summary>
    Private Sub SelectDisplayObjectInRectangle()
        If Design.isReport Then                                                                     'SELECT OBJECTS IN PAGEHEADER/FOOTER
            SelectDisplayObjectInRectangle(Design.PrimaryReport.PageHeader)
            SelectDisplayObjectInRectangle(Design.PrimaryReport.PageFooter)
        End If
        SelectDisplayObjectInRectangle(Design.Header)                                               'SELECT OBJECTS IN HEADER/FOOTER
        SelectDisplayObjectInRectangle(Design.Footer)
        If Design.Details.Count Then SelectDisplayObjectInRectangle(Design.Details(0))              'SELECT OBJECTS IN FIRST DETAIL (FOR PRIMARY BAND IN SUBREPORT)
        If Design.ChildBands.Count Then                                                             'SELECT OBJECTS IN CHILD BANDS
            Dim childBand As Band = Design.ChildBands(0)
            Do Until childBand Is Nothing
                SelectDisplayObjectInRectangle(childBand.Header)
                SelectDisplayObjectInRectangle(childBand.Footer)
                If childBand.Details.Count Then SelectDisplayObjectInRectangle(childBand.Details(0))
                If childBand.ChildBands.Count Then childBand = childBand.ChildBands(0) Else childBand = Nothing
            Loop
        End If
        ReportUIMoveMask.OutlineSelected(False, True)
    End Sub

    ''' <summary>
    ''' Builds the selection Rect from the rubber band's canvas geometry and tests every display
    ''' object in each subarea of Area. Holding Shift selects any object that touches the rectangle;
    ''' otherwise an object must lie wholly inside it. Shift is read from the live keyboard state at
    ''' button up.
    ''' </summary>
    Private Sub SelectDisplayObjectInRectangle(ByVal Area As AreaBase)
        Dim selectedRectangle As New Rect(Canvas.GetLeft(SelectAreaRectangle), Canvas.GetTop(SelectAreaRectangle), SelectAreaRectangle.Width, SelectAreaRectangle.Height)
        For Each SubArea As SubArea In Area.SubAreas
            For Each displayObj As DisplayObject In SubArea.DisplayObjects
                If My.Computer.Keyboard.ShiftKeyDown Then               'If holding down the shift key then the Display Object's select point must lie in the rectangle
                    Dim displayLeft As Integer
                    ' Left-aligned objects use Canvas.Left; the others take PageWidth minus
                    ' Canvas.Right minus RightMargin, e.g. 816 - 100 - 40 = 676. Width and height
                    ' come from the DisplayObject, not from its UI element.
                    If displayObj.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                        displayLeft = CInt(Canvas.GetLeft(displayObj.DesignUIElement))
                    Else
                        displayLeft = CInt(Design.PageWidth - Canvas.GetRight(displayObj.DesignUIElement) - Design.RightMargin)
                    End If
                    ' Matches are appended to SelectedObjects, which was emptied when the area
                    ' select began.
                    If selectedRectangle.IntersectsWith(New Rect(displayLeft, Canvas.GetTop(displayObj.DesignUIElement), displayObj.Width, displayObj.Height)) Then
                        CType(displayObj.DesignUIElement, DesignUIBase).Selected = True
                        SelectedObjects.Add(CType(displayObj.DesignUIElement, DesignUIBase))
                    End If
                Else                                                    'If not holding down the shift key then the complete Display Object must lie in the rectangle
                    Dim displayLeft As Integer
                    If displayObj.HorizontalAlignment = Windows.HorizontalAlignment.Left Then
                        displayLeft = CInt(Canvas.GetLeft(displayObj.DesignUIElement))
                    Else
                        displayLeft = CInt(Design.PageWidth - Canvas.GetRight(displayObj.DesignUIElement) - Design.RightMargin)
                    End If
                    If selectedRectangle.Contains(New Rect(displayLeft, Canvas.GetTop(displayObj.DesignUIElement), displayObj.Width, displayObj.Height)) Then
                        CType(displayObj.DesignUIElement, DesignUIBase).Selected = True
                        SelectedObjects.Add(CType(displayObj.DesignUIElement, DesignUIBase))
                    End If
                End If
            Next
        Next
    End Sub

#End Region

#Region " Enumerations "

    ''' <summary>
    ''' The Resize values name the handle being dragged, ResizeArea a band line, RequestEditText a
    ''' pending double-click edit and AreaSelect a rubber-band drag. Only None, Drag, the handle
    ''' resizes and ResizeArea are ever chosen as m_ActionAvailable; RequestEditText and AreaSelect
    ''' are set only as m_ActionInProgress.
    ''' </summary>
    Private Enum MouseActionEnum
        None
        [Drag]
        ResizeByTopLeft
        ResizeByTopRight
        ResizeByTopMiddle
        ResizeByBottomLeft
        ResizeByBottomRight
        ResizeByBottomMiddle
        ResizeByLeftMiddle
        ResizeByRightMiddle
        [ResizeArea]
        [RequestEditText]
        AreaSelect
    End Enum

    ''' <summary>
    ''' Exposed for hosts through DesignAreaType; nothing else in this class reads the value.
    ''' </summary>
    Public Enum DesignAreaTypeEnum
        Report
        ReportHeader
        ReportFooter
    End Enum

#End Region

End Class
End Namespace
