' Turns report design objects into positioned labels on a render page, evaluates field values for
' each data row, and measures how tall areas and segments become once text grows.
' EvaluateAreaFields runs first for an area: it pushes the current row into the report's
' evaluation instance through a reflected LoadDataRow method, stores computed values in the
' fields, and fills sub-reports with their filtered rows. CreateBaseFieldLabel and the height
' functions then read those stored values through GetFieldEvaluatedData, so the stage that fills a
' field must come before it is drawn or measured. ListOfPrevValues carries the last drawn text per
' nesting level for fields that hide duplicates.
Imports System.Data.SqlClient
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class InsightDocumentReportViewModel
    Inherits BaseViewModel
    Implements IInsightDocumentViewModel

    ''' <summary>
    ''' Last rendered text per nesting level, keyed by level and then by field name.
    ''' CreateBaseFieldLabel indexes it by level directly, so an entry for every level in use must
    ''' exist before labels are drawn at that level.
    ''' </summary>
    Private ListOfPrevValues As Dictionary(Of Integer, Dictionary(Of String, String))

#Region " Render Page Processing "

    ''' <summary>
    ''' Positions and draws one field as a label. SubAreaRequiredHeight is raised to the label's
    ''' bottom edge (vertical offset plus final height) on the path that does not hide duplicates,
    ''' so the caller can size the sub-area. Invisible fields return before anything is added or
    ''' measured.
    ''' </summary>
    Private Sub CreateBaseFieldLabel(ByVal Level As Integer, ByVal Area As AreaBase, ByVal DisplayObject As DisplayObject, ByRef SubAreaOffset As Int16, ByRef SubAreaRequiredHeight As Integer, ByRef vPagePosition As Integer, ByVal hPagePosition As Integer, ByRef InsightRenderPage As InsightRenderPage)

        Dim Field = CType(DisplayObject, BaseField)
        If Not Field.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then Exit Sub

        Dim RenderLabel = New InsightRenderLabel
        RenderLabel.Width = Field.Width
        RenderLabel.Height = Field.Height
        RenderLabel.TextAlignment = Field.TextAlignment
        RenderLabel.FontFamilyName = Field.FontFamilyName
        RenderLabel.FontSize = Field.FontSize
        RenderLabel.FontStyle = Field.FontStyle
        RenderLabel.FontWeight = Field.FontWeight
        RenderLabel.TextDecoration = Field.TextDecoration
        RenderLabel.MultiLine = Field.MultiLine
        RenderLabel.Foreground = Field.Foreground
        RenderLabel.Background = Field.Background
        RenderLabel.Opacity = Field.Opacity
        RenderLabel.TopBorder = Field.TopBorder
        RenderLabel.BottomBorder = Field.BottomBorder
        RenderLabel.LeftBorder = Field.LeftBorder
        RenderLabel.RightBorder = Field.RightBorder
        RenderLabel.BorderStroke = Field.BorderStroke
        RenderLabel.BorderStrokeThickness = Field.BorderStrokeThickness
        ' The top edge stacks the page's top margin, the running page position, the sub-area's
        ' offset and the field's own offset.
        RenderLabel.Top = CType(Design.TopMargin + vPagePosition + SubAreaOffset + Field.VertOffset, Short)
        ' Left-aligned fields count from the left margin plus the horizontal page position; any
        ' other alignment anchors the field to the right margin. For example PageWidth 800,
        ' RightMargin 40, HorizOffset 10 and Width 100 put Left at 650.
        If Field.HorizontalAlignment = HorizontalAlignmentEnum.Left Then RenderLabel.Left = CType(hPagePosition + Design.LeftMargin + Field.HorizOffset, Short) Else RenderLabel.Left = CType(Design.PageWidth - Design.RightMargin - Field.HorizOffset - Field.Width, Short)
        RenderLabel.Angle = Field.Angle

        ' Takes the value from GetFieldEvaluatedData, so local, formula, summary and text fields
        ' show whatever EvaluateAreaFields last stored in them.
        Dim FieldData = GetFieldEvaluatedData(DisplayObject, Area.DataRow)
        ' An explicit format takes priority over every other display rule below, including height
        ' growth.
        If Not Field.Format = "" Then
            RenderLabel.Text = (FormatData(Field, FieldData))
        Else
            ' Unformatted dates use a fixed day-month-year pattern, and a missing date shows as
            ' empty text.
            If Field.DataType Is GetType(Date) Then
                If FieldData Is Nothing Then
                    RenderLabel.Text = ("")
                Else
                    RenderLabel.Text = (String.Format("{0:dd-MMM-yy}", FieldData))
                End If
            Else
                If Field.HeightCanGrow Then
                    Dim TextWidth As Integer = Field.Width
                    ' A field that can also widen uses all the space from its offset to the right
                    ' margin, which lowers the row count for long lines.
                    If Field.WidthCanGrow Then TextWidth = CType(Design.PageWidth - Design.RightMargin - Field.HorizOffset, Short)
                    Dim FieldHeight = 0
                    Dim Parse = FieldData.ToString.Split(CoreFunctions.Chr(13))
                    For Each ParseLine In Parse
                        Dim VisualSize = InsightFunctions.GetTextSize(ParseLine, Field.FontFamilyName, Field.FontSize, Field.FontStyle, Field.FontWeight)
                        FieldHeight += VisualSize.Height * ((VisualSize.Width - 1) \ (TextWidth) + 1)
                    Next
                    ' Growth never shrinks a field: the designed height is the minimum.
                    If Field.Height > FieldHeight Then FieldHeight = Field.Height
                    RenderLabel.Height = CType(FieldHeight, Short)
                    RenderLabel.Width = CType(TextWidth, Short)
                End If

                RenderLabel.Text = ((FieldData.ToString))
            End If
        End If

        ' For duplicate-hidden fields the label is added only when its text differs from the
        ' previous text stored for this level and name, and the stored text is then updated. The
        ' first value at a level is always drawn and recorded.
        If Field.HideIfDuplicated(Field, Area.DataRow) Then
            If ListOfPrevValues(Level).ContainsKey(Field.Name) Then
                If ListOfPrevValues(Level)(Field.Name) <> RenderLabel.Text Then
                    InsightRenderPage.Children.Add(RenderLabel)
                    ListOfPrevValues(Level)(Field.Name) = RenderLabel.Text
                End If
            Else
                ListOfPrevValues(Level).Add(Field.Name, RenderLabel.Text)
                InsightRenderPage.Children.Add(RenderLabel)
            End If
        Else
            InsightRenderPage.Children.Add(RenderLabel)
            If CType(Field.VertOffset + RenderLabel.Height, Short) > SubAreaRequiredHeight Then SubAreaRequiredHeight = CType(Field.VertOffset + RenderLabel.Height, Short)
        End If

    End Sub
    ''' <summary>
    ''' Empties the duplicate memory at the given level and all deeper levels, so the first row of a
    ''' new group shows its values again even when they match the previous group.
    ''' </summary>
    Private Sub ClearFollowingDuplicationValues(ByVal Level As Integer)
        For Each Item In ListOfPrevValues
            If Item.Key >= Level Then Item.Value.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Computes and stores values for every field in an area that is due at the given report stage,
    ''' and builds sub-report data. Fields whose EvaluateDuring differs from ReportStage fall into
    ''' the empty first branch and are left untouched. An exception from one object is reported and
    ''' the loop moves on to the next object.
    ''' </summary>
    Private Sub EvaluateAreaFields(ByVal AreaBase As AreaBase, ByVal drReportLine As DataRow, ByVal ReportStage As ReportStageEnum)

        ' Loads the row and the area's parent segment into the evaluation instance first, so
        ' formulas and local fields read values for the current row. With no row, the instance
        ' keeps whatever was loaded last.
        If Not drReportLine Is Nothing Then
            Dim ClassType = AreaBase.Report.EvaluateClassInstance.GetType
            Dim EvaluateMethod As System.Reflection.MethodInfo = ClassType.GetMethod("LoadDataRow")
            EvaluateMethod.Invoke(AreaBase.Report.EvaluateClassInstance, {drReportLine, AreaBase.Parent})
        End If
        Dim ActualHeight = 0
        For Each SubArea In AreaBase.SubAreas
            For Each DisplayObject In SubArea.DisplayObjects
                Try
                    If TypeOf DisplayObject Is BaseField AndAlso CType(DisplayObject, BaseField).EvaluateDuring <> ReportStage Then
                    ElseIf TypeOf DisplayObject Is BaseField OrElse DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.SubReport OrElse _
                            DisplayObject.DisplayObjectType = DisplayObjectTypeEnum.Image Then

                        Select Case DisplayObject.DisplayObjectType
                            Case DisplayObjectTypeEnum.TextField
                                Dim field = CType(DisplayObject, TextField)
                                ' Placeholders in braces inside text fields are replaced with row,
                                ' local, formula or special values; the stored DataValue is
                                ' overwritten with the result.
                                If field.EmbeddedDataFields Then field.DataValue = GetEmbeddedValues(DisplayObject.Report, AreaBase.Parent, field.DataValue, drReportLine)

                            ' Data fields store nothing here; they are read live from the row when
                            ' drawn or measured.
                            Case DisplayObjectTypeEnum.DataField

                            Case DisplayObjectTypeEnum.LocalField
                                Dim field = CType(DisplayObject, LocalField)
                                field.DataValue = EvaluateField(DisplayObject, drReportLine, False)

                            Case DisplayObjectTypeEnum.FormulaField
                                Dim field = CType(DisplayObject, FormulaField)
                                field.DataValue = EvaluateField(DisplayObject, drReportLine, False)

                            Case DisplayObjectTypeEnum.SummaryField
                                Dim field = CType(DisplayObject, SummaryField)
                                ' The third parent of a field is its segment, which is where the
                                ' search for the summary's owning band starts.
                                Dim FindSegment As SegmentBase = field.Parent.Parent.Parent
                                field.DataValue = GetBandSummary(FindSummaryFieldSegment(FindSegment, field), field)

                            Case DisplayObjectTypeEnum.SubReport
                                Dim ObjectKey = DisplayObject.Name
                                ' Sub-reports are only filled during report generation; at other
                                ' stages they keep their current state.
                                If ReportStage = ReportStageEnum.GenerateReport Then
                                    Dim LinkFilter = CType(DisplayObject, SubReport).InsightSubReport.LinkFilter
                                    ' Each {Column} in the link filter is replaced with that
                                    ' column's value from the current row. A filter "CustId =
                                    ' {CustId}" with a string value A'B becomes "CustId = 'A''B'".
                                    ' The closing brace is searched from the start of the text
                                    ' each time.
                                    Dim Start = LinkFilter.IndexOf("{")
                                    While Not Start < 0
                                        Dim Index = LinkFilter.IndexOf("}")
                                        Dim ColumnName = LinkFilter.Substring(Start + 1, Index - Start - 1)
                                        LinkFilter = LinkFilter.Substring(0, Start) & GetLinkedDataColumnValue(ColumnName, drReportLine) & LinkFilter.Substring(Index + 1)
                                        Start = LinkFilter.IndexOf("{")
                                    End While

                                    Dim DataMember As String = CType(DisplayObject, SubReport).InsightSubReport.DataMember
                                    ' With no data member named, a single-table data source uses
                                    ' its only table, and otherwise the second table is used.
                                    If DataMember = "" Then
                                        If CType(Me.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables.Count = 1 Then
                                            DataMember = CType(Me.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables(0).TableName
                                        Else
                                            DataMember = CType(Me.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables(1).TableName
                                        End If

                                    End If
                                    If CType(Me.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables.Contains(DataMember) Then
                                        Dim Sort = CType(DisplayObject, SubReport).InsightSubReport.GetSortOrder
                                        ' A table with no columns cannot resolve a sort or a
                                        ' filter, so both are cleared and Select returns all of
                                        ' its rows.
                                        If CType(Me.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables(DataMember).Columns.Count = 0 Then
                                            Sort = ""
                                            LinkFilter = ""
                                        End If
                                        Dim SubReportData = CType(Me.InsightDocumentCollectionViewModel.DataSource, DataSet).Tables(DataMember).Select(LinkFilter, Sort)

                                        ' A fresh sub-report is built from the design each time.
                                        ' It is only cloned and filled when rows were found or the
                                        ' design asks to display with no data, and it always
                                        ' replaces the display object's sub-report, so later
                                        ' height and render steps read this copy.
                                        Dim NewSubReport = New InsightSubReport(CType(Design, InsightReportBase), CType(DisplayObject, SubReport).InsightSubReport)
                                        If SubReportData.Length > 0 Or CType(DisplayObject, SubReport).InsightSubReport.DisplayIfNoData Then
                                            CType(DisplayObject, SubReport).InsightSubReport.Clone(NewSubReport)
                                            ProcessDataRecords(NewSubReport, CType(DisplayObject, SubReport).InsightSubReport, SubReportData)
                                        End If
                                        NewSubReport.Parent = AreaBase.Parent
                                        CType(DisplayObject, SubReport).InsightSubReport = NewSubReport
                                    Else
                                        ' A data member missing from the data set is reported, and
                                        ' the sub-report is left as it was.
                                        BaseViewModel.DisplayErrorMessage("Sub Report", "Datamember specified for subreport cannot be found")
                                    End If
                                End If

                            Case DisplayObjectTypeEnum.Image


                        End Select
                    End If
                    ActualHeight += 1
                Catch ex As Exception
                    BaseViewModel.DisplayErrorMessage("Evaluating Fields", "Error Evaluating " & DisplayObject.Name & " - " & ex.Message)
                End Try
            Next
        Next

    End Sub
    ''' <summary>
    ''' Returns 0 for an invisible area. A growing area is as tall as the largest candidate offered
    ''' by its objects: fields by offset plus grown height, images by their bottom edge and
    ''' sub-reports by their full segment height. A fixed area takes its height from the area
    ''' evaluated against the report's evaluation instance.
    ''' </summary>
    Private Function GetAreaActualHeight(ByVal Area As AreaBase) As Integer
        Dim AreaHeight = 0
        If Area.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
            If Area.HeightCanGrow Then
                For Each SubArea In Area.SubAreas
                    For Each DisplayObject In SubArea.DisplayObjects
                        Try
                            Select Case DisplayObject.DisplayObjectType
                                Case DisplayObjectTypeEnum.DataField, DisplayObjectTypeEnum.TextField, _
                                     DisplayObjectTypeEnum.SummaryField, DisplayObjectTypeEnum.LocalField, _
                                     DisplayObjectTypeEnum.SpecialField
                                    ResolveGreaterValue(AreaHeight, CType(DisplayObject.VertOffset + GetActualFieldHeight(Area, CType(DisplayObject, BaseField)), Integer))
                                Case DisplayObjectTypeEnum.Shape
                                    Dim [Object] = CType(DisplayObject, BasicShape)
                                    ' A shape adds its full height only in the sub-area named as
                                    ' its bottom; in any other sub-area only its vertical offset
                                    ' counts.
                                    If SubArea.Name = [Object].BottomSubArea Then
                                        ResolveGreaterValue(AreaHeight, CType(DisplayObject.VertOffset + DisplayObject.Height, Short))
                                    Else
                                        ResolveGreaterValue(AreaHeight, DisplayObject.VertOffset)
                                    End If
                                Case DisplayObjectTypeEnum.SubReport
                                    Dim field = CType(DisplayObject, SubReport)
                                    ResolveGreaterValue(AreaHeight, GetSegmentActualHeight(field.InsightSubReport))
                                Case DisplayObjectTypeEnum.Image
                                    ResolveGreaterValue(AreaHeight, CType(DisplayObject.VertOffset + DisplayObject.Height, Short))
                            End Select
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Else
                AreaHeight = Area(Area.Report.EvaluateClassInstance)
            End If
        End If
        Return AreaHeight
    End Function
    ''' <summary>
    ''' Mirrors the growth calculation in CreateBaseFieldLabel so measured and drawn heights agree.
    ''' Growth applies only to unformatted string fields whose value is not DBNull; other visible
    ''' fields keep their designed height, and invisible fields measure 0.
    ''' </summary>
    Private Function GetActualFieldHeight(ByVal Area As AreaBase, ByVal Field As BaseField) As Integer
        Dim ActualHeight = 0
        If Field.Visible(Area.Report.EvaluateClassInstance, Area.DataRow) Then
            ActualHeight = Field.Height
            If GetFieldEvaluatedData(Field, Area.DataRow) IsNot DBNull.Value Then
                If Field.Format = "" Then
                    If Field.DataType Is GetType(String) Then
                        If Field.HeightCanGrow Then
                            Dim TextWidth As Integer = Field.Width
                            If Field.WidthCanGrow Then TextWidth = CType(Design.PageWidth - Design.RightMargin - Field.HorizOffset, Short)
                            Dim FieldHeight = 0
                            Dim Parse = GetFieldEvaluatedData(Field, Area.DataRow).ToString.Split(CoreFunctions.Chr(13))
                            For Each ParseLine In Parse
                                Dim VisualSize = InsightFunctions.GetTextSize(ParseLine, Field.FontFamilyName, Field.FontSize, Field.FontStyle, Field.FontWeight)
                                FieldHeight += VisualSize.Height * ((VisualSize.Width - 1) \ (TextWidth) + 1)
                            Next
                            If Field.Height > FieldHeight Then FieldHeight = Field.Height
                            ActualHeight = FieldHeight
                        End If
                    End If
                End If
            End If
        End If
        Return ActualHeight
    End Function
    ''' <summary>
    ''' Total height is the header, each detail area and the footer, plus the heights of all child
    ''' bands found by recursion.
    ''' </summary>
    Private Function GetSegmentActualHeight(ByVal SegmentBase As SegmentBase) As Integer

        Dim SegmentHeight = 0
        SegmentHeight += GetAreaActualHeight(SegmentBase.Header)
        For Each Detail In SegmentBase.Details
            SegmentHeight += GetAreaActualHeight(Detail)
        Next
        SegmentHeight += GetAreaActualHeight(SegmentBase.Footer)
        For Each Band In SegmentBase.ChildBands
            SegmentHeight += GetSegmentActualHeight(Band)
        Next
        Return SegmentHeight

    End Function
    ''' <summary>
    ''' Walks down through the first child band at each level and reports True as soon as one band
    ''' asks for a new page; other child bands are not checked.
    ''' </summary>
    Private Function SegmentContainsNewPage(ByVal Band As Band) As Boolean
        If Band.NewPage = True Then
            Return True
        End If
        If Band.ChildBands.Count = 0 Then
            Return False
        Else
            Return SegmentContainsNewPage(Band.ChildBands(0))
        End If
    End Function

    ''' <summary>
    ''' Local, formula, summary and text fields return the value stored by the evaluation stage,
    ''' while data and special fields are evaluated now against the given row. Any other object type
    ''' returns Nothing.
    ''' </summary>
    Private Function GetFieldEvaluatedData(ByVal DisplayObject As DisplayObject, ByVal drReportLine As System.Data.DataRow) As Object
        Dim Output As Object = Nothing
        Select Case DisplayObject.DisplayObjectType
            Case DisplayObjectTypeEnum.LocalField
                Output = CType(DisplayObject, LocalField).DataValue
            Case DisplayObjectTypeEnum.FormulaField
                Output = CType(DisplayObject, FormulaField).DataValue
            Case DisplayObjectTypeEnum.DataField
                Output = EvaluateField(DisplayObject, drReportLine, False)
            Case DisplayObjectTypeEnum.SummaryField
                Output = CType(DisplayObject, SummaryField).DataValue
            Case DisplayObjectTypeEnum.TextField
                Output = CType(DisplayObject, TextField).DataValue
            Case DisplayObjectTypeEnum.SpecialField
                Output = EvaluateField(DisplayObject, drReportLine, False)
        End Select
        Return Output
    End Function
    ''' <summary>
    ''' Builds a filter literal from a row column. Dates, GUIDs and strings are quoted with embedded
    ''' single quotes doubled, other types use their plain text, and a column missing from the row's
    ''' table yields an empty string.
    ''' </summary>
    Private Function GetLinkedDataColumnValue(ByVal FieldName As String, ByVal drReportLine As System.Data.DataRow) As String
        Dim Output = ""
        If drReportLine.Table.Columns.Contains(FieldName) Then
            Dim Column = drReportLine.Table.Columns(FieldName)
            If Column.DataType Is GetType(Date) Or Column.DataType Is GetType(Guid) Or Column.DataType Is GetType(String) Then
                Output = "'" & drReportLine(FieldName).ToString.Replace("'", "''") & "'"
            Else
                Output = drReportLine(FieldName).ToString
            End If
        End If
        Return Output
    End Function
    ''' <summary>
    ''' Computes a field value from the row and the evaluation instances. When FormatEvaluatedValue
    ''' is set, date, GUID and string results are wrapped in single quotes for use as literals.
    ''' Reflection failures turn the result into the text "Field cannot be resolved" instead of
    ''' raising.
    ''' </summary>
    Private Function EvaluateField(ByVal DisplayObject As DisplayObject, ByVal drReportLine As System.Data.DataRow, ByVal FormatEvaluatedValue As Boolean) As Object
        If Not drReportLine Is Nothing Then
            Dim ClassType = DisplayObject.Report.EvaluateClassInstance.GetType
            Dim EvaluateMethod As System.Reflection.MethodInfo = ClassType.GetMethod("LoadDataRow")
            ' The row is loaded together with the field's segment, its third parent, before any
            ' reflected member is read.
            EvaluateMethod.Invoke(DisplayObject.Report.EvaluateClassInstance, {drReportLine, DisplayObject.Parent.Parent.Parent})
        End If
        Dim Output As Object = Nothing
        Select Case DisplayObject.DisplayObjectType
            Case DisplayObjectTypeEnum.LocalField
                Dim field = CType(DisplayObject, LocalField)
                Try
                    ' Local fields are read as a property named by LocalFieldName on the primary
                    ' report's evaluation instance, not on the field's own report.
                    Dim ClassType = DisplayObject.Report.PrimaryReport.EvaluateClassInstance.GetType
                    Dim EvaluateProperty As System.Reflection.PropertyInfo = ClassType.GetProperty(field.LocalFieldName)
                    Dim Value = EvaluateProperty.GetValue(DisplayObject.Report.PrimaryReport.EvaluateClassInstance, Nothing)
                    Output = Value
                Catch ex As Exception
                    Output = "Field cannot be resolved"
                End Try
                If FormatEvaluatedValue Then
                    Dim FieldDefinition = Design.asReport.LocalFieldDefinitions(DisplayObject.Name)
                    If FieldDefinition.DataType Is GetType(Date) Or FieldDefinition.DataType Is GetType(Guid) Or FieldDefinition.DataType Is GetType(String) Then Output = "'" & Output + "'"
                End If

            Case DisplayObjectTypeEnum.FormulaField
                Dim field = CType(DisplayObject, FormulaField)
                Try
                    Dim ClassType = DisplayObject.Report.EvaluateClassInstance.GetType
                    ' Formula fields call a parameterless method named by FormulaName on the
                    ' field's own report's evaluation instance.
                    Dim EvaluateMethod As System.Reflection.MethodInfo = ClassType.GetMethod(field.FormulaName)
                    Output = EvaluateMethod.Invoke(DisplayObject.Report.EvaluateClassInstance, Nothing)

                Catch ex As Exception
                    Output = "Field cannot be resolved"
                End Try
                If FormatEvaluatedValue Then
                    Dim FieldDefinition = Design.FormulaFieldDefinitions(DisplayObject.Name)
                    If FieldDefinition.DataType Is GetType(Date) Or FieldDefinition.DataType Is GetType(Guid) Or FieldDefinition.DataType Is GetType(String) Then Output = "'" & Output + "'"
                End If

            Case DisplayObjectTypeEnum.SummaryField
                Dim field = CType(DisplayObject, SummaryField)
                Output = field.DataValue

            Case DisplayObjectTypeEnum.DataField
                Dim field = CType(DisplayObject, DataField)
                ' Two reserved column names return the current date, or date and time, as
                ' formatted text whatever the row holds.
                Select Case field.DataColumn.ToLower
                    Case "__currentdate"
                        Output = (String.Format("{0:dd-MMM-yy}", Date.Now.Date))
                    Case "__currentdatetime"
                        Output = (String.Format("{0:dd-MMM-yy hh:mm}", Date.Now))
                    Case Else
                        If drReportLine IsNot Nothing Then
                            Try
                                If drReportLine.Table.Columns.Contains(field.DataColumn) Then
                                    Output = drReportLine.Item(field.DataColumn)
                                Else
                                    Output = "Field cannot be resolved"
                                End If
                                If field.isRTF Then

                                End If
                                ' XML values are flattened: each child of the root contributes
                                ' "label : value" from its label and value children, and entries
                                ' are separated by a blank line. A root holding one item with
                                ' label A and value 1 gives "A : 1". Null or DBNull becomes empty
                                ' text.
                                If field.isXML Then
                                    If Output Is Nothing OrElse Output Is DBNull.Value Then
                                        Output = ""
                                    ElseIf Output <> "" Then
                                        Dim TranformedOutput = ""
                                        Dim ParseDoc = XElement.Parse(CStr(Output))
                                        Dim FirstNode As XElement = ParseDoc.FirstNode
                                        While Not FirstNode Is Nothing
                                            Dim node As XElement = FirstNode.FirstNode
                                            Dim caption = ""
                                            Dim value = ""
                                            While Not node Is Nothing
                                                Select Case node.Name.LocalName
                                                    Case "label"
                                                        caption = node.Value
                                                    Case "value"
                                                        value = node.Value
                                                End Select
                                                node = node.NextNode
                                            End While
                                            If TranformedOutput <> "" Then TranformedOutput += vbCrLf + vbCrLf
                                            TranformedOutput += caption & " : " & value
                                            FirstNode = FirstNode.NextNode
                                        End While
                                        Output = TranformedOutput
                                    End If
                                End If
                                If FormatEvaluatedValue Then
                                    With drReportLine.Table.Columns(field.DataColumn)
                                        If .DataType Is GetType(Date) Or .DataType Is GetType(Guid) Or .DataType Is GetType(String) Then Output = "'" & Output + "'"
                                    End With
                                End If
                            Catch ex As Exception
                                Output = "Field cannot be resolved"
                            End Try
                        Else
                            ' Without a row the column name itself is returned as the displayed
                            ' value.
                            Output = field.DataColumn
                        End If
                End Select

            Case DisplayObjectTypeEnum.SpecialField
                Dim field = CType(DisplayObject, SpecialField)
                Select Case field.SpecialFieldType
                    Case SpecialFieldTypeEnum.CurrentDate
                        ' The default pattern uses today's date only; a custom format receives the
                        ' full current date and time.
                        If field.Format = "" Then
                            Output = (String.Format("{0:dd-MMM-yy}", Date.Now.Date))
                        Else
                            Output = (String.Format("{0:" & field.Format & "}", Date.Now))
                        End If
                End Select
        End Select
        Return Output
    End Function
    ''' <summary>
    ''' Replaces brace placeholders one at a time, always the first remaining one, until none is
    ''' left. Each name is tried as a row column, then a local field, then a formula field, then a
    ''' reserved date name; an unknown name resolves to empty text and is removed. With no row the
    ''' text is returned unchanged.
    ''' </summary>
    Private Function GetEmbeddedValues(ByVal FieldParentReport As InsightReportBase, ByVal Segment As SegmentBase, ByVal FieldData As String, ByVal drReportLine As System.Data.DataRow) As String

        If drReportLine IsNot Nothing Then
            While True
                Dim Pos1 = 0
                Dim Pos2 = 0
                Dim ColName = ""
                Dim Prefix = ""
                Dim PostFix = ""
                ' Rich text uses braces for its own markup, so in RTF content placeholders are
                ' written as \{Name\} and the two-character markers are skipped when cutting out
                ' the name.
                If FieldData.StartsWith("{\rtf") Then
                    Pos1 = FieldData.IndexOf("\{")
                    If Pos1 < 0 Then Exit While
                    Pos2 = FieldData.IndexOf("\}")
                    ' The loop stops when the closing marker appears before the opening one,
                    ' leaving the rest of the text as it is.
                    If Pos2 < Pos1 Then Exit While
                    ColName = FieldData.Substring(Pos1 + 2, Pos2 - Pos1 - 2)
                    Prefix = FieldData.Substring(0, Pos1)
                    PostFix = FieldData.Substring(Pos2 + 2)
                Else
                    Pos1 = FieldData.IndexOf("{")
                    If Pos1 < 0 Then Exit While
                    Pos2 = FieldData.IndexOf("}")
                    If Pos2 < Pos1 Then Exit While
                    ColName = FieldData.Substring(Pos1 + 1, Pos2 - Pos1 - 1)
                    Prefix = FieldData.Substring(0, Pos1)
                    PostFix = FieldData.Substring(Pos2 + 1)
                End If


                Try
                    'check for data columns
                    Dim ColValue = ""
                    If drReportLine.Table.Columns.Contains(ColName) Then
                        If drReportLine.Item(ColName) IsNot DBNull.Value Then ColValue = CStr(drReportLine.Item(ColName))
                        If ColValue <> "" Then
                        End If
                    ElseIf Report.LocalFieldDefinitions.ContainsKey(ColName) Then
                        Try
                            ' Local fields are read from the primary report's evaluation instance
                            ' after loading the row with the given segment, matching how
                            ' EvaluateField resolves them.
                            Dim ClassType = Report.PrimaryReport.EvaluateClassInstance.GetType
                            If drReportLine IsNot Nothing Then
                                Dim EvaluateMethod As System.Reflection.MethodInfo = ClassType.GetMethod("LoadDataRow")
                                EvaluateMethod.Invoke(Report.PrimaryReport.EvaluateClassInstance, {drReportLine, Segment})
                            End If
                            Dim Evaluate As System.Reflection.PropertyInfo = ClassType.GetProperty(ColName)
                            Dim EvaluateValue = Evaluate.GetValue(Report.PrimaryReport.EvaluateClassInstance, Nothing)
                            ColValue = CStr(EvaluateValue)
                        Catch ex As Exception
                            ColValue = "Field cannot be resolved"
                        End Try
                        'check for formula fields
                    ElseIf Report.FormulaFieldDefinitions.ContainsKey(ColName) Then
                        Try
                            ' Formula fields run on the evaluation instance of the report that
                            ' owns the text field.
                            Dim ClassType = FieldParentReport.EvaluateClassInstance.GetType
                            Dim EvaluateMethod As System.Reflection.MethodInfo
                            If drReportLine IsNot Nothing Then
                                EvaluateMethod = ClassType.GetMethod("LoadDataRow")
                                EvaluateMethod.Invoke(FieldParentReport.EvaluateClassInstance, {drReportLine, Segment})
                            End If
                            EvaluateMethod = ClassType.GetMethod(ColName)
                            ColValue = CStr(EvaluateMethod.Invoke(FieldParentReport.EvaluateClassInstance, Nothing))
                        Catch ex As Exception
                            ColValue = "Field cannot be resolved"
                        End Try
                        'check for special fields
                    Else

                        Select Case ColName.ToLower
                            Case "__currentdate"
                                ColValue = (String.Format("{0:dd-MMM-yy}", Date.Now))
                            Case "__currentdatetime"
                                ColValue = (String.Format("{0:dd-MMM-yy hh:mm}", Date.Now))
                        End Select

                    End If
                    ' An empty value removes the placeholder and the spaces after it; when what
                    ' follows starts with a carriage return, that character and the one after it
                    ' are dropped as well, so the empty placeholder leaves no blank line.
                    If ColValue = "" Then
                        PostFix = PostFix.TrimStart(" "c)
                        If PostFix.Length > 0 AndAlso AscW(PostFix) = 13 Then FieldData = Prefix & PostFix.Substring(2) Else FieldData = Prefix & PostFix
                    Else
                        FieldData = Prefix & ColValue & PostFix
                    End If
                Catch ex As Exception
                    ' An error is reported and stops the loop, so the text is returned with only
                    ' the placeholders replaced so far.
                    DisplayErrorMessage(ex.Message, "Get Embedded Values")
                    Exit While
                End Try

            End While
        End If
        Return FieldData

    End Function
#End Region

#Region "Workflow Methods"

    ''' <summary>
    ''' Public entry for summary lookups by name: finds the summary field in the segment's report,
    ''' locates the band segment that owns it and returns that band's summary value.
    ''' </summary>
    Public Function SummaryFieldCallBack(ByVal Segment As SegmentBase, ByVal SummaryFieldName As String) As Double
        Dim SummaryField As SummaryField = InsightFunctions.FindDisplayObject(Segment.Report, SummaryFieldName)
        Return GetBandSummary(FindSummaryFieldSegment(Segment, SummaryField), SummaryField)
    End Function

#End Region

End Class
