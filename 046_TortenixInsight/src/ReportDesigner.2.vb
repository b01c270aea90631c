' Turns a toolbar or menu tool click into an edit of the report design shown in the designer.
' ProcessMenuTool switches on the tool's key and does one of these: changes the objects in
' DesignUICanvas.SelectedObjects, changes report-level page settings, manages local and formula
' field definitions through tvFieldExplorer, manages image resources in the toolbox, or opens a
' wizard. Most object cases write each change twice, once to the on-screen WPF element and once to
' the model field or display object, so the canvas and the stored design stay in step without a
' full reload. Changes to the page, the report or the sub-area structure instead call LoadDesign
' after SetModified. Cut and Copy fill ClipboardObjects, which Paste later clones into a selected
' sub area, and the image commands act on curToolBarItem. The function returns False only for a
' key that matches no case and is neither a page-size key on a report design nor a key starting
' with Margin; every other key returns True.
#Region " Imports "
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Windows.Markup
Imports System.IO
Imports System.Windows
Imports System.Windows.Annotations
Imports System.Windows.Annotations.Storage
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging

Imports System.Printing

Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports System.Windows.Documents
Imports System.Windows.Ink
Imports System.Windows.Input
Imports System.Windows.Media.Animation

Imports Infragistics.Documents
Imports Infragistics.Documents.Rtf
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Table

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinChart

Imports Tortenix.Insight.ReportTypes
Imports Tortenix.Insight.ReportDesignControls
Imports Tortenix.Insight.ReportWizards.BaseWizards
Imports Tortenix.Insight.ReportWizards.OrderBy
Imports System.Windows.Input.Keyboard
Imports Microsoft.Win32
#End Region
Partial Public Class ReportDesigner
    Inherits System.Windows.Forms.UserControl

#Region " ProcessMenuTool "

    ''' <summary>
    ''' Called with the tool event from the toolbar manager, and the key string alone picks the
    ''' action. A True result means the key was consumed here. That holds even when a dialog was
    ''' cancelled or nothing changed because the selection was empty.
    ''' </summary>
    Public Function ProcessMenuTool(e As ToolEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "FontList"
                ' The font name comes straight from the FontListTool text. It is written both to
                ' the visible TextBlock and to the field's FontFamilyName, so what the designer
                ' shows matches what is stored without reloading the design.
                Dim strFontName As String = CType(e.Tool, FontListTool).Text
                For Each wDisplayObject As DesignUIDisplayObject In DesignUICanvas.SelectedObjects
                    wDisplayObject.TextBlockControl.FontFamily = New System.Windows.Media.FontFamily(strFontName)
                    wDisplayObject.Field.FontFamilyName = strFontName
                Next
                SetModified()
                Return True

            Case "FontSize"
                ' The combo text is converted with CInt, so a typed value such as 10.5 is rounded
                ' to a whole number. Non-numeric text raises an exception that this case does not
                ' catch.
                Dim bFontSize As Integer = CInt(CType(e.Tool, ComboBoxTool).Text)
                For Each wDisplayObject As DesignUIDisplayObject In DesignUICanvas.SelectedObjects
                    wDisplayObject.TextBlockControl.FontSize = bFontSize
                    wDisplayObject.Field.FontSize = bFontSize
                Next
                SetModified()
                Return True

            Case "ForeColor"
                Try
                    Dim wBrush As System.Windows.Media.SolidColorBrush
                    ' Color.Name from System.Drawing is the known colour name, such as Red or
                    ' WindowText, for named colours and an eight-digit ARGB hex string for all
                    ' others. The branches below turn either form into a WPF colour.
                    Dim strColour As String = CType(e.Tool, PopupColorPickerTool).SelectedColor.Name

                    ' A hex name starting with ff is a fully opaque colour, and prefixing # gives
                    ' the #AARRGGBB form the WPF ColorConverter parses. For example, ff336699
                    ' becomes #ff336699.
                    If Mid(strColour, 1, 2) = "ff" Then
                        wBrush = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#" & strColour), System.Windows.Media.Color))
                    ElseIf strColour = "WindowText" Then
                        ' WindowText is a system colour name, so its red, green and blue parts are
                        ' read from System.Drawing.SystemColors. FromRgb then rebuilds them as an
                        ' opaque WPF colour.
                        Dim wColour As System.Windows.Media.Color = System.Windows.Media.Color.FromRgb(System.Drawing.SystemColors.WindowText.R, System.Drawing.SystemColors.WindowText.G, System.Drawing.SystemColors.WindowText.B)
                        wBrush = New System.Windows.Media.SolidColorBrush(wColour)
                    Else
                        ' Remaining names, such as Red, are passed to the WPF converter unchanged.
                        ' Any name it cannot parse throws and is handled by the Catch below.
                        wBrush = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString(strColour), System.Windows.Media.Color))
                    End If

                    ' Unlike the font cases, the foreground is stored on DisplayObject rather than
                    ' on Field. The same brush instance is shared by every selected object.
                    For Each wDisplayObject As DesignUIDisplayObject In DesignUICanvas.SelectedObjects
                        wDisplayObject.TextBlockControl.Foreground = wBrush
                        wDisplayObject.DisplayObject.Foreground = wBrush
                    Next
                    SetModified()
                Catch ex As Exception
                    Tortenix.CoreV4.CoreFunctions.ShowMessage("The fore colour cannot be changed to this colour", "Change Fore Colour")
                End Try
                Return True

            Case "Background"
                ' The background colour name is used with # prepended, except for the special name
                ' Transparent. Every selected object is cast to DesignUIDisplayObject here, so
                ' this case expects a selection made up of display objects only.
                Dim iColour As String = CType(e.Tool, PopupColorPickerTool).SelectedColor.Name
                For Each wDisplayObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' Only text-bearing field types own a TextBlock whose background must be
                    ' painted. Other types, such as shapes, skip this block and only get the
                    ' display object background set below.
                    Select Case CType(wDisplayObject, DesignUIDisplayObject).DisplayObjectType
                        Case DisplayObjectTypeEnum.DataField, _
                    DisplayObjectTypeEnum.TextField, _
                    DisplayObjectTypeEnum.SummaryField, _
                    DisplayObjectTypeEnum.LocalField, _
                    DisplayObjectTypeEnum.FormulaField, _
                    DisplayObjectTypeEnum.SpecialField

                            ' #00FFFFFF has an alpha of zero, so the brush is fully transparent
                            ' rather than white.
                            If iColour = "Transparent" Then
                                CType(wDisplayObject, DesignUIDisplayObject).TextBlockControl.Background = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#00FFFFFF"), System.Windows.Media.Color))
                            Else
                                CType(wDisplayObject, DesignUIDisplayObject).TextBlockControl.Background = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#" & iColour), System.Windows.Media.Color))
                            End If
                    End Select

                    ' The stored background is set for every selected object regardless of type,
                    ' using the same Transparent rule as the TextBlock above.
                    If iColour = "Transparent" Then
                        CType(wDisplayObject, DesignUIDisplayObject).DisplayObject.Background = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#00FFFFFF"), System.Windows.Media.Color))
                    Else
                        CType(wDisplayObject, DesignUIDisplayObject).DisplayObject.Background = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#" & iColour), System.Windows.Media.Color))
                    End If
                Next
                SetModified()
                Return True

            Case "BorderColor"
                ' Border colour is applied only to DesignUIDisplayObject items, so any selected
                ' sub areas are skipped rather than cast.
                Dim iColour As String = CType(e.Tool, PopupColorPickerTool).SelectedColor.Name
                For Each wDisplayObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wDisplayObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wDisplayObject, DesignUIDisplayObject)
                        ' Only the model field's BorderStroke is set here. Unlike the thickness
                        ' case, SetObjectAttributes is not called afterwards.
                        wDesignUIDisplayObject.Field.BorderStroke = (New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#" & iColour), System.Windows.Media.Color)))
                    End If
                Next
                SetModified()
                Return True

            Case "BorderThickness"
                ' CDbl accepts fractional thicknesses such as 0.5 from the combo text. After each
                ' field is updated, SetObjectAttributes is called on its object.
                Dim bThickness As Double = CDbl(CType(e.Tool, ComboBoxTool).Text)
                For Each wDisplayObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wDisplayObject, DesignUIDisplayObject).Field.BorderStrokeThickness = bThickness

                    Call CType(wDisplayObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                SetModified()
                Return True

            Case "Opacity"
                ' Opacity is read as a Double from the combo text and stored on the display
                ' object, not on the field, before SetObjectAttributes runs.
                Dim iOpacity As Double = CDbl(CType(e.Tool, ComboBoxTool).Text)
                For Each wDisplayObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wDisplayObject, DesignUIDisplayObject).DisplayObject.Opacity = iOpacity
                    Call CType(wDisplayObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                SetModified()
                Return True

            Case "PageColour"
                ' Page colour belongs to the report rather than to selected objects. After the
                ' design is marked modified, the whole design is loaded again with LoadDesign.
                DesignUICanvas.ReportUIReport.Report.Background = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#" & CType(e.Tool, PopupColorPickerTool).SelectedColor.Name), System.Windows.Media.Color))
                Call SetModified()
                Call LoadDesign()
                Return True

            Case "PageBorderColour"
                DesignUICanvas.ReportUIReport.Report.PageBorderStroke = New System.Windows.Media.SolidColorBrush(CType(ColorConverter.ConvertFromString("#" & CType(e.Tool, PopupColorPickerTool).SelectedColor.Name), System.Windows.Media.Color))
                Call SetModified()
                Call LoadDesign()
                Return True

            Case "ReportExplorer"
                ' The four dock panes are addressed by position. Index 0 is toggled by
                ' ReportExplorer, 1 by Properties, 2 by ToolBox and 3 by FieldExplorer, so
                ' reordering the panes changes which tool controls which pane. Flipping Closed
                ' opens a closed pane and closes an open one.
                CType(Me.DockManager.ControlPanes(0), DockableControlPane).Closed = Not CType(Me.DockManager.ControlPanes(0), DockableControlPane).Closed
                Return True

            Case "Properties"
                CType(Me.DockManager.ControlPanes(1), DockableControlPane).Closed = Not CType(Me.DockManager.ControlPanes(1), DockableControlPane).Closed
                Return True

            Case "ToolBox"
                CType(Me.DockManager.ControlPanes(2), DockableControlPane).Closed = Not CType(Me.DockManager.ControlPanes(2), DockableControlPane).Closed
                Return True

            Case "FieldExplorer"
                CType(Me.DockManager.ControlPanes(3), DockableControlPane).Closed = Not CType(Me.DockManager.ControlPanes(3), DockableControlPane).Closed
                Return True

            Case "EditText"
                ' In-place text editing is left entirely to EditText; this case does not call
                ' SetModified itself.
                Call EditText()
                Return True

            Case "FormatPaste"
                ' Applies the formatting held by the GetClipboard helpers to every selected
                ' display object. Selected items that are not display objects, such as sub areas,
                ' are skipped.
                For Each wDisplayObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wDisplayObject) Is DesignUIDisplayObject Then
                        Dim wField As BaseField = (CType(wDisplayObject, DesignUIDisplayObject).Field)
                        Dim strValue As String

                        ' Font family and font size are overwritten only when the stored text is
                        ' non-empty. Every property after them is assigned unconditionally from
                        ' the clipboard values.
                        strValue = GetClipboardTextValue("FontFamilyName")
                        If strValue <> "" Then wField.FontFamilyName = strValue
                        strValue = GetClipboardTextValue("FontSize")
                        ' CByte limits the pasted font size to the range 0 through 255; a larger
                        ' stored value raises an overflow exception.
                        If strValue <> "" Then wField.FontSize = CByte(strValue)

                        wField.FontWeight = GetClipboardFontWeightValue()
                        wField.FontStyle = GetClipboardFontStyleValue()
                        wField.TextDecoration = GetClipboardTextDecorationValue()
                        wField.TextAlignment = GetClipboardTextAlignValue()

                        wField.BottomBorder = GetClipboardBorderValue("BottomBorder")
                        wField.TopBorder = GetClipboardBorderValue("TopBorder")
                        wField.LeftBorder = GetClipboardBorderValue("LeftBorder")
                        wField.RightBorder = GetClipboardBorderValue("RightBorder")

                        wField.Visible = GetClipboardBooleanValue("Visible")
                        ' Opacity, MultiLine and BorderStrokeThickness are converted from text
                        ' with CDbl and CBool, so the stored text must be in a form those
                        ' conversions accept.
                        wField.Opacity = CDbl(GetClipboardTextValue("Opacity"))
                        wField.Foreground = GetClipboardColourValue("Foreground")
                        wField.Background = GetClipboardColourValue("Background")

                        wField.Format = GetClipboardTextValue("Format")
                        wField.MultiLine = CBool(GetClipboardTextValue("MultiLine"))

                        wField.BorderStroke = GetClipboardColourValue("BorderStroke")
                        wField.BorderStrokeThickness = CDbl(GetClipboardTextValue("BorderStrokeThickness"))


                        ' All pasted properties are written to the field first, and then the
                        ' object is refreshed once with SetObjectAttributes.
                        CType(wDisplayObject, DesignUIDisplayObject).SetObjectAttributes()
                    End If
                Next
                Call SetModified()
                Return True

            ' Pastes every object in ClipboardObjects into each selected sub area. nBottom records
            ' the lowest point the pasted objects reach, so the sub area can be grown to fit.
            ' nBottom is declared outside the sub-area loop, so its value carries over from one
            ' target sub area to the next.
            Case "Paste"
                Dim nBottom As Short = 0
                Dim bReload As Boolean = False

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUISubArea Then
                        Dim wDesignUISubArea As DesignUISubArea = CType(wSubReportObject, DesignUISubArea)

                        ' The UI sub area is matched to its model SubArea through its Name.
                        Dim wSubArea As SubArea = FindSubArea(Me.Design, wDesignUISubArea.Name)
                        ' The sub area's canvas top is the base to which each pasted object's
                        ' VertOffset is added when the object is placed.
                        Dim iTop As Integer = Canvas.GetTop(wDesignUISubArea)

                        ' Each clipboard entry is cloned, so pasting the same clipboard twice
                        ' creates separate objects rather than two views of one.
                        For Each wDisplayObject As DisplayObject In ClipboardObjects
                            Dim wNewDisplayObject As DisplayObject = Nothing

                            Select Case wDisplayObject.DisplayObjectType
                                Case DisplayObjectTypeEnum.DataField
                                    ' Every clone is constructed with the source's Parent and
                                    ' Name, and then the type's clone method copies the remaining
                                    ' settings. The clone is added to the target sub area's
                                    ' collection only after the Select.
                                    wNewDisplayObject = New DataField(wDisplayObject.Parent, wDisplayObject.Name)
                                    CType(wDisplayObject, DataField).CloneDataField(wNewDisplayObject)

                                Case DisplayObjectTypeEnum.LocalField
                                    wNewDisplayObject = New LocalField(wDisplayObject.Parent, wDisplayObject.Name)
                                    CType(wDisplayObject, LocalField).CloneField(wNewDisplayObject)

                                Case DisplayObjectTypeEnum.FormulaField
                                    wNewDisplayObject = New FormulaField(wDisplayObject.Parent, wDisplayObject.Name)
                                    CType(wDisplayObject, FormulaField).CloneField(wNewDisplayObject)

                                Case DisplayObjectTypeEnum.TextField
                                    wNewDisplayObject = New TextField(wDisplayObject.Parent, wDisplayObject.Name)
                                    CType(wDisplayObject, TextField).CloneTextField(CType(wNewDisplayObject, TextField))

                                Case DisplayObjectTypeEnum.SpecialField
                                    wNewDisplayObject = New SpecialField(wDisplayObject.Parent, wDisplayObject.Name)
                                    CType(wDisplayObject, SpecialField).CloneSpecialField(wNewDisplayObject)

                                Case DisplayObjectTypeEnum.SummaryField
                                    ' Summary fields need their summary type, detail field name
                                    ' and band name at construction. These are taken from the
                                    ' source before the rest is cloned.
                                    With CType(wDisplayObject, SummaryField)
                                        wNewDisplayObject = New SummaryField( _
                                            wDisplayObject.Parent, _
                                            .FieldSummaryType, _
                                            .DetailFieldName, _
                                            .Name, _
                                            .BandName)
                                        CType(wDisplayObject, SummaryField).CloneSummaryField(CType(wNewDisplayObject, SummaryField))
                                    End With


                                Case DisplayObjectTypeEnum.Shape
                                    ' Shapes are split by ShapeType into the line, rectangle and
                                    ' chart classes, and CloneShape then copies the shared shape
                                    ' settings.
                                    Select Case CType(wDisplayObject, BasicShape).ShapeType
                                        Case ShapeTypeEnum.Line
                                            wNewDisplayObject = New LineShape(wDisplayObject.Parent, wDisplayObject.Name)
                                        Case ShapeTypeEnum.Rectangle
                                            wNewDisplayObject = New RectangleShape(wDisplayObject.Parent, wDisplayObject.Name)
                                        Case ShapeTypeEnum.Chart
                                            wNewDisplayObject = New ChartShape(wDisplayObject.Parent, wDisplayObject.Name)
                                    End Select

                                    CType(wDisplayObject, BasicShape).CloneShape(CType(wNewDisplayObject, BasicShape))
                            End Select

                            wSubArea.DisplayObjects.Add(wNewDisplayObject)

                            ' For top-anchored objects the lowest point is VertOffset plus Height;
                            ' for bottom-anchored ones only VertOffset counts. For example, a
                            ' top-anchored field with VertOffset 40 and Height 15 raises nBottom
                            ' to 55.
                            If wNewDisplayObject.VerticalAlignment = VerticalAlignment.Top Then
                                If wNewDisplayObject.VertOffset + wNewDisplayObject.Height > nBottom Then nBottom = wNewDisplayObject.VertOffset + wNewDisplayObject.Height
                            Else
                                If wNewDisplayObject.VertOffset > nBottom Then nBottom = wNewDisplayObject.VertOffset
                            End If

                            Dim wDesignUIDisplayObject As New DesignUIDisplayObject(DesignUICanvas, wDesignUISubArea, wNewDisplayObject)

                            If wNewDisplayObject.HorizontalAlignment = HorizontalAlignment.Left Then
                                ' Left-anchored objects are placed from the page's left edge on
                                ' the canvas. With LeftMargin 20, PageXOffset 100 and HorizOffset
                                ' 30, the left position is 150.
                                Canvas.SetLeft(wDesignUIDisplayObject, DesignUICanvas.Design.LeftMargin + DesignUICanvas.PageXOffset + wNewDisplayObject.HorizOffset)
                            Else
                                ' Right-anchored objects measure HorizOffset from the right
                                ' margin. With canvas width 1000, PageXOffset 100, PageWidth 800,
                                ' RightMargin 20 and HorizOffset 5, the right distance is 1000 -
                                ' 900 + 20 + 5 + 10 = 135. The horizontal alignment cases below
                                ' rebuild right positions with this same formula.
                                Canvas.SetRight(wDesignUIDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Me.Design.PageWidth) + Me.Design.RightMargin + wNewDisplayObject.HorizOffset + 10)
                            End If

                            If wNewDisplayObject.VerticalAlignment = VerticalAlignment.Top Then
                                ' Bottom-anchored objects use SetBottom with the same sum of sub
                                ' area top and VertOffset that top-anchored objects use with
                                ' SetTop.
                                Canvas.SetTop(wDesignUIDisplayObject, iTop + wNewDisplayObject.VertOffset)
                            Else
                                Canvas.SetBottom(wDesignUIDisplayObject, iTop + wNewDisplayObject.VertOffset)
                            End If

                            ' A node for the new object is added under its sub area in the element
                            ' explorer, so the explorer lists the pasted object.
                            Dim wNode As UltraTreeNode = UiElementExplorer.AddNode(wNewDisplayObject, wSubArea, wNewDisplayObject.DisplayObjectType.ToString())

                            wDesignUIDisplayObject.SetObjectAttributes()

                            ' The model object keeps a reference back to the UI element that was
                            ' just built for it and given its attributes.
                            wNewDisplayObject.DesignUIElement = wDesignUIDisplayObject

                        Next

                        ' If the pasted objects reach below the sub area, both the UI sub area and
                        ' the model sub area take nBottom as their height, and a reload is
                        ' requested. For example, a sub area 50 high with nBottom 55 becomes 55
                        ' high.
                        If nBottom > wDesignUISubArea.Height Then
                            wDesignUISubArea.Height = nBottom
                            wSubArea.Height = nBottom
                            bReload = True
                        End If
                    End If
                Next

                Call SetModified()

                ' LoadDesign runs once, after all target sub areas are processed, and only when at
                ' least one of them had to grow.
                If bReload = True Then Call LoadDesign()
                Return True

            Case "Cut"
                ' The clipboard is emptied first, so afterwards it holds only the objects from
                ' this cut.
                ClipboardObjects.Clear()

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                        ' The model DisplayObject is kept on the clipboard, while its UI element,
                        ' its explorer node and its entry in the sub area's DisplayObjects are
                        ' removed. Paste later builds fresh UI elements from clones of it.
                        ClipboardObjects.Add(wDesignUIDisplayObject.DisplayObject)
                        'Remove From Design Canvas
                        DesignUICanvas.Children.Remove(wSubReportObject)
                        'Remove from Field Explorer and Object Collection
                        UiElementExplorer.RemoveNode(wDesignUIDisplayObject.DisplayObject)
                        ' The object's owning canvas is its DesignUISubArea, and that name leads
                        ' to the model sub area whose collection held the object.
                        Dim wSubArea As SubArea = FindSubArea(Me.Design, CType(wSubReportObject.OwnerCanvas, DesignUISubArea).Name)
                        wSubArea.DisplayObjects.Remove(wDesignUIDisplayObject.DisplayObject)

                    End If
                Next
                'Fix For Too Many Deleted Fields From Field Explorer
                DesignUICanvas.SelectedObjects.Clear()
                Call SetModified()
                Return True

            Case "Copy"
                ' Copy stores references to the selected objects' models, not copies; cloning
                ' happens at Paste. Edits made to the originals before pasting therefore appear in
                ' the pasted objects. The design itself is unchanged, so SetModified is not
                ' called.
                ClipboardObjects.Clear()

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                        ClipboardObjects.Add(wDesignUIDisplayObject.DisplayObject)
                    End If
                Next
                Return True

            Case "SelectAllInArea"
                Call SelectAllInArea()
                Return True

            Case "DeleteObject"
                Call DeleteObject()
                Return True

            Case "Bold"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' The Checked state of the StateButtonTool after the click decides the
                    ' direction. Checked makes every selected object bold and unchecked makes
                    ' every one normal, so all selected objects end with the same weight whatever
                    ' they had before. Each selected item is cast to DesignUIDisplayObject.
                    If CType(e.Tool, StateButtonTool).Checked Then
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontWeight = FontWeights.Bold
                        CType(wSubReportObject, DesignUIDisplayObject).Field.FontWeight = FontWeights.Bold
                    Else
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontWeight = FontWeights.Normal
                        CType(wSubReportObject, DesignUIDisplayObject).Field.FontWeight = FontWeights.Normal
                    End If
                Next
                Call SetModified()
                Return True

            Case "Italic"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If CType(e.Tool, StateButtonTool).Checked Then
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontStyle = FontStyles.Italic
                        CType(wSubReportObject, DesignUIDisplayObject).Field.FontStyle = FontStyles.Italic
                    Else
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontStyle = FontStyles.Normal
                        CType(wSubReportObject, DesignUIDisplayObject).Field.FontStyle = FontStyles.Normal
                    End If
                Next
                Call SetModified()
                Return True

            Case "Oblique"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If CType(e.Tool, StateButtonTool).Checked Then
                        ' Italic and Oblique both write FontStyle, so turning one on replaces the
                        ' other, and turning either off sets Normal.
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontStyle = FontStyles.Oblique
                        CType(wSubReportObject, DesignUIDisplayObject).Field.FontStyle = FontStyles.Oblique
                    Else
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontStyle = FontStyles.Normal
                        CType(wSubReportObject, DesignUIDisplayObject).Field.FontStyle = FontStyles.Normal
                    End If
                Next
                Call SetModified()
                Return True

            Case "Underline"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If CType(e.Tool, StateButtonTool).Checked Then
                        ' Underline is added to the TextBlock's decoration collection and ORed
                        ' into the field's TextDecoration flags, so any strikethrough flag already
                        ' set stays in place.
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.TextDecorations.Add(TextDecorations.Underline)
                        CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration = CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration Or TextDecorationEnum.Underline
                    Else
                        ' Turning underline off clears every visual decoration and masks the field
                        ' flags down to the strikethrough bit. For example, Underline Or
                        ' Strikethrough becomes Strikethrough, which the following step then draws
                        ' again on the TextBlock.
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.TextDecorations.Clear()
                        CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration = CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration And TextDecorationEnum.Strikethrough
                        'Add Strikethrouh back if nessersary
                        If (CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration And TextDecorationEnum.Strikethrough) <> 0 Then _
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.TextDecorations.Add(TextDecorations.Strikethrough)
                    End If
                Next
                Call SetModified()
                Return True

            Case "Strikethrough"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If CType(e.Tool, StateButtonTool).Checked Then
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.TextDecorations.Add(TextDecorations.Strikethrough)
                        CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration = CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration Or TextDecorationEnum.Strikethrough
                    Else
                        ' Mirrors the underline case: clearing keeps only the underline flag in
                        ' the field, and the underline is drawn again if that flag was set.
                        CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.TextDecorations.Clear()
                        CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration = CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration And TextDecorationEnum.Underline
                        'Add Underline Back In if nessersary
                        If (CType(wSubReportObject, DesignUIDisplayObject).Field.TextDecoration And TextDecorationEnum.Underline) <> 0 Then _
                         CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.TextDecorations.Add(TextDecorations.Underline)
                    End If
                Next
                Call SetModified()
                Return True

            Case "ClearFormat"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    With CType(wSubReportObject, DesignUIDisplayObject)
                        ' Clear format resets decorations, font family, size, style and weight to
                        ' the report defaults on both the TextBlock and the field. Alignment,
                        ' colours and borders are left unchanged.
                        .TextBlockControl.TextDecorations.Clear()
                        .Field.TextDecoration = TextDecorationEnum.None
                        .TextBlockControl.FontFamily = New System.Windows.Media.FontFamily(ReportDefaultFontFamilyName)
                        .Field.FontFamilyName = ReportDefaultFontFamilyName
                        .TextBlockControl.FontSize = ReportDefaultFontSize
                        .Field.FontSize = ReportDefaultFontSize
                        .TextBlockControl.FontStyle = FontStyles.Normal
                        .Field.FontStyle = FontStyles.Normal
                        .TextBlockControl.FontWeight = FontWeights.Normal
                        .Field.FontWeight = FontWeights.Normal
                    End With
                Next
                Call SetModified()
                Return True

            Case "GrowFont"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' Finds the current size in FontSizeList and moves to the next entry. The loop
                    ' stops one short of the end, so the last size has no successor. A size that
                    ' is not in the list, or is already its last entry, stays as it is. For
                    ' example, if the list held 10 followed by 12, a 10-point field becomes 12.
                    For wLoop As Short = 0 To FontSizeList.Length - 2
                        If CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontSize = FontSizeList(wLoop) Then
                            CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontSize = FontSizeList(wLoop + 1)
                            CType(wSubReportObject, DesignUIDisplayObject).Field.FontSize = FontSizeList(wLoop + 1)
                            Exit For
                        End If
                    Next
                Next
                Call SetModified()
                Return True

            Case "ShrinkFont"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' Starts at index 1, so the first entry has no predecessor. A match at index i
                    ' takes the size at i - 1, and sizes missing from the list are left unchanged.
                    For wLoop As Short = 1 To FontSizeList.Length - 1
                        If CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontSize = FontSizeList(wLoop) Then
                            CType(wSubReportObject, DesignUIDisplayObject).TextBlockControl.FontSize = FontSizeList(wLoop - 1)
                            CType(wSubReportObject, DesignUIDisplayObject).Field.FontSize = FontSizeList(wLoop - 1)
                            Exit For
                        End If
                    Next
                Next
                Call SetModified()
                Return True

            Case "AlignLeft"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    With CType(wSubReportObject, DesignUIDisplayObject)
                        ' Text alignment is set on both the TextBlock and the field, so the change
                        ' shows at once and is also stored.
                        .TextBlockControl.TextAlignment = System.Windows.TextAlignment.Left
                        .Field.TextAlignment = System.Windows.TextAlignment.Left
                    End With
                Next
                Call SetModified()
                Return True

            Case "AlignCentre"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    With CType(wSubReportObject, DesignUIDisplayObject)
                        .TextBlockControl.TextAlignment = System.Windows.TextAlignment.Center
                        .Field.TextAlignment = System.Windows.TextAlignment.Center
                    End With
                Next
                Call SetModified()
                Return True

            Case "AlignJustified"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    With CType(wSubReportObject, DesignUIDisplayObject)
                        .TextBlockControl.TextAlignment = System.Windows.TextAlignment.Justify
                        .Field.TextAlignment = System.Windows.TextAlignment.Justify
                    End With
                Next
                Call SetModified()
                Return True

            Case "AlignRight"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    With CType(wSubReportObject, DesignUIDisplayObject)
                        .TextBlockControl.TextAlignment = System.Windows.TextAlignment.Right
                        .Field.TextAlignment = System.Windows.TextAlignment.Right
                    End With
                Next
                Call SetModified()
                Return True

            Case "BottomBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' Setting one border side leaves the other three as they were, and
                    ' SetObjectAttributes is called after the field changes.
                    CType(wSubReportObject, DesignUIDisplayObject).Field.BottomBorder = BorderTypeEnum.SingleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "TopBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.TopBorder = BorderTypeEnum.SingleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "LeftBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.LeftBorder = BorderTypeEnum.SingleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "RightBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.RightBorder = BorderTypeEnum.SingleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "OutsideBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' Outside border sets all four sides to a single line in one step.
                    CType(wSubReportObject, DesignUIDisplayObject).Field.TopBorder = BorderTypeEnum.SingleLine
                    CType(wSubReportObject, DesignUIDisplayObject).Field.LeftBorder = BorderTypeEnum.SingleLine
                    CType(wSubReportObject, DesignUIDisplayObject).Field.RightBorder = BorderTypeEnum.SingleLine
                    CType(wSubReportObject, DesignUIDisplayObject).Field.BottomBorder = BorderTypeEnum.SingleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "DoubleLeftBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' The double-line variants follow the same pattern as the single-line ones,
                    ' using BorderTypeEnum.DoubleLine.
                    CType(wSubReportObject, DesignUIDisplayObject).Field.LeftBorder = BorderTypeEnum.DoubleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "DoubleRightBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.RightBorder = BorderTypeEnum.DoubleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "DoubleTopBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.TopBorder = BorderTypeEnum.DoubleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "DoubleBottomBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.BottomBorder = BorderTypeEnum.DoubleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "DoubleOutsideBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    CType(wSubReportObject, DesignUIDisplayObject).Field.TopBorder = BorderTypeEnum.DoubleLine
                    CType(wSubReportObject, DesignUIDisplayObject).Field.LeftBorder = BorderTypeEnum.DoubleLine
                    CType(wSubReportObject, DesignUIDisplayObject).Field.RightBorder = BorderTypeEnum.DoubleLine
                    CType(wSubReportObject, DesignUIDisplayObject).Field.BottomBorder = BorderTypeEnum.DoubleLine
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "ClearBorder"
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' Clearing sets all four sides to None.
                    CType(wSubReportObject, DesignUIDisplayObject).Field.TopBorder = BorderTypeEnum.None
                    CType(wSubReportObject, DesignUIDisplayObject).Field.LeftBorder = BorderTypeEnum.None
                    CType(wSubReportObject, DesignUIDisplayObject).Field.RightBorder = BorderTypeEnum.None
                    CType(wSubReportObject, DesignUIDisplayObject).Field.BottomBorder = BorderTypeEnum.None
                    Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                Next
                Call SetModified()
                Return True

            Case "Visible"
                ' Checked means hidden here: a checked Visible tool stores a False BooleanFormula,
                ' and unchecking stores True. Display objects are refreshed with
                ' SetObjectAttributes. Sub areas have the Visible setting changed on both the
                ' model sub area and the UI sub area.
                Dim wSubArea As SubArea
                Dim wArea As SubArea

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If CType(e.Tool, StateButtonTool).Checked Then
                        If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                            ' Visibility is stored as a BooleanFormula built from the owner, the
                            ' property name and a constant value, replacing whatever formula the
                            ' object had before.
                            CType(wSubReportObject, DesignUIDisplayObject).DisplayObject.Visible = New BooleanFormula(CType(wSubReportObject, DesignUIDisplayObject).DisplayObject, "Visible", False)
                            Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                        ElseIf TypeOf (wSubReportObject) Is DesignUISubArea Then
                            ' The model sub area is found through the UI sub area's name.
                            wSubArea = ReportShared.FindSubArea(Me.Design, CType(wSubReportObject, DesignUISubArea).Name)
                            wSubArea.Visible = New BooleanFormula(wSubArea, "Visible", False)
                            CType(wSubReportObject, DesignUISubArea).Visible = False
                        End If
                    Else
                        If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                            CType(wSubReportObject, DesignUIDisplayObject).DisplayObject.Visible = New BooleanFormula(CType(wSubReportObject, DesignUIDisplayObject).DisplayObject, "Visible", True)
                            Call CType(wSubReportObject, DesignUIDisplayObject).SetObjectAttributes()
                        ElseIf TypeOf (wSubReportObject) Is DesignUISubArea Then
                            wArea = ReportShared.FindSubArea(Me.Design, CType(wSubReportObject, DesignUISubArea).Name)
                            wArea.Visible = New BooleanFormula(wArea, "Visible", True)
                            CType(wSubReportObject, DesignUISubArea).Visible = True
                        End If
                    End If
                Next
                Call SetModified()
                Return True

            Case "NudgeLeft"
                ' Nudging is left to the Nudge methods, and none of these cases calls SetModified
                ' itself.
                NudgeLeft()
                Return True

            Case "NudgeRight"
                NudgeRight()
                Return True

            Case "NudgeUp"
                NudgeUp()
                Return True

            Case "NudgeDown"
                NudgeDown()
                Return True

            Case "NudgeDownAndExtend"
                NudgeDownAndExtend()
                Return True

            Case "NudgeUpAndReduce"
                NudgeUpAndReduce()
                Return True

#Region " Align Objects Top "

            Case "AlignObjectsTop"
                ' Vertical alignment works per sub area. The distinct owner canvases of the
                ' selected objects are collected first, so each object is aligned only with others
                ' in the same sub area.
                Dim wList As New List(Of DesignUISubArea)
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If Not wList.Contains(CType(wSubReportObject.OwnerCanvas, DesignUISubArea)) Then wList.Add(CType(wSubReportObject.OwnerCanvas, DesignUISubArea))
                Next

                For Each wSubArea As DesignUISubArea In wList
                    ' Short.MaxValue is the starting minimum, so the first object's top always
                    ' replaces it. Every sub area in the list owns at least one selected object.
                    Dim iTop As Integer = Short.MaxValue

                    For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubReportObject.OwnerCanvas Is wSubArea Then
                            ' For bottom-anchored objects, the top edge is derived as canvas
                            ' bottom minus height.
                            If wSubReportObject.VerticalAlignment = VerticalAlignment.Top Then
                                If Canvas.GetTop(wSubReportObject) < iTop Then iTop = Canvas.GetTop(wSubReportObject)
                            Else
                                If Canvas.GetBottom(wSubReportObject) - wSubReportObject.Height < iTop Then iTop = CInt(Canvas.GetBottom(wSubReportObject) - wSubReportObject.Height)
                            End If
                        End If
                    Next

                    For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubReportObject.OwnerCanvas Is wSubArea Then

                            ' The sub area's canvas top converts between VertOffset, which is
                            ' relative to the sub area, and canvas coordinates.
                            Dim wTopMargin As Short = Canvas.GetTop(wSubReportObject.OwnerCanvas)

                            If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                                Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                                If wDesignUIDisplayObject.DisplayObject.VerticalAlignment = VerticalAlignment.Top Then
                                    ' The offset shrinks by the object's distance below the shared
                                    ' top. For example, with the sub area at 100 and objects at
                                    ' tops 120 and 130, the second object's VertOffset 30 loses 10
                                    ' to become 20, and it is placed at 100 + 20 = 120.
                                    wDesignUIDisplayObject.DisplayObject.VertOffset -= (Canvas.GetTop(wSubReportObject) - iTop)
                                    Canvas.SetTop(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset)
                                Else
                                    ' Bottom-anchored objects move by the same difference,
                                    ' computed from their derived top, and their canvas bottom is
                                    ' set from the updated offset.
                                    wDesignUIDisplayObject.DisplayObject.VertOffset -= (Canvas.GetBottom(wSubReportObject) - wDesignUIDisplayObject.Height - iTop)
                                    Canvas.SetBottom(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset + wDesignUIDisplayObject.Height)
                                End If
                            End If
                            ' UpdateDesignElement is called for every selected object in the sub
                            ' area, including ones that are not display objects.
                            Call UpdateDesignElement(wSubReportObject)
                        End If
                    Next
                Next
                Call SetModified()
                Return True
#End Region

#Region " Align Objects Bottom "

            Case "AlignObjectsBottom"
                ' Bottom alignment uses the same per-sub-area grouping but looks for the largest
                ' bottom edge, starting from 0.
                Dim wList As New List(Of DesignUISubArea)
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If Not wList.Contains(wSubReportObject.OwnerCanvas) Then wList.Add(wSubReportObject.OwnerCanvas)
                Next

                For Each wSubArea As DesignUISubArea In wList
                    Dim iBottom As Integer = 0

                    For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubReportObject.OwnerCanvas Is wSubArea Then
                            If wSubReportObject.VerticalAlignment = VerticalAlignment.Top Then
                                If Canvas.GetTop(wSubReportObject) + wSubReportObject.Height > iBottom Then iBottom = CInt(Canvas.GetTop(wSubReportObject) + wSubReportObject.Height)
                            Else
                                If Canvas.GetBottom(wSubReportObject) > iBottom Then iBottom = CInt(Canvas.GetBottom(wSubReportObject))
                            End If
                        End If
                    Next

                    For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubReportObject.OwnerCanvas Is wSubArea Then
                            Dim wTopMargin As Short = Canvas.GetTop(wSubReportObject.OwnerCanvas)

                            If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                                Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                                If wDesignUIDisplayObject.DisplayObject.VerticalAlignment = VerticalAlignment.Top Then
                                    ' The offset grows by the gap between the object's bottom and
                                    ' the shared bottom. For example, in a sub area at top 100
                                    ' with bottoms 130 and 145, the object with top 120 and height
                                    ' 10 gets VertOffset 20 - (130 - 145) = 35. It is placed at
                                    ' 135, so its bottom is 145.
                                    wDesignUIDisplayObject.DisplayObject.VertOffset -= (Canvas.GetTop(wSubReportObject) + wSubReportObject.Height - iBottom)
                                    Canvas.SetTop(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset)
                                Else
                                    wDesignUIDisplayObject.DisplayObject.VertOffset -= (Canvas.GetBottom(wSubReportObject) - wDesignUIDisplayObject.Height - iBottom)
                                    Canvas.SetBottom(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset + wDesignUIDisplayObject.Height)
                                End If
                            End If
                            Call UpdateDesignElement(wSubReportObject)
                        End If
                    Next
                Next
                Call SetModified()
                Return True
#End Region

#Region " Align Objects Left "

            Case "AlignObjectsLeft"
                ' Horizontal alignment is not grouped by sub area. All selected objects share one
                ' page width, so the smallest left edge across the whole selection is used.
                Dim iLeft As Integer = Short.MaxValue

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If wSubReportObject.HorizontalAlignment = HorizontalAlignment.Left Then
                        If Canvas.GetLeft(wSubReportObject) < iLeft Then iLeft = CInt(Canvas.GetLeft(wSubReportObject))
                    Else
                        ' A right-anchored object's left edge is derived as its canvas right value
                        ' minus its width.
                        If Canvas.GetRight(wSubReportObject) - wSubReportObject.Width < iLeft Then iLeft = CInt(Canvas.GetRight(wSubReportObject) - wSubReportObject.Width)
                    End If
                Next

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    ' The owner canvas's left position converts between HorizOffset and canvas
                    ' coordinates.
                    Dim wLeftMargin As Short = Canvas.GetLeft(wSubReportObject.OwnerCanvas)

                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                        If wDesignUIDisplayObject.DisplayObject.HorizontalAlignment = HorizontalAlignment.Left Then
                            ' For example, with the owner at left 40 and objects at lefts 60 and
                            ' 90, the second object's HorizOffset 50 drops by 30 to 20, and it is
                            ' placed at 40 + 20 = 60.
                            wDesignUIDisplayObject.DisplayObject.HorizOffset -= (Canvas.GetLeft(wSubReportObject) - iLeft)
                            Canvas.SetLeft(wDesignUIDisplayObject, wLeftMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset)
                        Else
                            wDesignUIDisplayObject.DisplayObject.HorizOffset -= (Canvas.GetRight(wSubReportObject) - wDesignUIDisplayObject.Width - iLeft)
                            ' Right-anchored objects get their canvas right value rebuilt from the
                            ' updated HorizOffset, using the same formula Paste uses.
                            Canvas.SetRight(wDesignUIDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Me.Design.PageWidth) + Me.Design.RightMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset + 10)
                        End If
                    End If
                    Call UpdateDesignElement(wSubReportObject)
                Next
                Call SetModified()
                Return True
#End Region

#Region " Align Objects Right "

            Case "AlignObjectsRight"
                ' Right alignment starts from 0, and each left-anchored object whose left plus
                ' width exceeds the running value raises it.
                Dim iRight As Integer = 0

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If wSubReportObject.HorizontalAlignment = HorizontalAlignment.Left Then
                        If Canvas.GetLeft(wSubReportObject) + wSubReportObject.Width > iRight Then iRight = CInt(Canvas.GetLeft(wSubReportObject) + wSubReportObject.Width)
                    Else
                        If Canvas.GetRight(wSubReportObject) < iRight Then iRight = CInt(Canvas.GetRight(wSubReportObject))
                    End If
                Next

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    Dim wLeftMargin As Short = Canvas.GetLeft(wSubReportObject.OwnerCanvas)

                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                        If wDesignUIDisplayObject.DisplayObject.HorizontalAlignment = HorizontalAlignment.Left Then
                            ' For example, with iRight 300 and an object at left 150 with width
                            ' 100, HorizOffset grows by 50, which moves the object's right edge to
                            ' 300.
                            wDesignUIDisplayObject.DisplayObject.HorizOffset -= (Canvas.GetLeft(wSubReportObject) + wSubReportObject.Width - iRight)
                            Canvas.SetLeft(wDesignUIDisplayObject, wLeftMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset)
                        Else
                            wDesignUIDisplayObject.DisplayObject.HorizOffset -= (Canvas.GetRight(wSubReportObject) - iRight)
                            Canvas.SetRight(wDesignUIDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Me.Design.PageWidth) + Me.Design.RightMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset + 10)
                        End If
                    End If

                    Call UpdateDesignElement(wSubReportObject)
                Next
                Call SetModified()
                Return True
#End Region

#Region " Align Vert Centre "

            Case "AlignVertCentre"
                ' Vertical centring also works per sub area. The combined top and bottom of the
                ' sub area's selected objects define a span, and every object in it is centred on
                ' that span's midpoint.
                Dim wList As New List(Of DesignUISubArea)
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If Not wList.Contains(wSubReportObject.OwnerCanvas) Then wList.Add(wSubReportObject.OwnerCanvas)
                Next

                For Each wSubArea As DesignUISubArea In wList
                    Dim iTop As Integer = Short.MaxValue
                    Dim iBottom As Integer = 0

                    For Each wSubObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubObject.OwnerCanvas Is wSubArea Then

                            If wSubObject.VerticalAlignment = VerticalAlignment.Top Then
                                If Canvas.GetTop(wSubObject) < iTop Then iTop = CInt(Canvas.GetTop(wSubObject))
                            Else
                                If Canvas.GetBottom(wSubObject) - wSubObject.Height < iTop Then iTop = CInt(Canvas.GetBottom(wSubObject) - wSubObject.Height)
                            End If

                            If wSubObject.VerticalAlignment = VerticalAlignment.Top Then
                                If Canvas.GetTop(wSubObject) + wSubObject.Height > iBottom Then iBottom = CInt(Canvas.GetTop(wSubObject) + wSubObject.Height)
                            Else
                                If Canvas.GetBottom(wSubObject) > iBottom Then iBottom = CInt(Canvas.GetBottom(wSubObject))
                            End If
                        End If
                    Next

                    ' The midpoint uses integer division; for example, iTop 120 and iBottom 161
                    ' give 120 + 20 = 140.
                    Dim iCentre As Integer = iTop + ((iBottom - iTop) \ 2)

                    For Each wSubObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubObject.OwnerCanvas Is wSubArea Then

                            Dim wTopMargin As Short = Canvas.GetTop(wSubObject.OwnerCanvas)

                            If TypeOf (wSubObject) Is DesignUIDisplayObject Then
                                Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubObject, DesignUIDisplayObject)

                                If wDesignUIDisplayObject.DisplayObject.VerticalAlignment = VerticalAlignment.Top Then
                                    ' The shift is the object's top minus the centre plus half its
                                    ' height. For example, centre 140 and an object at top 120
                                    ' with height 10 give 120 - 140 + 5 = -15. VertOffset grows by
                                    ' 15, and the object's middle lands on 140.
                                    wDesignUIDisplayObject.DisplayObject.VertOffset -= (Canvas.GetTop(wSubObject) - iCentre + CLng(wSubObject.Height) \ 2)
                                    Canvas.SetTop(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset)
                                Else
                                    wDesignUIDisplayObject.DisplayObject.VertOffset -= (Canvas.GetBottom(wSubObject) - wDesignUIDisplayObject.Height - iCentre + CLng(wSubObject.Height) \ 2)
                                    Canvas.SetBottom(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset + wDesignUIDisplayObject.Height)
                                End If

                            End If
                            Call UpdateDesignElement(wSubObject)
                        End If
                    Next
                Next

                Call SetModified()
                Return True
#End Region

#Region " Align Horiz Centre "

            Case "AlignHorizCentre"
                Dim iLeft As Integer = Short.MaxValue
                Dim iRight As Integer = 0

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If wSubReportObject.HorizontalAlignment = HorizontalAlignment.Left Then
                        If Canvas.GetLeft(wSubReportObject) < iLeft Then iLeft = CInt(Canvas.GetLeft(wSubReportObject))
                    Else
                        If Canvas.GetRight(wSubReportObject) - wSubReportObject.Width < iLeft Then iLeft = CInt(Canvas.GetRight(wSubReportObject) - wSubReportObject.Width)
                    End If

                    If wSubReportObject.HorizontalAlignment = HorizontalAlignment.Left Then
                        If Canvas.GetLeft(wSubReportObject) + wSubReportObject.Width > iRight Then iRight = CInt(Canvas.GetLeft(wSubReportObject) + wSubReportObject.Width)
                    Else
                        If Canvas.GetRight(wSubReportObject) < iRight Then iRight = CInt(Canvas.GetRight(wSubReportObject))
                    End If
                Next

                ' The horizontal centre is taken across the whole selection, not per sub area, as
                ' the midpoint of the smallest left and the largest right found above.
                Dim iCentre As Integer = iLeft + ((iRight - iLeft) \ 2)

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    Dim wLeftMargin As Short = Canvas.GetLeft(wSubReportObject.OwnerCanvas)

                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                        If wDesignUIDisplayObject.DisplayObject.HorizontalAlignment = HorizontalAlignment.Left Then
                            ' For example, with centre 300 and an object at left 200 with width
                            ' 80, the shift is 200 - 300 + 40 = -60. HorizOffset grows by 60, and
                            ' the object spans 260 to 340.
                            wDesignUIDisplayObject.DisplayObject.HorizOffset -= (Canvas.GetLeft(wSubReportObject) - iCentre + CLng(wSubReportObject.Width) \ 2)
                            Canvas.SetLeft(wDesignUIDisplayObject, wLeftMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset)
                        Else
                            wDesignUIDisplayObject.DisplayObject.HorizOffset -= (Canvas.GetRight(wSubReportObject) - wDesignUIDisplayObject.Width - (0 - iCentre) + CLng(wSubReportObject.Width) \ 2)
                            Canvas.SetRight(wDesignUIDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Me.Design.PageWidth) + Me.Design.RightMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset + 10)
                        End If
                    End If

                    Call UpdateDesignElement(wSubReportObject)
                Next

                Call SetModified()
                Return True

#End Region

#Region " Horiz Centre "

            Case "HorizCentre"
                ' HorizCentre centres each object on the page's usable width rather than on the
                ' other selected objects. The centre is half of UseableWidth in sub-area
                ' coordinates.
                Dim iCentre As Integer = CInt(DesignUICanvas.Design.UseableWidth \ 2)

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    Dim wLeftMargin As Short = Canvas.GetLeft(wSubReportObject.OwnerCanvas)

                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                        If wDesignUIDisplayObject.DisplayObject.HorizontalAlignment = HorizontalAlignment.Left Then
                            ' For example, UseableWidth 600 gives a centre of 300, so a
                            ' left-anchored object 100 wide gets HorizOffset 250.
                            wDesignUIDisplayObject.DisplayObject.HorizOffset = CInt(iCentre - CLng(wSubReportObject.Width) \ 2)
                            Canvas.SetLeft(wDesignUIDisplayObject, wLeftMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset)
                        Else
                            ' For right-anchored objects, the offset is set to the centre plus
                            ' half the width, and the canvas right value is rebuilt with the
                            ' shared formula.
                            wDesignUIDisplayObject.DisplayObject.HorizOffset = CInt(iCentre + CLng(wSubReportObject.Width) \ 2)
                            Canvas.SetRight(wDesignUIDisplayObject, DesignUICanvas.Width - (DesignUICanvas.PageXOffset + Me.Design.PageWidth) + Me.Design.RightMargin + wDesignUIDisplayObject.DisplayObject.HorizOffset + 10)
                        End If
                    End If

                    Call UpdateDesignElement(wSubReportObject)
                Next
                Call SetModified()
                Return True
#End Region

#Region " Vert Centre "

            Case "VertCentre"
                Dim wList As New List(Of DesignUISubArea)
                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If Not wList.Contains(wSubReportObject.OwnerCanvas) Then wList.Add(wSubReportObject.OwnerCanvas)
                Next

                For Each wSubArea As DesignUISubArea In wList
                    ' VertCentre centres objects within their own sub area, using half that sub
                    ' area's height as the centre.
                    Dim iCentre As Integer = CInt(CLng(wSubArea.Height) \ 2)

                    For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                        If wSubReportObject.OwnerCanvas Is wSubArea Then

                            Dim wTopMargin As Short = Canvas.GetTop(wSubReportObject.OwnerCanvas)

                            If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                                Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                                If wDesignUIDisplayObject.DisplayObject.VerticalAlignment = VerticalAlignment.Top Then
                                    ' For example, a sub area 60 high and an object 20 high give
                                    ' VertOffset 30 - 10 = 20.
                                    wDesignUIDisplayObject.DisplayObject.VertOffset = CInt(iCentre - CLng(wSubReportObject.Height) \ 2)
                                    Canvas.SetTop(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset)
                                Else
                                    wDesignUIDisplayObject.DisplayObject.VertOffset = CInt(iCentre + CLng(wSubReportObject.Height) \ 2)
                                    Canvas.SetBottom(wDesignUIDisplayObject, wTopMargin + wDesignUIDisplayObject.DisplayObject.VertOffset + wDesignUIDisplayObject.Height)
                                End If
                            End If
                            Call UpdateDesignElement(wSubReportObject)
                        End If
                    Next
                Next
                Call SetModified()
                Return True
#End Region

#Region " Make Same "

            Case "MakeSameSize"
                ' Make-same sizing takes the largest width and height across the whole selection,
                ' sub areas included. It applies them only to display objects, and the values pass
                ' through CShort when stored.
                Dim nWidth As Integer = 0
                Dim nHeight As Integer = 0

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If wSubReportObject.Width > nWidth Then nWidth = CInt(wSubReportObject.Width)
                    If wSubReportObject.Height > nHeight Then nHeight = CInt(wSubReportObject.Height)
                Next

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                        wDesignUIDisplayObject.DisplayObject.Width = CShort(nWidth)
                        wDesignUIDisplayObject.DisplayObject.Height = CShort(nHeight)
                        Call wDesignUIDisplayObject.SetObjectAttributes()
                    End If
                Next
                Call SetModified()
                Return True

            Case "MakeSameHeight"
                ' Height and width have separate cases that use the same largest-value rule for
                ' one dimension only.
                Dim nHeight As Integer = 0

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If wSubReportObject.Height > nHeight Then nHeight = CInt(wSubReportObject.Height)
                Next

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                        wDesignUIDisplayObject.DisplayObject.Height = CShort(nHeight)
                        Call wDesignUIDisplayObject.SetObjectAttributes()
                    End If
                Next
                Call SetModified()
                Return True

            Case "MakeSameWidth"
                Dim nWidth As Integer = 0

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If wSubReportObject.Width > nWidth Then nWidth = CInt(wSubReportObject.Width)
                Next

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                        wDesignUIDisplayObject.DisplayObject.Width = CShort(nWidth)
                        Call wDesignUIDisplayObject.SetObjectAttributes()
                    End If
                Next
                Call SetModified()
                Return True
#End Region

#Region " Portrait & Landscape "

            Case "Portrait"
                ' Orientation and margins change only when the orientation actually differs, so
                ' choosing the current orientation keeps any margins set earlier.
                If Design.PrimaryReport().PageOrientation <> PageOrientation.Portrait Then
                    Me.Design.PrimaryReport().PageOrientation = PageOrientation.Portrait
                    ' Switching to portrait resets all four margins to 20, overwriting margins
                    ' chosen from the margin menus.
                    DesignUICanvas.Design.TopMargin = 20
                    DesignUICanvas.Design.BottomMargin = 20
                    DesignUICanvas.Design.LeftMargin = 20
                    DesignUICanvas.Design.RightMargin = 20

                    Call LoadDesign()
                    Call SetModified()
                End If
                Return True

            Case "Landscape"
                If Design.PrimaryReport().PageOrientation <> PageOrientation.Landscape Then
                    Me.Design.PrimaryReport().PageOrientation = PageOrientation.Landscape
                    ' Landscape uses its own fixed margins: top 20, bottom 10, and left and right
                    ' 50.
                    DesignUICanvas.Design.TopMargin = 20
                    DesignUICanvas.Design.BottomMargin = 10
                    DesignUICanvas.Design.LeftMargin = 50
                    DesignUICanvas.Design.RightMargin = 50

                    Call LoadDesign()
                    Call SetModified()
                End If
                Return True
#End Region

#Region " Page Border "

            Case "PageBorderFine"
                ' Page border style is a report-level setting, so the design is loaded again after
                ' it changes.
                DesignUICanvas.ReportUIReport.Report.PageBorder = Tortenix.Insight.ReportTypes.PageBorderTypeEnum.Fine
                Call SetModified()
                Call LoadDesign()
                Return True

            Case "PageBorderThin"
                DesignUICanvas.ReportUIReport.Report.PageBorder = Tortenix.Insight.ReportTypes.PageBorderTypeEnum.Thin
                Call SetModified()
                Call LoadDesign()
                Return True

            Case "PageBorderMedium"
                DesignUICanvas.ReportUIReport.Report.PageBorder = Tortenix.Insight.ReportTypes.PageBorderTypeEnum.Medium
                Call SetModified()
                Call LoadDesign()
                Return True
            Case "PageBorderThick"
                DesignUICanvas.ReportUIReport.Report.PageBorder = Tortenix.Insight.ReportTypes.PageBorderTypeEnum.Thick
                Call SetModified()
                Call LoadDesign()
                Return True

            Case "PageBorderNone"
                DesignUICanvas.ReportUIReport.Report.PageBorder = Tortenix.Insight.ReportTypes.PageBorderTypeEnum.None
                Call SetModified()
                Call LoadDesign()
                Return True

#End Region

#Region " Watermark "

            Case "Confidential"
                ' Watermarks are fixed text strings stored on the primary report. RemoveWatermark
                ' stores an empty string instead.
                Design.PrimaryReport().Watermark = "Confidential"
                SetModified()
                Call LoadDesign()
                Return True

            Case "Draft"
                Design.PrimaryReport().Watermark = "Draft"
                SetModified()
                Call LoadDesign()
                Return True

            Case "DoNotCopy"
                Design.PrimaryReport().Watermark = "Do Not Copy"
                SetModified()
                Call LoadDesign()
                Return True

            Case "Sample"
                Design.PrimaryReport().Watermark = "Sample"
                SetModified()
                Call LoadDesign()
                Return True

            Case "RemoveWatermark"
                Design.PrimaryReport().Watermark = ""
                SetModified()
                Call LoadDesign()
                Return True

#End Region
            Case "InsertText"
                ' Inserting text needs exactly one selected item, and that item must be a sub
                ' area. Otherwise the case does nothing and still returns True.
                If DesignUICanvas.SelectedObjects.Count = 1 AndAlso TypeOf DesignUICanvas.SelectedObjects(0) Is DesignUISubArea Then
                    Dim wDesignUISubArea As DesignUISubArea = CType(DesignUICanvas.SelectedObjects(0), DesignUISubArea)

                    Dim iTop As Short = CShort(Canvas.GetTop(wDesignUISubArea))
                    Dim wSubArea As SubArea = FindSubArea(Me.Design, wDesignUISubArea.Name)
                    ' The new text field starts with an empty name and is added to the model
                    ' before its UI element is created.
                    Dim wTextField As New TextField(wSubArea, "")

                    wSubArea.DisplayObjects.Add(wTextField)
                    Dim wDesignUIDisplayObject As New DesignUIDisplayObject(DesignUICanvas, wDesignUISubArea, wTextField)

                    ' The field is placed at the canvas point of the last mouse click.
                    Canvas.SetLeft(wDesignUIDisplayObject, DesignUICanvas.MouseClickPoint.X)
                    Canvas.SetTop(wDesignUIDisplayObject, DesignUICanvas.MouseClickPoint.Y)

                    ' Offsets are stored relative to the owning sub area. A click at 250, 180 in a
                    ' sub area whose canvas left and top are 100 and 150 gives HorizOffset 150 and
                    ' VertOffset 30.
                    wTextField.HorizOffset = CShort(Canvas.GetLeft(wDesignUIDisplayObject) - Canvas.GetLeft(wDesignUIDisplayObject.OwnerCanvas))
                    wTextField.VertOffset = CShort(Canvas.GetTop(wDesignUIDisplayObject) - Canvas.GetTop(wDesignUIDisplayObject.OwnerCanvas))
                    wTextField.DesignUIElement = wDesignUIDisplayObject

                    Dim wNode As UltraTreeNode = UiElementExplorer.AddNode(wTextField, wSubArea, "Field")

                    Call SetModified()

                    ' The in-place editor opens over the new field at its position and width, with
                    ' a height of at least 20 even when the new empty field is shorter.
                    DesignUICanvas.ShowEditText( _
                    CInt(Canvas.GetLeft(wDesignUIDisplayObject)), _
                    CInt(Canvas.GetTop(wDesignUIDisplayObject)), _
                    CInt(wDesignUIDisplayObject.Width), _
                    CInt(IIf(wDesignUIDisplayObject.Height < 20, 20, wDesignUIDisplayObject.Height)), _
                    wDesignUIDisplayObject.TextBlockControl.Text, _
                        wDesignUIDisplayObject)
                End If
                Return True

            Case "ConverttoLocalField"
                ' Every selected object is treated as a text field and replaced by a local field.
                ' The text field leaves its parent's DisplayObjects, the converted local field
                ' takes its place there, and the existing UI element is pointed at the new model
                ' object.
                Dim wDesignUIDisplayObject As DesignUIDisplayObject
                Dim wTextField As TextField

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    wDesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)
                    wTextField = CType(wDesignUIDisplayObject.Field, TextField)

                    'Remove the Field from the Design
                    CType(wTextField.Parent, SubArea).DisplayObjects.Remove(wTextField)
                    'Add the Field to the Design
                    Dim wLocalField As LocalField = wTextField.ConvertToDataField
                    ' The local field goes into the same parent sub area that the text field came
                    ' from.
                    CType(wTextField.Parent, SubArea).DisplayObjects.Add(wLocalField)

                    wDesignUIDisplayObject.DisplayObject = wLocalField
                    wLocalField.LocalFieldName = wLocalField.Name

                    ' A local field definition is registered on the primary report under the local
                    ' field's name, with its data type. A node for it is then added under
                    ' __LocalFields in the field explorer.
                    Dim wLocalFieldDefinition As New LocalFieldDefinition(wLocalField.DataType, wLocalField.Name)
                    Design.PrimaryReport().asReport.LocalFieldDefinitions.Add(wLocalField.Name, wLocalFieldDefinition)
                    Dim wNode As UltraTreeNode = tvFieldExplorer.Nodes("__LocalFields")
                    Dim wNewNode As UltraTreeNode = wNode.Nodes.Add(wLocalField.Name)
                    ' The node's DragElement records the local field type, the name and the data
                    ' type of the definition.
                    wNewNode.Tag = New DragElement(DragElementTypeEnum.LocalField, wTextField.Name, Me.Design.PrimaryReport().asReport.LocalFieldDefinitions(wTextField.Name).DataType)
                Next

                Call SetModified()
                Return True

            Case "NewLocalField"
                ' Local fields are created through this dialog. On OK, a definition is stored
                ' under the entered variable name with the entered value and data type, and a
                ' tagged node is added under __LocalFields. Cancelling changes nothing, and this
                ' case does not call SetModified.
                Dim fLocalField As New frmAddLocalField()
                Dim iValue As DialogResult = fLocalField.Display(Datasource, CType(Me.Design, InsightReport))
                If iValue = Windows.Forms.DialogResult.OK Then
                    Dim wLocalFieldDefinition As New LocalFieldDefinition(fLocalField.DataType, CStr(fLocalField.txtDataValue.Text))
                    Me.Design.PrimaryReport().asReport.LocalFieldDefinitions.Add(fLocalField.txtVariableName.Text, wLocalFieldDefinition)
                    Dim wNode As UltraTreeNode = tvFieldExplorer.Nodes("__LocalFields")
                    Dim wNewNode As UltraTreeNode = wNode.Nodes.Add(fLocalField.txtVariableName.Text)
                    wNewNode.Tag = New DragElement(DragElementTypeEnum.LocalField, fLocalField.txtVariableName.Text, fLocalField.DataType)
                End If
                Return True

            Case "NewFormulaField"
                ' Formula field definitions are stored on the current design. Local field
                ' definitions, by contrast, always go to the primary report.
                Dim fFormulaField As New frmAddFormulaField()
                Dim iValue As DialogResult = fFormulaField.Display(Datasource, Me.Design)
                If iValue = Windows.Forms.DialogResult.OK Then
                    Dim wFormulaFieldDefinition As New FormulaFieldDefinition(fFormulaField.DataType, fFormulaField.FormulaText)
                    Design.FormulaFieldDefinitions.Add(fFormulaField.txtVariableName.Text, wFormulaFieldDefinition)
                    Dim wNode As UltraTreeNode = tvFieldExplorer.Nodes("__FormulaFields")
                    Dim wNewNode As UltraTreeNode = wNode.Nodes.Add(fFormulaField.txtVariableName.Text)

                    wNewNode.Tag = New DragElement(DragElementTypeEnum.FormulaField, fFormulaField.txtVariableName.Text, fFormulaField.DataType)
                End If
                Return True

            Case "RenameLocalField", "RenameFormulaField"
                ' Rename only starts label editing on the first selected explorer node; nothing
                ' else changes in this case.
                tvFieldExplorer.SelectedNodes(0).BeginEdit()
                Return True

            Case "EditLocalField"
                ' The DragElement name on the selected node is the key that finds the definition
                ' to edit.
                Dim wDragElement As DragElement = CType(tvFieldExplorer.SelectedNodes(0).Tag, DragElement)
                Dim wLocalFieldDefinition As LocalFieldDefinition = Design.PrimaryReport().asReport.LocalFieldDefinitions(wDragElement.DragElementName)
                Dim fLocalField As New frmAddLocalField()
                Dim iValue As DialogResult = fLocalField.Display(wDragElement.DragElementName, wLocalFieldDefinition, Datasource, CType(Me.Design, InsightReport))
                If iValue = Windows.Forms.DialogResult.OK Then
                    wLocalFieldDefinition.DataType = fLocalField.DataType
                    wLocalFieldDefinition.DataValue = fLocalField.txtDataValue.Text
                    ' On OK, the definition's data type and value are updated in place, and the
                    ' node's text and tag take the entered name. The definition stays under its
                    ' original key in LocalFieldDefinitions.
                    tvFieldExplorer.SelectedNodes(0).Text = fLocalField.txtVariableName.Text
                    tvFieldExplorer.SelectedNodes(0).Tag = New DragElement(DragElementTypeEnum.LocalField, fLocalField.txtVariableName.Text, fLocalField.DataType)
                End If
                Return True

            Case "EditFormulaField"
                Dim wDragElement As DragElement = CType(tvFieldExplorer.SelectedNodes(0).Tag, DragElement)
                ' Only the formula text is written back on OK. The definition's data type is
                ' passed to the editor but left unchanged.
                Dim wFormulaFieldDefinition As FormulaFieldDefinition = Design.FormulaFieldDefinitions(wDragElement.DragElementName)
                Dim fFormulaField As New frmFormulaEditor()
                Dim iValue As DialogResult = fFormulaField.Display(wDragElement.DragElementName, "", wFormulaFieldDefinition.DataType, wFormulaFieldDefinition.Formula, m_DataSource, Me.Design)
                If iValue = Windows.Forms.DialogResult.OK Then
                    wFormulaFieldDefinition.Formula = fFormulaField.FormulaText
                End If
                Return True

            Case "DeleteLocalField"
                ' Deletion runs in this order: fields placed from this definition are removed by
                ' DeleteLocalFieldFields, then the definition is removed, then the explorer node.
                Dim wDragElement As DragElement = CType(tvFieldExplorer.SelectedNodes(0).Tag, DragElement)
                Dim wLocalFieldDefinition As LocalFieldDefinition = Design.PrimaryReport().asReport.LocalFieldDefinitions(wDragElement.DragElementName)

                Call DeleteLocalFieldFields(wDragElement.DragElementName)

                Design.PrimaryReport().asReport.LocalFieldDefinitions.Remove(wDragElement.DragElementName)
                tvFieldExplorer.SelectedNodes(0).Remove()
                Return True

            Case "DeleteFormulaField"
                ' Formula field deletion follows the same order against the current design's
                ' FormulaFieldDefinitions.
                Dim wDragElement As DragElement = CType(tvFieldExplorer.SelectedNodes(0).Tag, DragElement)
                Dim wFormulaFieldDefinition As FormulaFieldDefinition = Design.FormulaFieldDefinitions(wDragElement.DragElementName)

                Call DeleteFormulaFieldFields(wDragElement.DragElementName)

                Design.FormulaFieldDefinitions.Remove(wDragElement.DragElementName)
                tvFieldExplorer.SelectedNodes(0).Remove()
                Return True

            Case "ImageAdd"
                'Allow user to select window explorer image
                Dim dlg As New System.Windows.Forms.OpenFileDialog()
                ' The filter offers each image type separately plus a combined All Images entry,
                ' and the dialog opens in the user's Pictures folder.
                dlg.Filter = "PNG Files|*.png|Bitmaps|*.bmp|Tiff Files|*.tif|GIF Images|*.gif|JPEG Images|*.jpg|All Images |*.bmp;*.gif;*.jpg;*.tif;*.png"
                dlg.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

                Dim dlgValue As DialogResult = dlg.ShowDialog()
                ' Cancelling the file dialog still counts as handled.
                If dlgValue <> Windows.Forms.DialogResult.OK Then Return True

                Dim wImageDescription As String = System.IO.Path.GetFileNameWithoutExtension(dlg.FileName)

                ' Resource keys are ImageResource_ followed by the first unused number, counting
                ' from 0. If ImageResource_0 and ImageResource_1 exist, the new key is
                ' ImageResource_2.
                Dim wImgeResource As String = "ImageResource_0"

                Dim x As Integer = 0
                While DesignUICanvas.Design.PrimaryReport.AvailableImages.ContainsKey(wImgeResource)
                    x += 1
                    wImgeResource = "ImageResource_" & x
                End While

                ' The toolbox item uses the resource key as its key and the file name without its
                ' extension as its text.
                Dim wToolBarItem As UltraExplorerBarItem = Me.barToolBox.Groups("Images").Items.Add(wImgeResource, wImageDescription)

                'Save Image to the Design so it can be moved with the Project file 
                Dim wImageType As ImageTypeEnum = ImageTypeEnum.BMP

                ' The lower-cased extension picks the stored image type. Any extension not listed,
                ' such as .jpeg, keeps the BMP default.
                Dim wExtension As String = System.IO.Path.GetExtension(dlg.FileName).ToLower()

                Select Case wExtension
                    Case ".bmp"
                        wImageType = ImageTypeEnum.BMP
                    Case ".gif"
                        wImageType = ImageTypeEnum.GIF
                    Case ".jpg"
                        wImageType = ImageTypeEnum.JPG
                    Case ".png"
                        wImageType = ImageTypeEnum.PNG
                    Case ".tif"
                        wImageType = ImageTypeEnum.TIF
                End Select

                ' The file's contents are loaded into a ReportImage and kept in the primary
                ' report's AvailableImages under the new key.
                DesignUICanvas.Design.PrimaryReport.AvailableImages.Add(wImgeResource, New ReportImage(wImageType, wImageDescription, False, LoadImage(dlg.FileName)))

                wToolBarItem.Settings.AppearancesSmall.Appearance.Image = My.Resources.AddImage32
                wToolBarItem.ToolTipText = "Resource Name : " & wImgeResource

                ' m_SaveImagesFlag records that the set of images changed, in addition to the
                ' general modified state.
                m_SaveImagesFlag = True
                SetModified()
                Return True

            Case "ImageDelete"
                ' Deletion acts on curToolBarItem. It is refused with a message when the report
                ' uses that image key.
                If curToolBarItem IsNot Nothing Then
                    If DesignUICanvas.Design.PrimaryReport.ImageKeyExists(curToolBarItem.Key) Then
                        'show message - Cannot delete image as it is used in the report
                        Tortenix.CoreV4.CoreFunctions.ShowMessage("This Image cannot be deleted as it is used within the report", "Delete Image")
                    Else
                        ' Only items in the Images group are removed, from both AvailableImages
                        ' and the toolbox, after which curToolBarItem is cleared.
                        Dim wKey As String = curToolBarItem.Group.Key
                        Select Case wKey
                            Case "Images"
                                DesignUICanvas.Design.PrimaryReport.AvailableImages.Remove(curToolBarItem.Key)
                                Me.barToolBox.Groups("Images").Items.Remove(curToolBarItem)

                                m_SaveImagesFlag = True
                                SetModified()

                                curToolBarItem = Nothing
                        End Select
                    End If
                End If
                Return True

            Case "ImageRename"
                ' The image flag and the modified state are set even when no toolbox item is
                ' current.
                If curToolBarItem IsNot Nothing Then curToolBarItem.Rename()
                m_SaveImagesFlag = True
                SetModified()
                Return True

            Case "SizeImagetoFit"
                Dim wImage As ReportImage

                ' curToolBarItem must refer to an image here. Its key finds the image and the
                ' largest height at which the report uses it.
                wImage = DesignUICanvas.Design.PrimaryReport.AvailableImages.Item(curToolBarItem.Key)
                Dim wMaxHeight As Integer = DesignUICanvas.Design.PrimaryReport.ImageMaxHeight(curToolBarItem.Key)
                ' The image is resized to twice that height; for example, a largest used height of
                ' 40 resizes it to 80.
                wImage.Resize(wMaxHeight * 2)

                m_SaveImagesFlag = True
                SetModified()
                Return True

            Case "SaveImage"
                'Save the Image
                Dim wImage As ReportImage = DesignUICanvas.Design.PrimaryReport.AvailableImages.Item(curToolBarItem.Key)
                ' Save is called on the current toolbox image, and this case does not mark the
                ' design modified.
                wImage.Save()
                Return True

            Case "SizeToFit"
                ' Each selected sub area's model height is set to its MinimumFitHeight. The design
                ' is loaded again once if any sub area was among the selection.
                Dim bReload As Boolean = False

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUISubArea Then
                        Dim wDesignUISubArea As DesignUISubArea = CType(wSubReportObject, DesignUISubArea)
                        Dim wSubArea As SubArea = FindSubArea(Me.Design, wDesignUISubArea.Name)
                        wSubArea.Height = wDesignUISubArea.MinimumFitHeight()
                        bReload = True
                    End If
                Next
                Call SetModified()

                If bReload = True Then Call LoadDesign()
                Return True

            Case "AddSummary"
                Dim fAddSummary As New frmAddSummary()
                ' The summary dialog receives the design and the current selection. Only an OK
                ' result reloads the design and marks it modified.
                Dim iValue As DialogResult = fAddSummary.Display(Design, DesignUICanvas.SelectedObjects)
                If iValue <> Windows.Forms.DialogResult.OK Then Return True

                Call LoadDesign()
                SetModified()
                Return True

            Case "AddSubReport"
                ' A sub report needs exactly one selected sub area to host it; otherwise nothing
                ' happens.
                If DesignUICanvas.SelectedObjects.Count = 1 AndAlso TypeOf DesignUICanvas.SelectedObjects(0) Is DesignUISubArea Then
                    Dim wSubReport As New InsightSubReport(Design)

                    ' The new sub report gets a header and a footer that each hold one sub area
                    ' and are hidden from the start.
                    wSubReport.Header.SubAreas.Add(New SubArea(wSubReport.Header))
                    wSubReport.Footer.SubAreas.Add(New SubArea(wSubReport.Footer))

                    wSubReport.Header.Visible = New BooleanFormula(wSubReport.Header, "Visible", False)
                    wSubReport.Footer.Visible = New BooleanFormula(wSubReport.Footer, "Visible", False)

                    ' One detail section, named Detail, allowed to grow in height and holding one
                    ' sub area, is added.
                    Dim wDetail As New Detail(wSubReport)
                    With wDetail
                        .HeightCanGrow = True
                        .Name = "Detail"
                    End With

                    wSubReport.Details.Add(wDetail)
                    wDetail.SubAreas.Add(New SubArea(wDetail))

                    ' The name counts the existing tabs; with one tab open, the sub report is
                    ' named SubReport1.
                    wSubReport.Name = "SubReport" & tabControl.Tabs.Count

                    'Assign the SubReport to a Dataset
                    If CType(Datasource, DataSet).Tables.Count > 1 Then
                        ' Datasource is treated as a DataSet. The sub report binds to the second
                        ' table when there is more than one table, otherwise to the first.
                        wSubReport.DataMember = CType(Datasource, DataSet).Tables(1).TableName
                    Else
                        wSubReport.DataMember = CType(Datasource, DataSet).Tables(0).TableName
                    End If

                    ' A new tab holding a fill-docked panel is created, and AddCanvas is called
                    ' with that panel.
                    Dim wTab As UltraTab = tabControl.Tabs.Add
                    wTab.Text = wSubReport.Name

                    Dim wPanel As New System.Windows.Forms.Panel
                    wPanel.Dock = DockStyle.Fill
                    wTab.TabPage.Controls.Add(wPanel)

                    AddCanvas(wPanel)

                    Dim wDesignUISubArea As DesignUISubArea = CType(DesignUICanvas.SelectedObjects(0), DesignUISubArea)
                    Dim iTop As Short = CShort(Canvas.GetTop(wDesignUISubArea))
                    Dim wSubArea As SubArea = FindSubArea(Me.Design, wDesignUISubArea.Name)

                    ' The SubReport display object links the host sub area to the new sub report.
                    ' Like inserted text, it is placed at the last mouse click, with offsets
                    ' relative to its sub area.
                    Dim wSubReportObject As New SubReport(wSubArea, wSubReport)

                    wSubArea.DisplayObjects.Add(wSubReportObject)
                    Dim wDesignUIDisplayObject As New DesignUIDisplayObject(DesignUICanvas, wDesignUISubArea, wSubReportObject)

                    Canvas.SetLeft(wDesignUIDisplayObject, DesignUICanvas.MouseClickPoint.X)
                    Canvas.SetTop(wDesignUIDisplayObject, DesignUICanvas.MouseClickPoint.Y)

                    wSubReportObject.HorizOffset = CShort(Canvas.GetLeft(wDesignUIDisplayObject) - Canvas.GetLeft(wDesignUIDisplayObject.OwnerCanvas))
                    wSubReportObject.VertOffset = CShort(Canvas.GetTop(wDesignUIDisplayObject) - Canvas.GetTop(wDesignUIDisplayObject.OwnerCanvas))

                    Dim wNode As UltraTreeNode = UiElementExplorer.AddNode(wSubReportObject, wSubArea, "SubReport")

                    Call SetModified()
                    ' Finally the new tab is selected, the canvas is given the sub report as its
                    ' design, and the design is loaded.
                    wTab.Selected = True
                    DesignUICanvas.Design = wSubReport
                    Call LoadDesign()
                End If
                Return True

            Case "OrderBy"
                Dim fOrderBy As New frmOrderByWizard()
                ' The order-by wizard only marks the design modified on OK. Unlike the group
                ' wizard, it does not reload the design.
                Dim iValue As DialogResult = fOrderBy.Display(DesignUICanvas.Design, Datasource)
                If iValue = Windows.Forms.DialogResult.OK Then
                    Call SetModified()
                End If
                Return True

            Case "GroupWizard"
                Dim fGroupWizard As New frmGroupWizard()
                Dim iValue As DialogResult = fGroupWizard.Display(DesignUICanvas.Design, Datasource)
                If iValue = Windows.Forms.DialogResult.OK Then
                    Call SetModified()
                    Call LoadDesign()
                End If
                Return True

            Case "SubAreaAdd"
                ' When an area is selected, a new visible sub area is added to it. When a sub area
                ' is selected, the new one is added to that sub area's parent area. Only the first
                ' selected item decides, and other selection types do nothing.
                If TypeOf DesignUICanvas.SelectedObjects(0) Is DesignUIArea Then
                    Dim wArea As AreaBase = FindArea(Me.Design, CType(DesignUICanvas.SelectedObjects(0), DesignUIArea).Name)
                    Dim wSubArea As New SubArea(wArea)
                    wSubArea.Visible = New BooleanFormula(wSubArea, "Visible", True)
                    wArea.SubAreas.Add(wSubArea)
                    Call SetModified()
                    Call LoadDesign()
                ElseIf TypeOf DesignUICanvas.SelectedObjects(0) Is DesignUISubArea Then
                    Dim wSubArea As SubArea = FindSubArea(Me.Design, CType(DesignUICanvas.SelectedObjects(0), DesignUISubArea).Name)
                    Dim wArea As AreaBase = wSubArea.Parent

                    Dim wNewSubArea As New SubArea(wArea)
                    wNewSubArea.Visible = New BooleanFormula(wNewSubArea, "Visible", True)
                    wArea.SubAreas.Add(wNewSubArea)
                    Call SetModified()
                    Call LoadDesign()
                End If
                Return True

            Case "SubAreaRemove"
                ' Removal drops the selected sub area from its parent area's SubAreas and then
                ' reloads the design.
                If TypeOf (DesignUICanvas.SelectedObjects(0)) Is DesignUISubArea Then
                    Dim wSubArea As SubArea = FindSubArea(Me.Design, CType(DesignUICanvas.SelectedObjects(0), DesignUISubArea).Name)
                    Dim wArea As AreaBase = wSubArea.Parent

                    wArea.SubAreas.Remove(wSubArea)
                    LoadDesign()
                    Call SetModified()
                End If
                Return True

            Case "Undo"
                ' Undo and Redo are left to their own methods and return True without further work
                ' here.
                Call Undo()
                Return True

            Case "Redo"
                Call Redo()
                Return True


            ' Touch snaps vertical shapes onto horizontal lines among the selected objects. Each
            ' selected shape is compared with every other selected display object that has not yet
            ' been handled as a first object.
            Case "Touch"
                'Touch Text to Place Vertical line
                'Do for each Shape - and part of the same design area
                Dim wShapes As New List(Of DesignUIDisplayObject)

                For Each wSubReportObject As DesignUIBase In DesignUICanvas.SelectedObjects
                    If TypeOf (wSubReportObject) Is DesignUIDisplayObject Then
                        Dim wDesignUIDisplayObject1 As DesignUIDisplayObject = CType(wSubReportObject, DesignUIDisplayObject)

                        If wDesignUIDisplayObject1.DisplayObjectType = DisplayObjectTypeEnum.Shape Then
                            For Each wSubReportObject2 As DesignUIBase In DesignUICanvas.SelectedObjects

                                If TypeOf (wSubReportObject2) Is DesignUIDisplayObject Then
                                    ' Objects already processed by the outer loop are skipped here
                                    ' through wShapes.
                                    If Not wSubReportObject2 Is wSubReportObject Then
                                        If Not wShapes.Contains(CType(wSubReportObject2, DesignUIDisplayObject)) Then
                                            'Get the location of the second object
                                            'If the objects are touching (+/- 5 pixels) 
                                            ' - Move so that objects are touching 

                                            Dim wDesignUIDisplayObject2 As DesignUIDisplayObject = CType(wSubReportObject2, DesignUIDisplayObject)

                                            If wDesignUIDisplayObject2.DisplayObjectType = DisplayObjectTypeEnum.Shape Then
                                                Select Case CType(wDesignUIDisplayObject1.DisplayObject, BasicShape).ShapeType
                                                    Case ShapeTypeEnum.Line
                                                        Dim wLeft As Integer

                                                        'Left To Right - Horizontal Lines
                                                        If wDesignUIDisplayObject1.DisplayObject.Height = 1 Then
                                                            ' A line with height 1 is treated as horizontal, and
                                                            ' its canvas top is the y value that other shapes
                                                            ' snap to.
                                                            wLeft = CInt(Canvas.GetTop(wSubReportObject))

                                                            ' A second shape taller than 1 is treated as
                                                            ' vertical. Its canvas top and its top plus height
                                                            ' are the two ends that can touch the line.
                                                            If wDesignUIDisplayObject2.DisplayObject.Height > 1 Then
                                                                'Vertical Line 
                                                                Dim wTopTouch As Integer = CInt(Canvas.GetTop(wSubReportObject2))
                                                                Dim wBottomTouch As Integer = CInt(Canvas.GetTop(wSubReportObject2) + wDesignUIDisplayObject2.DisplayObject.Height)

                                                                ' Within 5 units of the top, the top end moves to
                                                                ' the line while the bottom end stays put. For
                                                                ' example, a line at 200 and a shape top at 203 give
                                                                ' a difference of -3, so VertOffset drops by 3 and
                                                                ' Height grows by 3.
                                                                If Math.Abs(wLeft - wTopTouch) < 5 Then
                                                                    wDesignUIDisplayObject2.DisplayObject.VertOffset += CShort(wLeft - wTopTouch)
                                                                    wDesignUIDisplayObject2.DisplayObject.Height -= CShort(wLeft - wTopTouch)
                                                                    SetModified()
                                                                ElseIf Math.Abs(wLeft - wBottomTouch) < 5 Then
                                                                    ' Failing that, within 5 units of the bottom, only
                                                                    ' the height changes. A shape starting at 150 with
                                                                    ' height 48 ends at 198, so a line at 200 adds 2 to
                                                                    ' its height.
                                                                    wDesignUIDisplayObject2.DisplayObject.Height += CShort(wLeft - wBottomTouch)
                                                                    SetModified()
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            ' The first shape is recorded after its comparisons, so later outer
                            ' iterations do not compare against it again.
                            wShapes.Add(wDesignUIDisplayObject1)
                        End If
                    End If
                Next

                Call SetModified()
                ' Only model offsets and heights were changed, so the design is loaded again to
                ' show the snapped shapes.
                Call LoadDesign()
                Return True

            Case Else
                ' Page size keys start with PageSize and are handled only when the current design
                ' is a report. On other designs they fall through to the margin check.
                If (DesignUICanvas.Design.isReport()) AndAlso Mid(e.Tool.Key, 1, 8) = "PageSize" Then
                    'Check for Page Size Custom
                    If Mid(e.Tool.Key, 10, 6) = "Custom" Then
                        ' The custom size key is PageSize_Custom, whose characters 10 to 15 are
                        ' Custom. The dialog starts from the stored custom size when that size is
                        ' already chosen, otherwise from the current page size.
                        Dim frmCustom As New frmCustomPageSize()
                        If CType(DesignUICanvas.Design, InsightReport).PageSizeName = "PageSize_Custom" Then
                            frmCustom.GetPageWidth = CType(DesignUICanvas.Design, InsightReport).CustomPageWidth
                            frmCustom.GetPageHeight = CType(DesignUICanvas.Design, InsightReport).CustomPageHeight
                        Else
                            frmCustom.GetPageWidth = CType(DesignUICanvas.Design, InsightReport).PageWidth
                            frmCustom.GetPageHeight = CType(DesignUICanvas.Design, InsightReport).PageHeight
                        End If

                        Dim wResult As Windows.Forms.DialogResult = frmCustom.ShowDialog()

                        If wResult = Windows.Forms.DialogResult.OK Then
                            CType(DesignUICanvas.Design, InsightReport).CustomPageWidth = frmCustom.GetPageWidth
                            CType(DesignUICanvas.Design, InsightReport).CustomPageHeight = frmCustom.GetPageHeight
                        Else
                            ' Cancelling the custom size dialog leaves both the page size name and
                            ' the custom dimensions unchanged.
                            Return True
                        End If
                    End If

                    ' The tool key itself is stored as the page size name.
                    CType(DesignUICanvas.Design, InsightReport).PageSizeName = e.Tool.Key

                    Call SetModified()
                    Call LoadDesign()
                    Return True
                End If

                If Mid(e.Tool.Key, 1, 6) = "Margin" Then
                    Dim wfGroup As PopupMenuTool = CType(e.Tool.ParentCollection.Owner, PopupMenuTool)
                    ' Margin keys carry their value after the six-letter prefix, so Margin25 gives
                    ' 25. The parent popup menu's key decides which margin receives the value, and
                    ' non-numeric text after the prefix makes CInt throw.
                    Dim wiMargin As Integer = CInt(Mid(e.Tool.Key, 7))

                    Select Case CType(wfGroup, ToolBase).Key
                        Case "LeftMargin"
                            DesignUICanvas.Design.LeftMargin = CShort(wiMargin)
                        Case "RightMargin"
                            DesignUICanvas.Design.RightMargin = CShort(wiMargin)
                        Case "TopMargin"
                            DesignUICanvas.Design.TopMargin = CShort(wiMargin)
                        Case "BottomMargin"
                            DesignUICanvas.Design.BottomMargin = CShort(wiMargin)
                    End Select

                    Call SetModified()
                    Call LoadDesign()
                    Return True
                Else
                    ' False tells the caller that the key was not handled here.
                    Return False
                End If
        End Select

    End Function

#End Region

End Class
