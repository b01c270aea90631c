' Turns drag-and-drop, text-edit and mouse-over events from the design canvas into changes to the
' report model and the designer panels. A drop finds the model SubArea that has the same name as
' the canvas sub-area and creates a model object for each dragged element. It adds that object to
' the sub-area's DisplayObjects, wraps it in a DesignUIDisplayObject placed on the canvas, adds an
' explorer node, refreshes the property grid and calls SetModified. Finishing a text edit writes
' the edited text back into the TextField behind the edited display object. Hovering builds a
' description of the area, sub-area or field and raises UIElementMouseOver with it. Option Strict
' Off is what lets the mouse-over handler reach e.Source.Parent through late binding.
Option Strict Off
Option Explicit On

Imports System.Windows.Media
Imports System.Windows.Controls
Imports Tortenix.CoreV4

Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl
    Implements IReportDesigner

#Region " User Interface Events "

    ''' <summary>
    ''' Handles a drop onto a canvas sub-area by creating and placing one model object for each
    ''' dragged element. Every element in one drop uses the same e.UIDroppedPosition, so several
    ''' elements dropped together start at the same offsets. Each case builds its canvas element,
    ''' explorer node and model object in the same pass, so the model and the view stay in step.
    ''' </summary>
    Private Sub DesignUICanvas_UIElementDropped(ByVal sender As Object, ByVal e As DesignUICanvas_UIDropped_EventArgs)

        ' Holds the canvas wrapper for data, local, formula and special fields. Shapes and images
        ' use NewDisplayObject instead.
        Dim DisplayObject As ReportDesignControls.DesignUIDisplayObject
        Dim NewDisplayObject As ReportDesignControls.DesignUIDisplayObject
        'Field Display
        Dim DataField As DataField
        Dim NewUiNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        'Local Field Display
        Dim LocalField As LocalField
        'Formula Display
        Dim FormulaField As FormulaField
        Dim SpecialField As SpecialField
        Dim SubArea As ReportDesignControls.DesignUISubArea
        Dim BasicFormControl As BasicFormControl = Nothing
        Dim Shape As BasicShape = Nothing

        ' The drop target must be a DesignUISubArea, or CType throws InvalidCastException. Its
        ' Name is the key used to find the matching model SubArea. Its canvas top, rounded to a
        ' Short, is the base that every element's VertOffset is added to.
        SubArea = CType(e.UIDropOntoObject, ReportDesignControls.DesignUISubArea)
        'Position to top of band
        Dim Position As Short = CShort(Canvas.GetTop(e.UIDropOntoObject))

        ' Each element is handled on its own by DragElementType. A type with no case here is
        ' skipped without error.
        For Each DragElement As DragElement In e.UIDroppedObjects
            Select Case DragElement.DragElementType
                ' For database fields, DragElementName is used both as the field's name and as its
                ' data column.
                Case ReportTypes.DragElementTypeEnum.DatabaseField

                    ' The model SubArea is looked up again for each element, by the same name as
                    ' the canvas sub-area, and it becomes the new object's parent.
                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    DataField = New DataField(AreaSubarea, DragElement.DragElementName, DragElement.FieldDataType, DragElement.DragElementName, 0S)

                    AreaSubarea.DisplayObjects.Add(DataField)
                    ' Parent.Parent of a SubArea is its segment, going SubArea to area to segment.
                    ' A field directly under the report is evaluated during WriteReport. A field
                    ' in any other segment, such as a band, is evaluated during GenerateReport.
                    If TypeOf AreaSubarea.Parent.Parent Is InsightReport Then
                        DataField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
                    Else
                        DataField.EvaluateDuring = ReportTypes.ReportStageEnum.GenerateReport
                    End If

                    'Set field position
                    DataField.HorizOffset = CShort(e.UIDroppedPosition.X)
                    ' The drop point is stored as offsets. HorizOffset is measured from the page's
                    ' left margin, and VertOffset from the top of the sub-area, as the placement
                    ' below shows. CShort rounds the Double coordinates and throws
                    ' OverflowException beyond the Short range.
                    DataField.VertOffset = CShort(e.UIDroppedPosition.Y)

                    ' The display object and the model field hold references to each other through
                    ' DesignUIElement, so later edits on either side can reach the other.
                    DisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, DataField)
                    DataField.DesignUIElement = DisplayObject

                    ' With left alignment, the canvas Left is LeftMargin plus PageXOffset plus
                    ' HorizOffset. For example, a margin of 50, a page offset of 20 and an offset
                    ' of 30 place the element at 100.
                    If DataField.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        Canvas.SetLeft(DisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + DataField.HorizOffset)
                    Else
                        ' With any other alignment, the element is pinned by its distance from the
                        ' canvas's right edge: Width minus (PageXOffset plus PageWidth), plus
                        ' RightMargin, plus HorizOffset, plus 10. For example, Width 1000,
                        ' PageXOffset 20, PageWidth 850, RightMargin 50 and HorizOffset 30 give
                        ' 130 + 50 + 30 + 10 = 220.
                        Canvas.SetRight(DisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + (DataField.HorizOffset) + 10)
                    End If

                    ' The same Position plus VertOffset sum is used as Top for top alignment and
                    ' as Bottom otherwise. In the Bottom case it is a distance from the canvas's
                    ' bottom edge.
                    If DataField.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(DisplayObject, CShort(Position + DataField.VertOffset))
                    Else
                        Canvas.SetBottom(DisplayObject, CShort(Position + DataField.VertOffset))
                    End If

                    ' Adds the field under its sub-area in the element explorer, with "Field" as
                    ' the node's label.
                    NewUiNode = UiElementExplorer.AddNode(DataField, AreaSubarea, "Field")

                    ' The property grid is refreshed and the design is flagged as changed once for
                    ' each dropped element, not once for the whole drop.
                    UIElementPropertyGrid.RefreshPropertyGrid()
                    SetModified()

                ' Local fields follow the same steps as database fields: the same evaluation stage
                ' rule, the same placement and the same explorer and property-grid updates, with
                ' "Local Field" as the node label.
                Case ReportTypes.DragElementTypeEnum.LocalField

                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    LocalField = New LocalField(AreaSubarea, DragElement.DragElementName, DragElement.FieldDataType, DragElement.DragElementName, 0S)

                    AreaSubarea.DisplayObjects.Add(LocalField)
                    If TypeOf AreaSubarea.Parent.Parent Is InsightReport Then
                        LocalField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
                    Else
                        LocalField.EvaluateDuring = ReportTypes.ReportStageEnum.GenerateReport
                    End If

                    'Set field position
                    LocalField.HorizOffset = CShort(e.UIDroppedPosition.X)
                    LocalField.VertOffset = CShort(e.UIDroppedPosition.Y)

                    DisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, LocalField)
                    LocalField.DesignUIElement = DisplayObject

                    If LocalField.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        Canvas.SetLeft(DisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + LocalField.HorizOffset)
                    Else
                        Canvas.SetRight(DisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + (LocalField.HorizOffset) + 10)
                    End If

                    If LocalField.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(DisplayObject, CShort(Position + LocalField.VertOffset))
                    Else
                        Canvas.SetBottom(DisplayObject, CShort(Position + LocalField.VertOffset))
                    End If

                    NewUiNode = UiElementExplorer.AddNode(LocalField, AreaSubarea, "Local Field")

                    UIElementPropertyGrid.RefreshPropertyGrid()
                    SetModified()

                ' Formula fields follow the same steps. Their constructor takes no final numeric
                ' argument, and DragElementName serves as both the field name and the formula
                ' name.
                Case ReportTypes.DragElementTypeEnum.FormulaField
                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    FormulaField = New FormulaField(AreaSubarea, DragElement.DragElementName, DragElement.FieldDataType, DragElement.DragElementName)

                    AreaSubarea.DisplayObjects.Add(FormulaField)
                    If TypeOf AreaSubarea.Parent.Parent Is InsightReport Then
                        FormulaField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
                    Else
                        FormulaField.EvaluateDuring = ReportTypes.ReportStageEnum.GenerateReport
                    End If

                    'Set field position
                    FormulaField.HorizOffset = CShort(e.UIDroppedPosition.X)
                    FormulaField.VertOffset = CShort(e.UIDroppedPosition.Y)

                    DisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, FormulaField)
                    FormulaField.DesignUIElement = DisplayObject

                    If FormulaField.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        Canvas.SetLeft(DisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + FormulaField.HorizOffset)
                    Else
                        Canvas.SetRight(DisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + (FormulaField.HorizOffset) + 10)
                    End If

                    If FormulaField.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(DisplayObject, CShort(Position + FormulaField.VertOffset))
                    Else
                        Canvas.SetBottom(DisplayObject, CShort(Position + FormulaField.VertOffset))
                    End If

                    NewUiNode = UiElementExplorer.AddNode(FormulaField, AreaSubarea, "Formula Field")

                    UIElementPropertyGrid.RefreshPropertyGrid()
                    SetModified()

                ' Form controls are chosen by DragElementName. Only the five names below create a
                ' control.
                Case ReportTypes.DragElementTypeEnum.FormControl
                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    BasicFormControl = Nothing

                    'Set the UI display for the object
                    Dim NewDesignUIDisplayObject As ReportDesignControls.DesignUIDisplayObject
                    Dim NewUITreeViewNode As Infragistics.Win.UltraWinTree.UltraTreeNode
                    Select Case DragElement.DragElementName
                        Case "TextBoxFormControl"
                            BasicFormControl = New TextBoxFormControl(AreaSubarea, DragElement.DragElementName)

                        Case "LabelFormControl"
                            BasicFormControl = New LabelFormControl(AreaSubarea, DragElement.DragElementName)

                        Case "DropDownFormControl"
                            BasicFormControl = New DropDownFormControl(AreaSubarea, DragElement.DragElementName)

                        Case "RadioButtonFormControl"
                            BasicFormControl = New RadioButtonFormControl(AreaSubarea, DragElement.DragElementName)

                        Case "CheckBoxFormControl"
                            BasicFormControl = New CheckBoxFormControl(AreaSubarea, DragElement.DragElementName)

                    End Select
                    AreaSubarea.DisplayObjects.Add(BasicFormControl)
                    ' Form controls are always evaluated during GenerateReport, whatever segment
                    ' they are dropped into, unlike the field cases above.
                    BasicFormControl.EvaluateDuring = ReportTypes.ReportStageEnum.GenerateReport

                    'Set field position
                    BasicFormControl.HorizOffset = CShort(e.UIDroppedPosition.X)
                    BasicFormControl.VertOffset = CShort(e.UIDroppedPosition.Y)

                    NewDesignUIDisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, BasicFormControl)
                    BasicFormControl.DesignUIElement = NewDesignUIDisplayObject

                    If BasicFormControl.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        ' Placement uses the same Left and Right formulas as the field cases.
                        Canvas.SetLeft(NewDesignUIDisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + CShort(BasicFormControl.HorizOffset))
                    Else
                        Canvas.SetRight(NewDesignUIDisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + CShort(BasicFormControl.HorizOffset) + 10)
                    End If

                    If BasicFormControl.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(NewDesignUIDisplayObject, CShort(Position + BasicFormControl.VertOffset))
                    Else
                        Canvas.SetBottom(NewDesignUIDisplayObject, CShort(Position + BasicFormControl.VertOffset))
                    End If

                    ' The explorer node for a form control is labelled "Form Control", whichever
                    ' of the five kinds was created.
                    NewUITreeViewNode = UiElementExplorer.AddNode(BasicFormControl, AreaSubarea, "Form Control")

                    UIElementPropertyGrid.RefreshPropertyGrid()
                    SetModified()

                ' Special fields are built from DragElement.SpecialFieldType instead of a data
                ' type. Otherwise they follow the field steps, including the WriteReport or
                ' GenerateReport choice.
                Case ReportTypes.DragElementTypeEnum.SpecialField
                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    SpecialField = New SpecialField(AreaSubarea, DragElement.DragElementName, DragElement.SpecialFieldType)

                    AreaSubarea.DisplayObjects.Add(SpecialField)
                    If TypeOf AreaSubarea.Parent.Parent Is InsightReport Then
                        SpecialField.EvaluateDuring = ReportTypes.ReportStageEnum.WriteReport
                    Else
                        SpecialField.EvaluateDuring = ReportTypes.ReportStageEnum.GenerateReport
                    End If

                    'Set field position
                    SpecialField.HorizOffset = CShort(e.UIDroppedPosition.X)
                    SpecialField.VertOffset = CShort(e.UIDroppedPosition.Y)

                    DisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, SpecialField)
                    SpecialField.DesignUIElement = DisplayObject

                    If SpecialField.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        Canvas.SetLeft(DisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + SpecialField.HorizOffset)
                    Else
                        Canvas.SetRight(DisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + (SpecialField.HorizOffset) + 10)
                    End If

                    If SpecialField.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(DisplayObject, CShort(Position + SpecialField.VertOffset))
                    Else
                        Canvas.SetBottom(DisplayObject, CShort(Position + SpecialField.VertOffset))
                    End If

                    ' The explorer node is labelled "Special Field".
                    NewUiNode = UiElementExplorer.AddNode(SpecialField, AreaSubarea, "Special Field")

                    UIElementPropertyGrid.RefreshPropertyGrid()
                    SetModified()

                ' Shapes get default sizes by name. A rectangle keeps its constructor's size. A
                ' plain line is 1 high, a vertical line is 40 by 1, a horizontal line is 1 by 40,
                ' and a chart is 100 by 100. No EvaluateDuring is set for shapes here.
                Case ReportTypes.DragElementTypeEnum.Shape
                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    Shape = Nothing
                    Select Case DragElement.DragElementName
                        Case "ShapeRectangle"
                            Dim NewShape As New RectangleShape(AreaSubarea, DragElement.DragElementName)
                            Shape = NewShape

                        Case "ShapeLine"
                            Shape = New LineShape(AreaSubarea, DragElement.DragElementName)
                            Shape.Height = 1
                            ' The plain line, the horizontal line and the chart record their own
                            ' sub-area as BottomSubArea. The rectangle and the vertical line are
                            ' not given one here.
                            Shape.BottomSubArea = AreaSubarea.Name

                        Case "ShapeVerticalLine"
                            Shape = New LineShape(AreaSubarea, DragElement.DragElementName, ReportTypes.LineShapeTypeEnum.Vertical)
                            Shape.Height = 40
                            Shape.Width = 1

                        Case "ShapeHorizontalLine"
                            Shape = New LineShape(AreaSubarea, DragElement.DragElementName, ReportTypes.LineShapeTypeEnum.Horizontal)
                            Shape.Height = 1
                            Shape.Width = 40
                            Shape.BottomSubArea = AreaSubarea.Name

                        Case "ShapeChart"
                            Shape = New ChartShape(AreaSubarea, DragElement.DragElementName)
                            Shape.Height = 100
                            Shape.Width = 100
                            Shape.BottomSubArea = AreaSubarea.Name

                    End Select

                    AreaSubarea.DisplayObjects.Add(Shape)
                    ' The offsets are set only after the shape is added to DisplayObjects, so the
                    ' Select above must have produced a shape.
                    Shape.HorizOffset = CShort(e.UIDroppedPosition.X)
                    Shape.VertOffset = CShort(e.UIDroppedPosition.Y)

                    NewDisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, Shape)
                    Shape.DesignUIElement = NewDisplayObject
                    If Shape.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        Canvas.SetLeft(NewDisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + CShort(Shape.HorizOffset))
                    Else
                        Canvas.SetRight(NewDisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + Shape.HorizOffset + 10)
                    End If

                    If Shape.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(NewDisplayObject, CShort(Position + Shape.VertOffset))
                    Else
                        Canvas.SetBottom(NewDisplayObject, CShort(Position + Shape.VertOffset))
                    End If

                    ' Shape and image explorer nodes use the drag element's name as their label,
                    ' not a fixed category label.
                    NewUiNode = UiElementExplorer.AddNode(Shape, AreaSubarea, DragElement.DragElementName)

                    UIElementPropertyGrid.RefreshPropertyGrid()
                    ' Shapes and images also go through UpdateDesignElement after they are placed
                    ' and registered in the explorer. The field and form-control cases skip this
                    ' step.
                    UpdateDesignElement(NewDisplayObject)
                    SetModified()

                Case ReportTypes.DragElementTypeEnum.Image
                    Dim AreaSubarea As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
                    ' DragElementName is used as the image's name and as its ImageKey. It must be
                    ' a key in PrimaryReport.AvailableImages, because SetImageSize looks up the
                    ' image bytes by the same name.
                    Dim NewImage As New ImageDisplay(AreaSubarea, DragElement.DragElementName)
                    NewImage.ImageKey = DragElement.DragElementName
                    AreaSubarea.DisplayObjects.Add(NewImage)

                    NewImage.HorizOffset = CShort(e.UIDroppedPosition.X)
                    NewImage.VertOffset = CShort(e.UIDroppedPosition.Y)

                    NewDisplayObject = New ReportDesignControls.DesignUIDisplayObject(DesignUICanvas, e.UIDropOntoObject, NewImage)
                    NewImage.DesignUIElement = NewDisplayObject

                    If NewImage.HorizontalAlignment = System.Windows.HorizontalAlignment.Left Then
                        Canvas.SetLeft(NewDisplayObject, CShort(Design.LeftMargin + DesignUICanvas.PageXOffset) + CShort(NewImage.HorizOffset))
                    Else
                        Canvas.SetRight(NewDisplayObject, (DesignUICanvas.Width - (CShort(DesignUICanvas.PageXOffset) + Design.PageWidth)) + Design.RightMargin + NewImage.HorizOffset + 10)
                    End If

                    If NewImage.VerticalAlignment = System.Windows.VerticalAlignment.Top Then
                        Canvas.SetTop(NewDisplayObject, CShort(Position + NewImage.VertOffset))
                    Else
                        Canvas.SetBottom(NewDisplayObject, CShort(Position + NewImage.VertOffset))
                    End If

                    ' Sizes the display object from the decoded image before the explorer node is
                    ' added and before UpdateDesignElement runs.
                    SetImageSize(DragElement.DragElementName, NewDisplayObject)

                    NewUiNode = UiElementExplorer.AddNode(NewImage, AreaSubarea, DragElement.DragElementName)

                    UIElementPropertyGrid.RefreshPropertyGrid()
                    UpdateDesignElement(NewDisplayObject)
                    SetModified()

            End Select
        Next
    End Sub

    Private Sub DesignUICanvas_UIElementDroppedIntoText(ByVal sender As Object, ByVal e As DesignUICanvas_UIDropped_EventArgs)
        For Each DragElement As DragElement In e.UIDroppedObjects
            Select Case DragElement.DragElementType

                Case ReportTypes.DragElementTypeEnum.DatabaseField

                Case ReportTypes.DragElementTypeEnum.LocalField

                Case ReportTypes.DragElementTypeEnum.FormulaField

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Sets a display object's Width and Height to the size of the first frame of an embedded
    ''' image. The decoder is chosen by the stored ImageType. WPF gives BitmapSource Width and
    ''' Height in device-independent units (1/96 inch), so the image's DPI affects the result. An
    ''' ImageType outside the five cases leaves the size unchanged.
    ''' </summary>
    Private Sub SetImageSize(ByVal ImageName As String, ByVal DesignUIDisplayObject As ReportDesignControls.DesignUIDisplayObject)

        ' The stream is created outside the Try blocks. Only errors raised while decoding or
        ' reading the frame are caught and reported through ShowErrorMessage, and in that case the
        ' object keeps its previous size.
        Dim ActiveImageStream As New IO.MemoryStream(Design.PrimaryReport.AvailableImages(ImageName).ImageArray)
        Dim NewImageDecoder As System.Windows.Media.Imaging.BitmapDecoder

        Select Case Design.PrimaryReport.AvailableImages(ImageName).ImageType
            Case ReportTypes.ImageTypeEnum.BMP
                Try
                    ' Reads frame 0 for both dimensions, so for a multi-frame image only the first
                    ' frame decides the size. The same pattern repeats for each format below.
                    NewImageDecoder = New System.Windows.Media.Imaging.BmpBitmapDecoder(ActiveImageStream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.Default)
                    DesignUIDisplayObject.Width = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Width
                    DesignUIDisplayObject.Height = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Height
                Catch ex As System.Exception
                    CoreFunctions.ShowErrorMessage("Cannot read embedded image " & ImageName, "Reading Definition")
                End Try

            Case ReportTypes.ImageTypeEnum.GIF
                Try
                    NewImageDecoder = New System.Windows.Media.Imaging.GifBitmapDecoder(ActiveImageStream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.Default)
                    DesignUIDisplayObject.Width = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Width
                    DesignUIDisplayObject.Height = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Height
                Catch ex As System.Exception
                    CoreFunctions.ShowErrorMessage("Cannot read embedded image " & ImageName, "Reading Definition")
                End Try

            Case ReportTypes.ImageTypeEnum.JPG
                Try
                    NewImageDecoder = New System.Windows.Media.Imaging.JpegBitmapDecoder(ActiveImageStream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.Default)
                    DesignUIDisplayObject.Width = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Width
                    DesignUIDisplayObject.Height = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Height
                Catch ex As System.Exception
                    CoreFunctions.ShowErrorMessage("Cannot read embedded image " & ImageName, "Reading Definition")
                End Try

            Case ReportTypes.ImageTypeEnum.PNG
                Try
                    NewImageDecoder = New System.Windows.Media.Imaging.PngBitmapDecoder(ActiveImageStream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.Default)
                    DesignUIDisplayObject.Width = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Width
                    DesignUIDisplayObject.Height = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Height
                Catch ex As System.Exception
                    CoreFunctions.ShowErrorMessage("Cannot read embedded image " & ImageName, "Reading Definition")
                End Try

            Case ReportTypes.ImageTypeEnum.TIF
                Try
                    NewImageDecoder = New System.Windows.Media.Imaging.TiffBitmapDecoder(ActiveImageStream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.Default)
                    DesignUIDisplayObject.Width = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Width
                    DesignUIDisplayObject.Height = CType(NewImageDecoder.Frames(0), System.Windows.Media.Imaging.BitmapSource).Height
                Catch ex As System.Exception
                    CoreFunctions.ShowErrorMessage("Cannot read embedded image " & ImageName, "Reading Definition")
                End Try

        End Select

    End Sub
    ''' <summary>
    ''' A canvas request to edit text is handed straight to EditText.
    ''' </summary>
    Private Sub DesignUICanvas_RequestEditText(ByVal sender As Object, ByVal e As System.EventArgs)
        EditText()
    End Sub

    Private Sub DesignUICanvas_UIElementAboutToChange(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Commits an in-place text edit. The edit box's Tag carries the DesignUIDisplayObject being
    ''' edited. When the Tag holds no display object, nothing is written.
    ''' </summary>
    Private Sub DesignUICanvas_CompleteEditText(ByVal Sender As Object, ByVal e As System.EventArgs)

        'Save data back to report item object

        Dim TextField As TextField
        Dim DisplayObject As ReportDesignControls.DesignUIDisplayObject


        DisplayObject = CType(DesignUICanvas.UIEditText.Tag, ReportDesignControls.DesignUIDisplayObject)
        If Not DisplayObject Is Nothing Then

            ' The visible TextBlock and the model's DataValue both get the edited text, so the
            ' canvas and the saved report agree.
            DisplayObject.TextBlockControl.Text = DesignUICanvas.UIEditText.Text
            ' The display object's Field must be a TextField, or the CType throws
            ' InvalidCastException.
            TextField = CType(DisplayObject.Field, TextField)
            TextField.DataValue = DesignUICanvas.UIEditText.Text

            ' Any "{" in the text marks the field as holding embedded data fields. Text without a
            ' brace clears the flag.
            If DesignUICanvas.UIEditText.Text.IndexOf("{") >= 0 Then
                TextField.EmbeddedDataFields = True
            Else
                TextField.EmbeddedDataFields = False
            End If
            ' After the text and the EmbeddedDataFields flag are stored, the display object's
            ' attributes are applied again, then the design is flagged as changed.
            DisplayObject.SetObjectAttributes()
            SetModified()

        End If

    End Sub

    ''' <summary>
    ''' Builds a status message for whatever is under the mouse and raises UIElementMouseOver with
    ''' it. Nothing happens while no design is loaded.
    ''' </summary>
    Private Sub DesignUICanvas_UIElementMouseOver(ByVal Sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
        If Design Is Nothing Then
            Exit Sub
        End If
        Dim MouseMessage As String = ""
        ' For an area, the message is the band's BandDataColumn, " - " and the area type when the
        ' area belongs to a band, and "Report " plus the area type otherwise.
        If TypeOf e.Source Is ReportDesignControls.DesignUIArea Then
            Dim Area As ReportDesignControls.DesignUIArea = CType(e.Source, ReportDesignControls.DesignUIArea)
            Dim AreaBase As AreaBase = ReportShared.FindArea(Design, Area.Name)
            If Not AreaBase Is Nothing Then
                If TypeOf AreaBase.Parent Is Band Then
                    MouseMessage = CType(AreaBase.Parent, Band).BandDataColumn & " - " & AreaBase.AreaType
                Else
                    MouseMessage = "Report " & AreaBase.AreaType
                End If
            End If

        ElseIf TypeOf e.Source Is ReportDesignControls.DesignUISubArea Then
            ' For a sub-area, the model SubArea is found by name and its parent is treated as the
            ' area. A band sub-area also gets the sub-area name, so for BandDataColumn Region and
            ' sub-area A the message is "Region - ", the area type, a space and "A".
            Dim SubArea As ReportDesignControls.DesignUISubArea = CType(e.Source, ReportDesignControls.DesignUISubArea)
            Dim SubaseBase As SubArea = ReportShared.FindSubArea(Design, SubArea.Name)
            Dim AreaBase As AreaBase = CType(SubaseBase.Parent, AreaBase)
            If Not AreaBase Is Nothing Then
                If TypeOf AreaBase.Parent Is Band Then
                    MouseMessage = CType(AreaBase.Parent, Band).BandDataColumn & " - " & AreaBase.AreaType & " " & SubaseBase.Name
                Else
                    MouseMessage = "Report " & AreaBase.AreaType
                End If
            End If

        ElseIf TypeOf e.Source Is TextBlock Then

            ' Text inside a placed element is hovered as a TextBlock, and its parent is the
            ' DesignUIDisplayObject that owns it.
            If Not CType(e.Source, TextBlock).Parent Is Nothing Then


                ' e.Source is typed Object, so .Parent here is resolved by late binding at run
                ' time.
                If TypeOf e.Source.Parent Is ReportDesignControls.DesignUIDisplayObject Then

                    Dim DisplayField As ReportDesignControls.DesignUIDisplayObject = CType(e.Source.Parent, ReportDesignControls.DesignUIDisplayObject)


                    ' Builds the description from DisplayObjectType and casts to the concrete
                    ' model type to read the source name. A type with no case here, such as a
                    ' shape, still gets the location text below.
                    Select Case DisplayField.DisplayObjectType
                        Case ReportTypes.DisplayObjectTypeEnum.DataField
                            MouseMessage = "Data Field " & " " & " - " & " Name : " & DisplayField.DisplayObject.Name & "   DataSource : " & CType(DisplayField.DisplayObject, DataField).DataColumn

                        Case ReportTypes.DisplayObjectTypeEnum.LocalField
                            MouseMessage = "Local Field " & " " & " - " & " Name : " & DisplayField.DisplayObject.Name & "   Local Field Name : " & CType(DisplayField.DisplayObject, LocalField).LocalFieldName

                        Case ReportTypes.DisplayObjectTypeEnum.FormulaField
                            MouseMessage = "Formula Field " & " " & " - " & " Name : " & DisplayField.DisplayObject.Name & "   Formula Name : " & CType(DisplayField.DisplayObject, FormulaField).FormulaName

                        Case ReportTypes.DisplayObjectTypeEnum.SummaryField
                            MouseMessage = "Summary Field " & " " & " - Name : " & DisplayField.DisplayObject.Name

                        Case ReportTypes.DisplayObjectTypeEnum.SpecialField
                            MouseMessage = "Page Number Field " & " - Name : " & DisplayField.DisplayObject.Name

                        Case ReportTypes.DisplayObjectTypeEnum.TextField
                            MouseMessage = "Text Field " & " - " & DisplayField.DisplayObject.Name & "   Text : " & CType(DisplayField.DisplayObject, TextField).DataValue

                        Case ReportTypes.DisplayObjectTypeEnum.SubReport
                            MouseMessage = "Sub Report - " & DisplayField.DisplayObject.Name

                    End Select

                    'Set field location in message 
                    Dim SubAreaBase As SubArea = CType(DisplayField.DisplayObject.Parent, SubArea)
                    ' Walks from the display object to its SubArea, then the area, then the
                    ' segment. This is the same parent chain used for the evaluation stage when an
                    ' element is dropped.
                    Dim AreaBase As AreaBase = CType(SubAreaBase.Parent, AreaBase)
                    Dim SegmentBase As SegmentBase = CType(AreaBase.Parent, SegmentBase)

                    ' A report-level segment is labelled "Report". Any other segment is cast to
                    ' Band for its BandDataColumn, which throws InvalidCastException if it is not
                    ' a Band.
                    If TypeOf SegmentBase Is InsightReportBase Then
                        MouseMessage = MouseMessage & "    Area : " & "Report" & " - " & AreaBase.AreaType & " " & SubAreaBase.Name & " " & SubAreaBase.Name
                    Else
                        MouseMessage = MouseMessage & "    Area : " & CType(SegmentBase, Band).BandDataColumn & " " & AreaBase.AreaType & " " & SubAreaBase.Name & " " & SubAreaBase.Name
                    End If

                End If
            End If
        End If

        ' The event is raised only when some text was built. Hovering other canvas elements, or an
        ' area whose model could not be found, raises nothing.
        If Not MouseMessage = "" Then
            RaiseEvent UIElementMouseOver(Sender, New DesignUICanvas_UIElementMouseOver_EventArgs(MouseMessage))
        End If

    End Sub

#End Region


End Class
