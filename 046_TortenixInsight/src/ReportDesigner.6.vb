' Builds the design surface for the current report design and answers property-panel queries about
' what is selected. AddAreaSubAreas stacks each subarea of an area down the page and hands off to
' AddSubAreaDisplayObjects, which creates and positions one UI element per display object and adds
' explorer tree nodes. Model elements and UI elements are linked through DesignUIElement, which
' ResizeShapesInArea later reads to stretch shapes down to their bottom subarea. The property
' helpers read one named property by reflection across the selection or the clipboard objects,
' returning the shared value or Nothing when the values differ. Typed wrappers turn that Nothing
' into defaults. Canvas sizing for zoom, removal of pending window messages, the nudge step and
' the bottom-area search for shapes complete the file.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Input
Imports System.Windows.Controls
Imports Tortenix.Insight.ReportDesignControls
Imports Tortenix.Insight.Diagnostics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinPrintPreviewDialog
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinSpellChecker
Imports Infragistics.Win.Chart
Imports Tortenix.Insight.Chart
Imports System.ComponentModel
Imports Tortenix.Insight.Chart.Common
Imports System.Printing
Imports System.Windows.Documents
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl

#Region "Form Variables"

#End Region


#Region "Private Methods"
    ''' <summary>
    ''' Add a collection of subareas to the designer surface.
    ''' </summary>
    ''' <param name="Area">The parent Design Area</param>
    ''' <param name="AreaCanvas">The UI Canvas that represents the Area.</param>
    ''' <param name="vPagePosition">The current vertical position.</param>
    ''' <remarks></remarks>
    Private Sub AddAreaSubAreas(ByVal Area As AreaBase, ByVal AreaCanvas As DesignUIArea, ByRef vPagePosition As Short, ByVal OwnerCanvas As Canvas, ByVal AreaNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        ' Subareas are stacked in collection order. vPagePosition is ByRef, so the caller gets
        ' back the running position after this area and the next area can start there. Example:
        ' starting at 100 with heights 30 and 20, the subareas get tops of 100 and 130, and the
        ' caller receives 150.
        For Each tmpSubArea In Area.SubAreas
            ' The UI subarea is given the design-time DefaultValue of the Visible formula, not an
            ' evaluated result.
            Dim UiObject As New DesignUISubArea(DesignUICanvas, OwnerCanvas, tmpSubArea.Name, tmpSubArea.Visible.DefaultValue, tmpSubArea.Height)
            UiObject.Width = Design.UseableWidth
            ' This back-link from model to UI lets later code, such as ResizeShapesInArea, find
            ' the element on the canvas and read its Canvas.Top.
            tmpSubArea.DesignUIElement = UiObject
            Dim SubAreaNode = UiElementExplorer.AddNode(tmpSubArea, AreaNode, "")
            ' Display objects are placed before vPagePosition is advanced, so their offsets count
            ' from this subarea's top. The parameter is ByVal there, so the position is not moved
            ' by that call.
            AddSubAreaDisplayObjects(tmpSubArea, UiObject, vPagePosition, OwnerCanvas, SubAreaNode)
            ' The left edge is the design's left margin plus the page's horizontal offset inside
            ' the canvas, the same base used for left-aligned display objects.
            Canvas.SetLeft(UiObject, Design.LeftMargin + DesignUICanvas.PageXOffset)
            Canvas.SetTop(UiObject, vPagePosition)
            ' The sum is held in a Short, so a running total above 32767 raises an
            ' OverflowException.
            vPagePosition += tmpSubArea.Height
        Next
    End Sub
    ''' <summary>
    ''' Add The Collection of Display Objects to the Design Surface.
    ''' </summary>
    ''' <param name="SubArea">The SubArea Being Placed On The Surface.</param>
    ''' <param name="SubAreaCanvas">The Canvas that defines the SubArea.</param>
    ''' <remarks></remarks>
    Private Sub AddSubAreaDisplayObjects(ByVal SubArea As SubArea, ByVal SubAreaCanvas As DesignUISubArea, ByVal vPagePosition As Short, ByVal OwnerCanvas As Canvas, ByVal SubAreaNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        ' Every handled kind is placed the same way. Left alignment sets Canvas.Left from the
        ' page's left margin, and any other alignment sets Canvas.Right from the canvas's right
        ' edge. Top alignment sets Canvas.Top, and any other alignment sets Canvas.Bottom. Object
        ' types not named in the Select Case get no UI element and no explorer node.
        For Each tmpObject In SubArea.DisplayObjects
            Select Case tmpObject.DisplayObjectType
                ' The six field kinds share one branch because each is handled as a BaseField.
                Case ReportTypes.DisplayObjectTypeEnum.DataField, ReportTypes.DisplayObjectTypeEnum.TextField, ReportTypes.DisplayObjectTypeEnum.SummaryField, ReportTypes.DisplayObjectTypeEnum.LocalField, ReportTypes.DisplayObjectTypeEnum.FormulaField, ReportTypes.DisplayObjectTypeEnum.SpecialField
                    ' This is a narrowing assignment, so an object that is not a BaseField raises
                    ' an InvalidCastException here.
                    Dim tmpDataField As BaseField = tmpObject
                    Dim UiDisplayObject As New DesignUIDisplayObject(DesignUICanvas, SubAreaCanvas, tmpDataField)
                    tmpDataField.DesignUIElement = UiDisplayObject
                    If tmpDataField.HorizontalAlignment = HorizontalAlignment.Left Then
                        Canvas.SetLeft(UiDisplayObject, (Design.LeftMargin + DesignUICanvas.PageXOffset) + tmpDataField.HorizOffset)
                    Else
                        ' The distance is measured from the canvas's right edge. That distance is
                        ' the gap right of the page, plus the right margin, the object's offset
                        ' and 10. Example: canvas width 900, PageXOffset 50, PageWidth 800,
                        ' RightMargin 40 and HorizOffset 5 give 900 - 850 + 40 + 5 + 10 = 105.
                        Canvas.SetRight(UiDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + tmpDataField.HorizOffset + 10)
                    End If
                    If tmpDataField.VerticalAlignment = VerticalAlignment.Top Then
                        Canvas.SetTop(UiDisplayObject, vPagePosition + tmpDataField.VertOffset)
                    Else
                        ' Canvas.Bottom counts from the canvas's bottom edge, so the same sum of
                        ' page position and offset is measured upward from there.
                        Canvas.SetBottom(UiDisplayObject, vPagePosition + tmpDataField.VertOffset)
                    End If

                    ' Objects in a template subarea are locked on the surface and get no explorer
                    ' node, so the element explorer lists only objects that are not from the
                    ' template.
                    If SubArea.TemplateElement Then
                        UiDisplayObject.TemplateLocked = True
                    Else
                        ' The node goes under the subarea's node, with a label string that differs
                        ' per object kind.
                        Dim FieldNode = UiElementExplorer.AddNode(tmpDataField, SubAreaNode, "Field")
                    End If

                ' Form controls follow the same placement and locking rules as fields, under the
                ' "Form Control" label.
                Case ReportTypes.DisplayObjectTypeEnum.FormControl
                    Dim tmpFormControl As BasicFormControl = tmpObject
                    Dim UiDisplayObject As New DesignUIDisplayObject(DesignUICanvas, SubAreaCanvas, tmpFormControl)
                    tmpFormControl.DesignUIElement = UiDisplayObject
                    If tmpFormControl.HorizontalAlignment = HorizontalAlignment.Left Then
                        Canvas.SetLeft(UiDisplayObject, (Design.LeftMargin + DesignUICanvas.PageXOffset) + tmpFormControl.HorizOffset)
                    Else
                        Canvas.SetRight(UiDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + tmpFormControl.HorizOffset + 10)
                    End If
                    If tmpFormControl.VerticalAlignment = VerticalAlignment.Top Then
                        Canvas.SetTop(UiDisplayObject, vPagePosition + tmpFormControl.VertOffset)
                    Else
                        Canvas.SetBottom(UiDisplayObject, vPagePosition + tmpFormControl.VertOffset)
                    End If

                    If SubArea.TemplateElement Then
                        UiDisplayObject.TemplateLocked = True
                    Else
                        Dim FieldNode = UiElementExplorer.AddNode(tmpFormControl, SubAreaNode, "Form Control")
                    End If

                ' Shapes are placed like the other kinds here, and their height is changed
                ' afterwards by ResizeShapesInArea when they reach into another subarea.
                Case ReportTypes.DisplayObjectTypeEnum.Shape
                    Dim tmpShape As BasicShape = tmpObject
                    Dim UiDisplayObject As New DesignUIDisplayObject(DesignUICanvas, SubAreaCanvas, tmpShape)
                    tmpShape.DesignUIElement = UiDisplayObject
                    If tmpShape.HorizontalAlignment = HorizontalAlignment.Left Then
                        Canvas.SetLeft(UiDisplayObject, (Design.LeftMargin + DesignUICanvas.PageXOffset) + tmpShape.HorizOffset)
                    Else
                        Canvas.SetRight(UiDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + tmpShape.HorizOffset + 10)
                    End If
                    If tmpShape.VerticalAlignment = VerticalAlignment.Top Then
                        Canvas.SetTop(UiDisplayObject, vPagePosition + tmpShape.VertOffset)
                    Else
                        Canvas.SetBottom(UiDisplayObject, vPagePosition + tmpShape.VertOffset)
                    End If

                    If SubArea.TemplateElement Then
                        UiDisplayObject.TemplateLocked = True
                    Else
                        Dim FieldNode = UiElementExplorer.AddNode(tmpShape, SubAreaNode, "Shape")
                    End If

                ' Images use the same placement and template rules, under the "Image" label.
                Case ReportTypes.DisplayObjectTypeEnum.Image
                    Dim tmpImage As ImageDisplay = tmpObject
                    Dim UiDisplayObject As New DesignUIDisplayObject(DesignUICanvas, SubAreaCanvas, tmpImage)
                    tmpImage.DesignUIElement = UiDisplayObject
                    If tmpImage.HorizontalAlignment = HorizontalAlignment.Left Then
                        Canvas.SetLeft(UiDisplayObject, (Design.LeftMargin + DesignUICanvas.PageXOffset) + tmpImage.HorizOffset)
                    Else
                        Canvas.SetRight(UiDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + tmpImage.HorizOffset + 10)
                    End If
                    If tmpImage.VerticalAlignment = VerticalAlignment.Top Then
                        Canvas.SetTop(UiDisplayObject, vPagePosition + tmpImage.VertOffset)
                    Else
                        Canvas.SetBottom(UiDisplayObject, vPagePosition + tmpImage.VertOffset)
                    End If

                    If SubArea.TemplateElement Then
                        UiDisplayObject.TemplateLocked = True
                    Else
                        Dim FieldNode = UiElementExplorer.AddNode(tmpImage, SubAreaNode, "Image")
                    End If

                ' Sub reports use the same placement and template rules, under the "Sub Report"
                ' label.
                Case ReportTypes.DisplayObjectTypeEnum.SubReport
                    Dim tmpSubReport As SubReport = tmpObject
                    Dim UiDisplayObject As New DesignUIDisplayObject(DesignUICanvas, SubAreaCanvas, tmpSubReport)
                    tmpSubReport.DesignUIElement = UiDisplayObject
                    If tmpSubReport.HorizontalAlignment = HorizontalAlignment.Left Then
                        Canvas.SetLeft(UiDisplayObject, (Design.LeftMargin + DesignUICanvas.PageXOffset) + tmpSubReport.HorizOffset)
                    Else
                        Canvas.SetRight(UiDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Design.PageWidth) + Design.RightMargin + tmpSubReport.HorizOffset + 10)
                    End If
                    If tmpSubReport.VerticalAlignment = VerticalAlignment.Top Then
                        Canvas.SetTop(UiDisplayObject, vPagePosition + tmpSubReport.VertOffset)
                    Else
                        Canvas.SetBottom(UiDisplayObject, vPagePosition + tmpSubReport.VertOffset)
                    End If

                    If SubArea.TemplateElement Then
                        UiDisplayObject.TemplateLocked = True
                    Else
                        Dim FieldNode = UiElementExplorer.AddNode(tmpSubReport, SubAreaNode, "Sub Report")
                    End If

            End Select
        Next
    End Sub
#End Region


#Region "PropertyGrid Support"
    'Functions used to extract common text properties for the UI clipboard.
    Private Function GetClipboardPropertyValue(ByVal propertyName As String) As Object
        ' The property is read from each clipboard object through the metadata of
        ' ClipboardObjectsCommonClassType. Item 0 supplies the reference value, and the first
        ' later item that differs makes the result Nothing. An empty clipboard list also gives
        ' Nothing.
        Dim propValue As Object
        Dim propInfo As System.Reflection.PropertyInfo = Nothing
        Try
            ' GetProperty returns Nothing for a name that the type lacks. The GetValue call below
            ' then throws, and the handler shows a message box and returns Nothing.
            propInfo = ClipboardObjectsCommonClassType.GetProperty(propertyName)
        Catch
            Return Nothing
        End Try

        Try
            propValue = Nothing
            If ClipboardObjects.Count <> 0 Then
                propValue = propInfo.GetValue(ClipboardObjects(0), Nothing)
                ' The loop starts at index 1 because index 0 already supplied the value being
                ' compared.
                For x As Short = 1 To (ClipboardObjects.Count - 1)
                    If Not propInfo Is Nothing Then
                        ' Brushes are compared by reference, so two distinct brush objects of the
                        ' same colour count as different and give Nothing.
                        If TypeOf propValue Is Media.SolidColorBrush Then
                            If propValue IsNot propInfo.GetValue(ClipboardObjects(x), Nothing) Then
                                propValue = Nothing
                                Exit For
                            End If
                        Else
                            ' Other values use Visual Basic's late-bound <> comparison on Object.
                            If propValue <> propInfo.GetValue(ClipboardObjects(x), Nothing) Then
                                propValue = Nothing
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            Return propValue
        Catch ex As Exception
            ' A failure is reported to the user in a message box, and the caller receives Nothing,
            ' the same as for mixed values.
            Windows.Forms.MessageBox.Show("Cannot get GetPropertyValue - " + ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mixed or missing values become an empty string, so a text editor shows blank. Any other
    ''' value is converted to String by late-bound assignment.
    ''' </summary>
    Public Function GetClipboardTextValue(ByVal PropertyName As String) As String
        Dim val As String
        val = GetClipboardPropertyValue(PropertyName)
        If val Is Nothing Then
            val = ""
        End If
        Return val
    End Function

    Private Function GetClipboardColourValue(ByVal PropertyName As String) As Media.SolidColorBrush
        Dim colorValue As Media.SolidColorBrush
        colorValue = GetClipboardPropertyValue(PropertyName)
        If colorValue Is Nothing Then
            Return Nothing
        End If
        Return colorValue
    End Function

    ''' <summary>
    ''' A mixed or missing value falls back to True, which is returned through implicit conversion
    ''' to BooleanFormula.
    ''' </summary>
    Private Function GetClipboardBooleanValue(ByVal propertyName As String) As BooleanFormula
        Dim TextValue As Object
        TextValue = GetClipboardPropertyValue(propertyName)
        If TextValue Is Nothing Then
            TextValue = True
        End If

        Return TextValue
    End Function

    ''' <summary>
    ''' A mixed clipboard selection reports Normal weight.
    ''' </summary>
    Private Function GetClipboardFontWeightValue() As FontWeight
        Dim TextValue As Object
        TextValue = GetClipboardPropertyValue("FontWeight")
        If TextValue Is Nothing Then
            Return FontWeights.Normal
        End If

        Return TextValue
    End Function

    ''' <summary>
    ''' FontStyle is a structure, so a Nothing result arrives as its default value, and the =
    ''' Nothing test compares against that default.
    ''' </summary>
    Private Function GetClipboardFontStyleValue() As FontStyle
        Dim TextValue As FontStyle
        TextValue = GetClipboardPropertyValue("FontStyle")
        If TextValue = Nothing Then
            Return FontStyles.Normal
        End If

        Return TextValue
    End Function

    ''' <summary>
    ''' Alignment, decoration and border reads fall back to Left, None and None when the clipboard
    ''' objects disagree.
    ''' </summary>
    Private Function GetClipboardTextAlignValue() As TextAlignment
        Dim TextValue As Object
        TextValue = GetClipboardPropertyValue("TextAlignment")
        If TextValue Is Nothing Then
            Return TextAlignment.Left
        End If

        Return CType(TextValue, TextAlignment)
    End Function

    Private Function GetClipboardTextDecorationValue() As ReportTypes.TextDecorationEnum
        Dim TextValue As Object
        TextValue = GetClipboardPropertyValue("TextDecoration")
        If TextValue Is Nothing Then
            Return ReportTypes.TextDecorationEnum.None
        End If

        Return CType(TextValue, ReportTypes.TextDecorationEnum)
    End Function

    Private Function GetClipboardBorderValue(ByVal Border As String) As ReportTypes.BorderTypeEnum
        Dim TextValue As Object
        TextValue = GetClipboardPropertyValue(Border)
        If TextValue Is Nothing Then
            Return ReportTypes.BorderTypeEnum.None
        End If

        Return CType(TextValue, ReportTypes.BorderTypeEnum)
    End Function

    ''' <summary>
    ''' Each selected UI element is mapped to its model object and the property metadata for its
    ''' model type, so a mixed selection is allowed. Element 0 supplies the reference value. The
    ''' first later element whose value differs ends the loop with Nothing, and an empty selection
    ''' also gives Nothing.
    ''' </summary>
    Public Function GetPropertyValue(ByVal SelectedObjects As List(Of DesignUIBase), ByVal propertyName As String) As Object
        Dim propValue As Object
        Dim propInfo As System.Reflection.PropertyInfo = Nothing
        Dim tmpSrcObj As ReportElement
        Try
            propValue = Nothing
            If SelectedObjects.Count <> 0 Then
                If TypeOf (SelectedObjects(0)) Is DesignUIDisplayObject Then
                    ' Display objects of any kind are read through the property as declared on
                    ' DataField.
                    propInfo = GetType(DataField).GetProperty(propertyName)
                    tmpSrcObj = CType(SelectedObjects(0), DesignUIDisplayObject).DisplayObject
                ElseIf TypeOf (SelectedObjects(0)) Is DesignUISubArea Then
                    propInfo = GetType(SubArea).GetProperty(propertyName)
                    ' Subareas and areas are found in the design by the UI element's Name, while
                    ' bands, reports and display objects are reached directly from the UI element.
                    tmpSrcObj = ReportShared.FindSubArea(Design, CType(SelectedObjects(0), DesignUISubArea).Name)
                ElseIf TypeOf (SelectedObjects(0)) Is DesignUIArea Then
                    propInfo = GetType(AreaBase).GetProperty(propertyName)
                    tmpSrcObj = ReportShared.FindArea(Design, CType(SelectedObjects(0), DesignUIArea).Name)
                ElseIf TypeOf (SelectedObjects(0)) Is DesignUIBand Then
                    propInfo = GetType(Band).GetProperty(propertyName)
                    tmpSrcObj = CType(SelectedObjects(0), DesignUIBand).Band
                ElseIf TypeOf (SelectedObjects(0)) Is DesignUIReport Then
                    propInfo = GetType(InsightReport).GetProperty(propertyName)
                    tmpSrcObj = CType(SelectedObjects(0), DesignUIReport).Report
                Else
                    ' If the first element is of a kind not listed, the method returns Nothing at
                    ' once.
                    Return Nothing
                End If
                propValue = propInfo.GetValue(tmpSrcObj, Nothing)
                ' A later element of an unlisted kind leaves propInfo and tmpSrcObj as set for the
                ' element before it. That element's value is read again and matches, so the
                ' unlisted element does not affect the result.
                For x As Short = 1 To (SelectedObjects.Count - 1)
                    If Not propInfo Is Nothing Then
                        If TypeOf (SelectedObjects(x)) Is DesignUIDisplayObject Then
                            propInfo = GetType(DataField).GetProperty(propertyName)
                            tmpSrcObj = CType(SelectedObjects(x), DesignUIDisplayObject).DisplayObject
                        ElseIf TypeOf (SelectedObjects(x)) Is DesignUISubArea Then
                            propInfo = GetType(SubArea).GetProperty(propertyName)
                            tmpSrcObj = ReportShared.FindSubArea(Design, CType(SelectedObjects(x), DesignUISubArea).Name)
                        ElseIf TypeOf (SelectedObjects(x)) Is DesignUIArea Then
                            propInfo = GetType(AreaBase).GetProperty(propertyName)
                            tmpSrcObj = ReportShared.FindArea(Design, CType(SelectedObjects(x), DesignUIArea).Name)
                        ElseIf TypeOf (SelectedObjects(x)) Is DesignUIBand Then
                            propInfo = GetType(Band).GetProperty(propertyName)
                            tmpSrcObj = CType(SelectedObjects(x), DesignUIBand).Band
                        ElseIf TypeOf (SelectedObjects(x)) Is DesignUIReport Then
                            propInfo = GetType(InsightReport).GetProperty(propertyName)
                            tmpSrcObj = CType(SelectedObjects(x), DesignUIReport).Report
                        End If

                        If TypeOf propValue Is Media.SolidColorBrush Then
                            If propValue IsNot propInfo.GetValue(tmpSrcObj, Nothing) Then
                                propValue = Nothing
                                Exit For
                            End If
                        ElseIf TypeOf propValue Is BooleanFormula Then
                            ' BooleanFormula values are compared by calling their default member
                            ' with two Nothing arguments on both sides, not by comparing the
                            ' objects themselves.
                            If CType(propValue, BooleanFormula)(Nothing, Nothing) <> CType(propInfo.GetValue(tmpSrcObj, Nothing), BooleanFormula)(Nothing, Nothing) Then
                                propValue = Nothing
                                Exit For
                            End If
                        Else
                            ' For every other type, the late-bound <> decides equality, as in the
                            ' clipboard version.
                            If propValue <> propInfo.GetValue(tmpSrcObj, Nothing) Then
                                propValue = Nothing
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
            Return propValue
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Cannot get GetPropertyValue - " + ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This wraps GetPropertyValue and maps a mixed or missing value to an empty string for text
    ''' editors.
    ''' </summary>
    Public Function GetTextValue(ByVal SelectedObjects As List(Of DesignUIBase), ByVal PropertyName As String) As String
        Dim val As String
        val = GetPropertyValue(SelectedObjects, PropertyName)
        If val Is Nothing Then
            val = ""
        End If
        Return val
    End Function

    Public Function GetColourValue(ByVal SelectedObjects As List(Of DesignUIBase), ByVal PropertyName As String) As Media.SolidColorBrush
        Dim colorValue As Media.SolidColorBrush
        colorValue = GetPropertyValue(SelectedObjects, PropertyName)
        If colorValue Is Nothing Then
            Return Nothing
        End If
        Return colorValue
    End Function

    ''' <summary>
    ''' A mixed or missing Visible value counts as visible. Otherwise the formula's DefaultValue is
    ''' returned.
    ''' </summary>
    Public Function GetVisibleValue(ByVal SelectedObjects As List(Of DesignUIBase)) As Boolean
        Dim TextValue As BooleanFormula
        TextValue = GetPropertyValue(SelectedObjects, "Visible")
        If TextValue Is Nothing Then
            Return True
        Else
            Return TextValue.DefaultValue
        End If
    End Function

    ''' <summary>
    ''' This gives the label for the show/hide command. "Hide" is returned only when all selected
    ''' elements agree and the formula's default member, called with (Nothing, Nothing), yields
    ''' True. Mixed and false both give "Show". Note that this reads the default member, while
    ''' GetVisibleValue reads DefaultValue.
    ''' </summary>
    Public Function GetVisibleText(ByVal SelectedObjects As List(Of DesignUIBase)) As String
        Dim TextValue As BooleanFormula
        TextValue = GetPropertyValue(SelectedObjects, "Visible")
        If TextValue Is Nothing OrElse Not TextValue(Nothing, Nothing) Then
            Return "Show"
        Else
            Return "Hide"
        End If
    End Function

    ''' <summary>
    ''' This is True only when every selected element has exactly Bold. Other heavy weights, such as
    ''' SemiBold, and mixed selections give False.
    ''' </summary>
    Public Function GetBoldValue(ByVal SelectedObjects As List(Of DesignUIBase)) As Boolean
        Dim TextValue As Object
        TextValue = GetPropertyValue(SelectedObjects, "FontWeight")
        If TextValue Is Nothing Then
            Return False
        End If

        ' Select Case compares FontWeight values with the structure's equality operator.
        Select Case CType(TextValue, System.Windows.FontWeight)
            Case FontWeights.Bold
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Italic and oblique are tested separately, so an oblique selection reports False here and
    ''' True in GetObliqueValue.
    ''' </summary>
    Public Function GetItalicValue(ByVal SelectedObjects As List(Of DesignUIBase)) As Boolean
        Dim TextValue As System.Windows.FontStyle
        TextValue = GetPropertyValue(SelectedObjects, "FontStyle")
        If TextValue = Nothing Then
            Return False
        End If

        Select Case TextValue
            Case FontStyles.Italic
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function GetObliqueValue(ByVal SelectedObjects As List(Of DesignUIBase)) As Boolean
        Dim TextValue As System.Windows.FontStyle
        TextValue = GetPropertyValue(SelectedObjects, "FontStyle")
        If TextValue = Nothing Then
            Return False
        End If

        Select Case TextValue
            Case FontStyles.Oblique
                Return True
            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' The requested decoration is compared with the shared value. It is True only when the whole
    ''' selection has exactly that decoration.
    ''' </summary>
    Public Function GetTextDecorationValue(ByVal SelectedObjects As List(Of DesignUIBase), ByVal TextDecoration As ReportTypes.TextDecorationEnum) As Boolean
        Dim TextValue As Object
        TextValue = GetPropertyValue(SelectedObjects, "TextDecoration")
        If TextValue Is Nothing Then
            Return False
        End If
        If TextValue = TextDecoration Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' This is True only when every selected element shares the given alignment, so a mixed
    ''' selection marks no alignment as active.
    ''' </summary>
    Public Function GetTextAlignValue(ByVal SelectedObjects As List(Of DesignUIBase), ByVal TextAlignment As TextAlignment) As Boolean
        Dim TextValue As Object
        TextValue = GetPropertyValue(SelectedObjects, "TextAlignment")
        If TextValue Is Nothing Then
            Return False
        End If
        If TextValue = TextAlignment Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Border names the property to read, so the same method can test any border property against
    ''' the given type.
    ''' </summary>
    Public Function GetBorderValue(ByVal SelectedObjects As List(Of DesignUIBase), ByVal Border As String, ByVal BorderType As ReportTypes.BorderTypeEnum) As Boolean
        Dim TextValue As Object
        TextValue = GetPropertyValue(SelectedObjects, Border)
        If TextValue Is Nothing Then
            Return False
        End If
        If TextValue = BorderType Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region


#Region "Zoom Support"
    ''' <summary>
    ''' Resize the designer UI surface so that everything fits.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeDesignUICanvas()
        ' The method does nothing until a design is loaded and a tab is selected.
        If Design Is Nothing Then Exit Sub
        Dim tmpTab = tabControl.SelectedTab
        If tmpTab Is Nothing Then
            Exit Sub
        End If

        ' This relies on the tab page's first control being a Panel whose first control is the
        ' ElementHost holding the DesignSurface. Any other layout makes these casts fail.
        Dim DockPanel As Windows.Forms.Panel = tmpTab.TabPage.Controls(0)
        Dim elemHost As System.Windows.Forms.Integration.ElementHost = DockPanel.Controls(0)
        ' The shared DesignUICanvas field is pointed at the selected tab's canvas, so code that
        ' runs later places elements on that tab.
        DesignUICanvas = CType(elemHost.Child, DesignSurface).DesignUICanvas
        ' ZoomFactor is a percentage applied to the page's right edge plus 10. Example:
        ' PageXOffset 50, PageWidth 800 and ZoomFactor 150 give (860 * 150) / 100 = 1290.
        Dim MaxWidth As Integer = CInt(((DesignUICanvas.PageXOffset + Design.PageWidth + 10) * ZoomFactor) / 100)
        ' The height adds 150 to the design's minimum height before zooming. Example:
        ' MinDesignHeight 600 at zoom 100 gives 750.
        Dim MaxHeight As Integer = CInt(((50 + Design.MinDesignHeight() + 100) * ZoomFactor) / 100)

        DesignUICanvas.Height = MaxHeight
        DesignUICanvas.Width = MaxWidth
    End Sub

    ''' <summary>
    ''' Resize the shapes that reach into a lower sub area.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeShapes()
        ' Page header and page footer exist only when the design is a report.
        If Design.isReport() = True Then
            ResizeShapesInArea(Design.asReport.PageHeader)
            ResizeShapesInArea(Design.asReport.PageFooter)
        End If

        ResizeShapesInArea(Design.Header)
        ResizeShapesInArea(Design.Footer)

        ' In the design and at each band level, only the first detail area is resized.
        If Design.Details.Count <> 0 Then
            ResizeShapesInArea(Design.Details(0))
        End If

        ' The walk follows only the first child band at each level, going down one chain until a
        ' band has no children.
        If Design.ChildBands.Count <> 0 Then
            Dim CurrentLevel As Band
            CurrentLevel = Design.ChildBands.Item(0)
            Do While CurrentLevel IsNot Nothing
                ResizeShapesInArea(CurrentLevel.Header)
                ResizeShapesInArea(CurrentLevel.Footer)
                If CurrentLevel.Details.Count <> 0 Then
                    ResizeShapesInArea(CurrentLevel.Details(0))
                End If

                If CurrentLevel.ChildBands.Count <> 0 Then
                    CurrentLevel = CurrentLevel.ChildBands.Item(0)
                Else
                    CurrentLevel = Nothing
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' A shape whose bottom subarea differs from its own is stretched from its top down to that
    ''' subarea's top plus BottomVertOffset. Example: bottom top 300, shape top 120 and offset 15
    ''' give a height of 195. Shapes whose bottom subarea is their own keep their height.
    ''' </summary>
    Private Sub ResizeShapesInArea(ByVal Area As AreaBase)
        For Each tmpSubArea In Area.SubAreas
            For Each tmpDisplayObject In tmpSubArea.DisplayObjects
                If tmpDisplayObject.DisplayObjectType = ReportTypes.DisplayObjectTypeEnum.Shape Then
                    Dim CurrentUIObject As ReportDesignControls.DesignUIDisplayObject = tmpDisplayObject.DesignUIElement
                    ' A shape stores its bottom subarea by name, and the name is resolved against
                    ' the whole design.
                    Dim BottomSubArea As SubArea = ReportShared.FindSubArea(Design, CType(tmpDisplayObject, BasicShape).BottomSubArea)
                    If tmpSubArea IsNot BottomSubArea Then
                        ' These positions come from the Canvas.Top values set when the surface was
                        ' built, so this must run after the UI elements exist.
                        Dim BottomTop As Integer = Canvas.GetTop(BottomSubArea.DesignUIElement)
                        Dim currTop As Integer = Canvas.GetTop(CurrentUIObject)
                        ' When the stretched height would fall below 1, currTop is pulled up so
                        ' the height comes out as exactly 1. Only this local value moves, and the
                        ' shape's Canvas.Top stays where it was. Example: BottomTop 200, currTop
                        ' 250, BottomVertOffset 10 gives -40, so currTop becomes 209 and the
                        ' height becomes 1.
                        If BottomTop - currTop + CType(tmpDisplayObject, BasicShape).BottomVertOffset < 1 Then currTop = BottomTop + CType(tmpDisplayObject, BasicShape).BottomVertOffset - 1
                        CurrentUIObject.Height = BottomTop - currTop + CType(tmpDisplayObject, BasicShape).BottomVertOffset
                    End If
                End If
            Next
        Next
    End Sub
#End Region

#Region "PeekMessage Support"
    ' user32's PeekMessage, which the loop below calls with the Win32 MSG structure (ReportDesigner.7),
    ' declared as the part declares its other user32 call (PropertyColorEditorService).
    <DllImport("User32")>
    Private Shared Function PeekMessage(ByRef lpMsg As MSG, hWnd As HandleRef, wMsgFilterMin As Integer, wMsgFilterMax As Integer, wRemoveMsg As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Accessing Handle on a disposed control throws, so a disposed designer returns first.
    ''' </summary>
    Private Sub RemovePendingMessages(ByVal msgMin As Integer, ByVal msgMax As Integer)
        If Me.IsDisposed Then
            Return
        End If

        Dim pendingMsg As New MSG
        Dim hwnd As IntPtr = Me.Handle
        ' The flag &H1 is PM_REMOVE. Each message for this window within the range is taken off
        ' the queue and never dispatched, and the loop ends when none are left.
        While PeekMessage(pendingMsg, New HandleRef(Me, hwnd), msgMin, msgMax, &H1)
            ' Discard each pending message in the range.
        End While
    End Sub
#End Region

    ''' <summary>
    ''' A nudge moves 10 units while Ctrl is held, and 1 unit otherwise.
    ''' </summary>
    Private Function NudgeAmount() As Integer
        If My.Computer.Keyboard.CtrlKeyDown Then
            Return 10
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' The search goes in this order: the primary report's page footer, then at each band level
    ''' down the first-child chain its header and then its footer, and at the deepest level its
    ''' first detail. The search stops at the first area for which IsBottomArea returns True. The
    ''' design's own header, footer and details are not searched here.
    ''' </summary>
    Private Sub FindBottomAreaOfShape(ByVal ShapeBottom As Integer, ByVal Shape As BasicShape)
        If Design.isReport() = True Then
            If (IsBottomArea(Design.PrimaryReport.PageFooter, Shape, ShapeBottom)) Then
                Exit Sub
            End If
        End If
        If Design.ChildBands.Count <> 0 Then
            Dim CurrentLevel As Band
            CurrentLevel = Design.ChildBands.Item(0)
            While Not CurrentLevel Is Nothing
                If (IsBottomArea(CurrentLevel.Header, Shape, ShapeBottom)) Then Exit Sub
                If (IsBottomArea(CurrentLevel.Footer, Shape, ShapeBottom)) Then Exit Sub
                If (CurrentLevel.ChildBands.Count <> 0) Then
                    CurrentLevel = CurrentLevel.ChildBands.Item(0)
                Else
                    If (CurrentLevel.Details.Count <> 0) Then
                        If (IsBottomArea(CurrentLevel.Details(0), Shape, ShapeBottom)) Then Exit Sub
                    End If
                    CurrentLevel = Nothing
                End If
            End While
        End If
    End Sub
End Class
