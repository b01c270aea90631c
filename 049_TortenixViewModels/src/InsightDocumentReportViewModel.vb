Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports System.Text
Imports System.Drawing

Partial Public Class InsightDocumentReportViewModel
    Inherits BaseViewModel
    Implements IInsightDocumentViewModel

#Region "Rendering"

    Private Function RenderInsightDocumentData(InsightDocumentData As InsightDocumentData) As String
        ' The page fragments are appended in page order inside one body, giving a single
        ' printable document.
        Dim html As New StringBuilder

        html.AppendLine("<!DOCTYPE html>")
        html.AppendLine("<html>")
        html.AppendLine("<head>")
        ' Asks Internet Explorer based hosts to use IE10 document mode, which supports both
        ' SVG and canvas.
        html.AppendLine(vbTab & "<meta http-equiv=""X-UA-Compatible"" content=""IE=10"" />")
        html.AppendLine(vbTab & "<style type=""text/css"" media=""print"">")
        ' A zero page margin when printing lets page coordinates map directly onto the sheet.
        html.AppendLine(vbTab & vbTab & "@page { size: auto; margin: 0mm; }")
        html.AppendLine(vbTab & vbTab & "html {margin: 0px; }")
        html.AppendLine(vbTab & vbTab & "body { margin: 0px; }")
        html.AppendLine(vbTab & "</style>")
        html.AppendLine("</head>")
        html.AppendLine("<body>")

        'Render each page of the document
        '--------------------------------
        For Each page As InsightRenderPage In InsightDocumentData.InsightRenderDocument.Pages
            ' Pages are rendered as SVG. Each page adds its own div with a page break after
            ' it.
            Dim pageHtml As String = RenderPageAsSVG(InsightDocumentData, page)
            html.AppendLine(pageHtml)
        Next

        html.AppendLine("</body>")
        html.AppendLine("</html>")

        Return html.ToString()
    End Function

    Private Function RenderPageAsCanvas(InsightDocumentData As InsightDocumentData, InsightRenderPage As InsightRenderPage) As String
        Dim html As New StringBuilder

        ' Each page ends with a forced page break, so every rendered page prints on its own
        ' sheet.
        html.AppendLine(vbTab & "<div style=""page-break-after: always;"">")
        ' The canvas id is built from the page number, and the script below looks it up by
        ' that id. Page numbers must therefore be unique, or getElementById returns the first
        ' matching canvas. Sizes are truncated toward zero, so 210.9 becomes 210.
        html.AppendLine(vbTab & vbTab & "<canvas id=""PageCanvas" & InsightRenderPage.PageNo & """ width=""" & CInt(Fix(InsightRenderPage.Width)) & """ height=""" & CInt(Fix(InsightRenderPage.Height)) & """ style=""border: 1px solid #d3d3d3;"">")
        html.AppendLine(vbTab & vbTab & vbTab & "Your browser does not support the HTML5 canvas tag.")
        html.AppendLine(vbTab & vbTab & "</canvas>")
        html.AppendLine(vbTab & vbTab & "<script>")
        html.AppendLine(vbTab & vbTab & vbTab & "var c = document.getElementById(""PageCanvas" & InsightRenderPage.PageNo & """);")
        html.AppendLine(vbTab & vbTab & vbTab & "var ctx = c.getContext(""2d"");")

        For Each renderObject As InsightRenderObject In InsightRenderPage.Children
            If TypeOf renderObject Is InsightRenderLabel Then
                Dim label As InsightRenderLabel = DirectCast(renderObject, InsightRenderLabel)
                Dim text As String = label.Text

                If text IsNot Nothing Then
                    Dim font As String = CanvasGetFont(label.FontFamilyName, label.FontSize, label.FontStyle, label.FontWeight)
                    html.AppendLine(vbTab & vbTab & vbTab & "ctx.font = """ & font & """;")

                    If label.TextAlignment = TextAlignmentEnum.Right Then
                        html.AppendLine(vbTab & vbTab & vbTab & "ctx.textAlign = ""right"";")
                    ElseIf label.TextAlignment = TextAlignmentEnum.Center Then
                        html.AppendLine(vbTab & vbTab & vbTab & "ctx.textAlign = ""center"";")
                    Else
                        html.AppendLine(vbTab & vbTab & vbTab & "ctx.textAlign = ""left"";")
                    End If

                    html.AppendLine(vbTab & vbTab & vbTab & "ctx.fillStyle = """ & label.Foreground & """;")
                    ' With the default canvas textBaseline, Top is used as the text baseline,
                    ' not the top edge of the text. Coordinates are truncated toward zero, not
                    ' rounded.
                    html.AppendLine(vbTab & vbTab & vbTab & "ctx.fillText(""" & EncodeJavaScriptString(text) & """, " & CInt(Fix(label.Left)) & ", " & CInt(Fix(label.Top)) & ");")
                End If

                If (label.TopBorder = BorderTypeEnum.SingleLine Or label.TopBorder = BorderTypeEnum.DoubleLine) And (label.BottomBorder = BorderTypeEnum.SingleLine Or label.BottomBorder = BorderTypeEnum.DoubleLine) And (label.LeftBorder = BorderTypeEnum.SingleLine Or label.LeftBorder = BorderTypeEnum.DoubleLine) And (label.RightBorder = BorderTypeEnum.SingleLine Or label.RightBorder = BorderTypeEnum.DoubleLine) Then
                Else
                    If label.TopBorder = BorderTypeEnum.SingleLine Or label.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.BottomBorder = BorderTypeEnum.SingleLine Or label.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.LeftBorder = BorderTypeEnum.SingleLine Or label.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.RightBorder = BorderTypeEnum.SingleLine Or label.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                End If

            ElseIf TypeOf renderObject Is InsightRenderPageNo Then
                Dim pageNumber As InsightRenderPageNo = DirectCast(renderObject, InsightRenderPageNo)

                If (pageNumber.TopBorder = BorderTypeEnum.SingleLine Or pageNumber.TopBorder = BorderTypeEnum.DoubleLine) And (pageNumber.BottomBorder = BorderTypeEnum.SingleLine Or pageNumber.BottomBorder = BorderTypeEnum.DoubleLine) And (pageNumber.LeftBorder = BorderTypeEnum.SingleLine Or pageNumber.LeftBorder = BorderTypeEnum.DoubleLine) And (pageNumber.RightBorder = BorderTypeEnum.SingleLine Or pageNumber.RightBorder = BorderTypeEnum.DoubleLine) Then
                Else
                    If pageNumber.TopBorder = BorderTypeEnum.SingleLine Or pageNumber.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.BottomBorder = BorderTypeEnum.SingleLine Or pageNumber.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.LeftBorder = BorderTypeEnum.SingleLine Or pageNumber.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.RightBorder = BorderTypeEnum.SingleLine Or pageNumber.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                End If

            ElseIf TypeOf renderObject Is InsightRenderRectangle Then
                Dim rectangle As InsightRenderRectangle = DirectCast(renderObject, InsightRenderRectangle)

            ElseIf TypeOf renderObject Is InsightRenderImage Then
                Dim image As InsightRenderImage = DirectCast(renderObject, InsightRenderImage)

            End If
        Next

        html.AppendLine(vbTab & vbTab & "</script>")
        html.AppendLine(vbTab & "</div>")

        Return html.ToString()
    End Function

    Private Function RenderPageAsSVG(InsightDocumentData As InsightDocumentData, InsightRenderPage As InsightRenderPage) As String
        Dim html As New StringBuilder

        html.AppendLine(vbTab & "<div style=""page-break-after: always;"">")
        ' Width and height are truncated toward zero. CInt alone would round half to even, so
        ' 12.5 would become 12 and 13.5 would become 14.
        html.AppendLine(vbTab & vbTab & "<svg width=""" & CInt(Fix(InsightRenderPage.Width)) & """ height=""" & CInt(Fix(InsightRenderPage.Height)) & """>")

        For Each renderObject As InsightRenderObject In InsightRenderPage.Children
            If TypeOf renderObject Is InsightRenderLabel Then
                Dim label As InsightRenderLabel = DirectCast(renderObject, InsightRenderLabel)
                Dim text As String = label.Text

                If text IsNot Nothing Then
                    Dim style As String = SVGGetTextStyle(label.FontFamilyName, label.FontSize, label.FontStyle, label.FontWeight, label.Foreground, label.TextDecoration)
                    ' In SVG, y is the baseline of the text. The text is HTML-encoded so that
                    ' markup characters in the data show as text.
                    html.AppendLine(vbTab & vbTab & vbTab & "<text x=""" & CInt(Fix(label.Left)) & """ y=""" & CInt(Fix(label.Top)) & """ " & style & ">" & System.Net.WebUtility.HtmlEncode(text) & "</text>")
                End If

                If (label.TopBorder = BorderTypeEnum.SingleLine Or label.TopBorder = BorderTypeEnum.DoubleLine) And (label.BottomBorder = BorderTypeEnum.SingleLine Or label.BottomBorder = BorderTypeEnum.DoubleLine) And (label.LeftBorder = BorderTypeEnum.SingleLine Or label.LeftBorder = BorderTypeEnum.DoubleLine) And (label.RightBorder = BorderTypeEnum.SingleLine Or label.RightBorder = BorderTypeEnum.DoubleLine) Then
                Else
                    If label.TopBorder = BorderTypeEnum.SingleLine Or label.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.BottomBorder = BorderTypeEnum.SingleLine Or label.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.LeftBorder = BorderTypeEnum.SingleLine Or label.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.RightBorder = BorderTypeEnum.SingleLine Or label.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If label.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                End If

            ElseIf TypeOf renderObject Is InsightRenderPageNo Then
                Dim pageNumber As InsightRenderPageNo = DirectCast(renderObject, InsightRenderPageNo)

                If (pageNumber.TopBorder = BorderTypeEnum.SingleLine Or pageNumber.TopBorder = BorderTypeEnum.DoubleLine) And (pageNumber.BottomBorder = BorderTypeEnum.SingleLine Or pageNumber.BottomBorder = BorderTypeEnum.DoubleLine) And (pageNumber.LeftBorder = BorderTypeEnum.SingleLine Or pageNumber.LeftBorder = BorderTypeEnum.DoubleLine) And (pageNumber.RightBorder = BorderTypeEnum.SingleLine Or pageNumber.RightBorder = BorderTypeEnum.DoubleLine) Then
                Else
                    If pageNumber.TopBorder = BorderTypeEnum.SingleLine Or pageNumber.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.BottomBorder = BorderTypeEnum.SingleLine Or pageNumber.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.LeftBorder = BorderTypeEnum.SingleLine Or pageNumber.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.RightBorder = BorderTypeEnum.SingleLine Or pageNumber.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.TopBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.BottomBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.LeftBorder = BorderTypeEnum.DoubleLine Then
                    End If
                    If pageNumber.RightBorder = BorderTypeEnum.DoubleLine Then
                    End If
                End If

            ElseIf TypeOf renderObject Is InsightRenderRectangle Then
                Dim rectangle As InsightRenderRectangle = DirectCast(renderObject, InsightRenderRectangle)

            ElseIf TypeOf renderObject Is InsightRenderImage Then
                Dim image As InsightRenderImage = DirectCast(renderObject, InsightRenderImage)

            End If
        Next

        html.AppendLine(vbTab & vbTab & vbTab & "Your browser does not support the HTML5 canvas tag.")
        html.AppendLine(vbTab & vbTab & "</svg>")
        html.AppendLine(vbTab & "</div>")

        Return html.ToString()
    End Function

    ''' <summary>
    ''' Value must not be Nothing, because value.Length is read first. Both callers check the
    ''' label text for Nothing before calling.
    ''' </summary>
    Private Shared Function EncodeJavaScriptString(value As String) As String
        ' The capacity is only a starting size. Each escaped character takes six output
        ' characters.
        Dim sb As New StringBuilder(value.Length)
        For Each ch As Char In value
            Dim code As Integer = AscW(ch)
            If code < 32 OrElse code = &H2028 OrElse code = &H2029 OrElse ch = "\"c OrElse ch = """"c OrElse ch = "'"c OrElse ch = "<"c OrElse ch = ">"c OrElse ch = "&"c Then
                ' The format "x4" always gives four lowercase hex digits. Every UTF-16 code
                ' unit fits in that, so surrogate pairs come out as two escapes.
                sb.Append("\u").Append(code.ToString("x4"))
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function

#End Region

#Region "Public Interface"

    Public Function GenerateTemplate() As Boolean
        ' Clears any abort from a previous run, so the new run is not stopped at its first
        ' record.
        Abort = False

        'Generate a new report from the template
        m_Report = New InsightReport(CType(Design, InsightReport))

        Return True
    End Function

    Private Function ProcessDataRecords(ReportGenerated As InsightReportBase, ReportDesign As InsightReportBase, Data As Object) As Boolean
        'If there are no band design records then the data is just a set of details objects
        '--------------------------------------------------------------------------------- 
        'each pass through the loop we generate the detail line
        '------------------------------------------------------
        Dim detailcount As Integer = 0

        'Footers & Header rows are just passed straight through to the footer & header since they are not repeated
        '--------------------------------------------------------------------------------------------------------

        'A report with just details and no bands can not have groupings (no groupings unless bands)
        '-----------------------------------------------------------------------------------------
        If ReportDesign.ChildBands.Count = 0 Then

            Dim LastRecord As Object = Nothing
            ' Reusing LastRecord as the loop variable keeps the last record once the loop
            ' ends, for the footer below.
            For Each LastRecord In Data
                'Increment the records read counter
                detailcount += 1

                If ReportDesign.Details.Count <> 0 Then
                    'For each Detail row we add a detail line & populate it with the data
                    '--------------------------------------------------------------------
                    Dim NewDetail As New Detail(ReportGenerated)
                    ' Only the first detail design is used as the template for every record.
                    ReportDesign.Details(0).Clone(NewDetail)
                    ReportGenerated.Details.Add(NewDetail)

                    If TypeOf LastRecord Is DataRowView Then
                        ' A DataRowView is unwrapped to its DataRow. Other record types are
                        ' stored as they are, but only DataRow and DataRowView records have
                        ' their fields evaluated below.
                        NewDetail.DataRow = LastRecord.row
                    Else
                        NewDetail.DataRow = LastRecord
                    End If

                    If TypeOf LastRecord Is DataRow Then _
                        EvaluateAreaFields(NewDetail, CType(LastRecord, DataRow), ReportStageEnum.GenerateReport) _
                    Else If TypeOf LastRecord Is DataRowView Then _
                        EvaluateAreaFields(NewDetail, CType(LastRecord.Row, DataRow), ReportStageEnum.GenerateReport)

                End If

                If Abort Then Return False
            Next

            'Footers Header rows are just passed straight through to the footer & header since they are not repeated
            '--------------------------------------------------------------------------------------------------------
            If detailcount <> 0 Then
                If TypeOf LastRecord Is DataRow Then
                    ReportGenerated.Footer.DataRow = CType(LastRecord, DataRow)
                    EvaluateAreaFields(ReportGenerated.Footer, CType(LastRecord, DataRow), ReportStageEnum.GenerateReport)
                    ' After the loop, LastRecord still holds the final record. The footer is
                    ' filled from it, and the header is then filled from the first record,
                    ' Data(0), so Data must support indexing.
                    LastRecord = Data(0)
                    ReportGenerated.Header.DataRow = LastRecord
                    EvaluateAreaFields(ReportGenerated.Header, CType(LastRecord, DataRow), ReportStageEnum.GenerateReport)
                Else
                    ' Any record that is not a DataRow is treated here as a DataRowView and
                    ' read through its Row.
                    ReportGenerated.Footer.DataRow = CType(LastRecord.Row, DataRow)
                    EvaluateAreaFields(ReportGenerated.Footer, CType(LastRecord.Row, DataRow), ReportStageEnum.GenerateReport)
                    LastRecord = Data(0)
                    ReportGenerated.Header.DataRow = CType(LastRecord.Row, DataRow)
                    EvaluateAreaFields(ReportGenerated.Header, CType(LastRecord.Row, DataRow), ReportStageEnum.GenerateReport)
                End If
            End If

            'Return success
            Return True

            '------------------------------------------------------------------------------------------------------------
            '------------------------------------------------------------------------------------------------------------
            '------------------------------------------------------------------------------------------------------------
        Else 'If there are band design records then the data is just a set of details objects broken into sections
            'The begin and detail objects are just passed straight through to the footer & header since they are not repeated
            '----------------------------------------------------------------------------------------------------------------

            'Get the ProcessBand record
            '--------------------------

            Dim firstband As Band = Nothing
            ' Only the first child band starts the hierarchy. Sibling bands at the top level
            ' are not processed.
            firstband = ReportDesign.ChildBands.Item(0)

            'do we process the band
            '----------------------

            'We process the project band with the first record to ensure a changed value
            '----------------------------------------------------------------------------
            Dim rowReportLine As Object = Nothing
            ' Holds the row before the current one, so that a group being closed is evaluated
            ' with its own last row rather than the first row of the next group.
            Dim drPrevReportLine As DataRow = Nothing 'This is required to handle the value change of the leaf band
            'Loop through the entire report
            For Each rowReportLine In Data
                detailcount += 1

                If TypeOf rowReportLine Is DataRow Then

                    'Loop through every line processing the band hierarchy for change of value and blocking
                    '--------------------------------------------------------------------------------------
                    ProcessBandValueChanged(firstband, ReportGenerated, rowReportLine, drPrevReportLine, ForceSummary:=False)
                    ' Set only after the row is processed, so each call sees the preceding row
                    ' as previous.
                    drPrevReportLine = rowReportLine

                Else

                    'Loop through every line processing the band hierarchy for change of value and blocking
                    '--------------------------------------------------------------------------------------
                    ProcessBandValueChanged(firstband, ReportGenerated, rowReportLine.Row, drPrevReportLine, ForceSummary:=False)
                    drPrevReportLine = rowReportLine.Row
                End If

                ' An abort leaves the loop here. The header and footer evaluation is skipped,
                ' but the link reset further down still runs.
                If Abort Then Exit For
            Next

            'When we have finished looping through the report we 
            '----------------------------------------------------
            If detailcount <> 0 AndAlso Not Abort Then

                If TypeOf rowReportLine Is DataRow Then
                    ' Groups still open when the data ends were never closed in the loop. Here
                    ' they, and the report header and footer, are evaluated with the final
                    ' row.
                    EvaluateLastBands(firstband.ReportBand, rowReportLine)
                    EvaluateAreaFields(ReportGenerated.Header, rowReportLine, ReportStageEnum.GenerateReport)
                    EvaluateAreaFields(ReportGenerated.Footer, rowReportLine, ReportStageEnum.GenerateReport)
                Else
                    EvaluateLastBands(firstband.ReportBand, rowReportLine.Row)
                    EvaluateAreaFields(ReportGenerated.Header, rowReportLine.Row, ReportStageEnum.GenerateReport)
                    EvaluateAreaFields(ReportGenerated.Footer, rowReportLine.Row, ReportStageEnum.GenerateReport)
                End If

            End If

            'Remove all the band links on the master - so its clean for the next time the report is run
            '------------------------------------------------------------------------------------------
            firstband = ReportDesign.ChildBands.Item(0)
            ' Walks only the first child at each level, which is the same chain
            ' ProcessBandValueChanged follows. The next run needs these links to be Nothing,
            ' so that its first row opens new bands instead of adding to bands of this run.
            While firstband IsNot Nothing
                firstband.ReportBand = Nothing
                If firstband.ChildBands.Count <> 0 Then firstband = firstband.ChildBands.Item(0) Else firstband = Nothing
            End While

            If Abort Then Return False

            If ListOfErrors.Count Then
                ' Keys are unique, so each missing-column problem is shown once per run.
                For Each Key In ListOfErrors.Keys
                    DisplayErrorMessage(ListOfErrors.Item(Key), "Produce Report")
                Next
            End If

            'Return success
            Return True
        End If
    End Function

    'INFO: This function steps its way down the report output making sure everything inside matches up
    'INFO: with the last record of the report
    Private Sub EvaluateLastBands(ParentBand As SegmentBase, drReportLine As DataRow)
        'Evaluate each band below
        '------------------------
        If ParentBand.ChildBands.Count <> 0 Then EvaluateLastBands(ParentBand.ChildBands.Item(ParentBand.ChildBands.Count - 1), drReportLine)

        'Set the header and footer datarows to the last record in the report
        '-------------------------------------------------------------------
        ParentBand.Header.DataRow = drReportLine
        ' Children are handled before this band because of the recursion above, so the
        ' innermost header and footer are filled first. Only the last child at each level is
        ' visited, since earlier groups were already evaluated when they closed.
        ParentBand.Footer.DataRow = drReportLine

        'Evaluate this bands areas
        '-------------------------
        EvaluateAreaFields(ParentBand.Header, drReportLine, ReportStageEnum.GenerateReport)

        'Evaluate this bands areas
        '-------------------------
        EvaluateAreaFields(ParentBand.Footer, drReportLine, ReportStageEnum.GenerateReport)
    End Sub

    Private Function CompileReport() As Boolean

        Dim insightCompiler As New InsightCompiler

        Try
            If InsightDocumentCollectionViewModel.DataSource Is Nothing Then
                insightCompiler.Compile(Nothing, Design)
            Else
                ' The data source must be a DataSet. Any other type throws
                ' InvalidCastException, which is caught below and reported through its
                ' message.
                insightCompiler.Compile(DirectCast(InsightDocumentCollectionViewModel.DataSource, DataSet), Design)
            End If
            Return True
        Catch ex As Exception
            'write error message
            '-------------------
            If insightCompiler.CompilerErrors.Count Then
                Dim sMessage As String = ""
                ' Compiler errors are joined one per line with CR LF. For example, two errors
                ' give "e1" CR LF "e2" CR LF.
                For Each er In insightCompiler.CompilerErrors
                    sMessage &= er.ErrorText & vbNewLine
                Next
                DisplayErrorMessage("Compiling Report", sMessage)
            Else
                DisplayErrorMessage("Compiling Report", ex.Message)
            End If

            ' Any exception from compiling, with or without compiler errors, ends as False
            ' after the message is shown.
            Return False
        End Try
    End Function

    'Handles each OnValue change of the datasets in the report
    '---------------------------------------------------------
    Private Sub ProcessBandValueChanged(DesignBand As Band, ParentBand As SegmentBase, drReportLine As DataRow, drPrevReportLine As DataRow, ForceSummary As Boolean)

        Dim OutputNewBand As Boolean = False

        'Action#1: Determine if we are outputting a new band
        'If there is no report band then there is no parent, somethings gone wrong, and an empty new band will be created
        '----------------------------------------------------------------------------------------------------------------
        If DesignBand.ReportBand Is Nothing Then

            ' The first row of a run always lands here, because the ReportBand links are
            ' cleared after each run. So drPrevReportLine, which is Nothing for that row, is
            ' never read on it.
            OutputNewBand = True
        Else
            'If this is the end of a group then - yes!
            If (TypeOf DesignBand Is Band _
                            AndAlso (Design.asReport.SectionPerRecord _
                                     OrElse Not Object.Equals(DesignBand.BandValue, drReportLine.Item(DesignBand.BandDataColumn))) _
                            AndAlso DesignBand.GroupBy(DesignBand.Report.EvaluateClassInstance, drPrevReportLine)) _
                            Or ForceSummary Then

                OutputNewBand = True

                'Evaluate the last band
                '----------------------
                Dim ParentReportBand As Band = DesignBand.ReportBand

                ' The group being closed is evaluated with the last row that belonged to it.
                ' This must happen before DesignBand.ReportBand is replaced below, or the
                ' finished band would no longer be reachable.
                EvaluateAreaFields(ParentReportBand.Header, drPrevReportLine, ReportStageEnum.GenerateReport)
                EvaluateAreaFields(ParentReportBand.Footer, drPrevReportLine, ReportStageEnum.GenerateReport)

                'Set the footer and header datarows to the last record
                'Everywhere where the band header and footer reference data theyll be referencing data in ther last group
                '-------------------------------------------------------------------------------------------------------
                ParentReportBand.Header.DataRow = drPrevReportLine
                ParentReportBand.Footer.DataRow = drPrevReportLine

            Else
                OutputNewBand = False
            End If
        End If

        'Action#2: Adding a band to the report
        'The first record in the band causes a re-evaluate because
        'all the values across will have changed. So If we are outputting a new band:

        If OutputNewBand Then
            'Create a new band
            '-----------------
            Dim NewBand As New Band(String.Empty, ParentBand)
            DesignBand.Clone(NewBand)
            NewBand.BandDataColumn = DesignBand.BandDataColumn

            'We do not get band values for SectionBand since only the detail is rendered in sections - and thank you God because you cant have an array as a value object and you cant call compare or greater than less than on the values so we would have to go bespoke for every sort of value.....
            '----------------------------------------------------------------------------------------------------------------------------------------
            If TypeOf DesignBand Is Band Then
                'and only band objects have bandvalues - all others have no grouping
                '-------------------------------------------------------------------
                If NewBand.BandDataColumn = "" Then
                    ' An empty group column gives the value "" for every band.
                    NewBand.BandValue = ""
                Else
                    NewBand.BandValue = drReportLine.Item(NewBand.BandDataColumn)
                End If

                Try
                    ' A description containing "{" is treated as a template with embedded
                    ' values, and anything else as a column name. With no description column,
                    ' the section band column is used. Any failure, such as a missing column,
                    ' leaves the description empty.
                    If Not Report.SectionBandDescriptionColumn = "" Then
                        If Not Report.SectionBandDescriptionColumn.IndexOf("{") < 0 Then
                            NewBand.SectionBandDescriptionColumnValue = GetEmbeddedValues(Report, NewBand, Report.SectionBandDescriptionColumn, drReportLine)
                        Else
                            NewBand.SectionBandDescriptionColumnValue = drReportLine.Item(Report.SectionBandDescriptionColumn)
                        End If
                    ElseIf Not Report.SectionBandColumn = "" Then
                        NewBand.SectionBandDescriptionColumnValue = drReportLine.Item(Report.SectionBandColumn)
                    Else
                        NewBand.SectionBandDescriptionColumnValue = ""
                    End If

                Catch ex As Exception
                    NewBand.SectionBandDescriptionColumnValue = ""
                End Try


                'Are we adding a new band to the document? so as we go through the data we add them to the document
                '-------------------------------------------------------------------------------------------------
                If DesignBand.Report.isReport Then

                    ' Only report designs get the row and the publish values attached to each
                    ' band.
                    NewBand.DataObject = drReportLine
                    Try
                        If Report.PublishContactIDColumn = "" Then

                            NewBand.PublishContactIDValue = Guid.Empty
                        Else
                            If drReportLine.Table.Columns.Contains(Report.PublishContactIDColumn) Then
                                ' A DBNull contact ID becomes Guid.Empty. A value that cannot
                                ' be stored as a Guid throws, and the catch below also falls
                                ' back to Guid.Empty.
                                If drReportLine.Item(Report.PublishContactIDColumn) Is DBNull.Value Then
                                    NewBand.PublishContactIDValue = Guid.Empty
                                Else
                                    NewBand.PublishContactIDValue = drReportLine.Item(Report.PublishContactIDColumn)
                                End If
                            Else
                                ' A missing column is recorded under a fixed key once, not
                                ' once per band, and no value is assigned on this path. The
                                ' collected messages are shown after the whole report is
                                ' processed.
                                If Not ListOfErrors.ContainsKey("PublishContactIDColumn_Missing") Then ListOfErrors.Add("PublishContactIDColumn_Missing", String.Format("The publish contact ID column {0} does not exist in the dataset", Report.PublishContactIDColumn))
                            End If
                        End If

                    Catch ex As Exception
                        NewBand.PublishContactIDValue = Guid.Empty
                    End Try

                    Try

                        If Report.PublishEmailColumn = "" Then
                            NewBand.PublishEmailColumnValue = ""
                        Else
                            If drReportLine.Table.Columns.Contains(Report.PublishEmailColumn) Then
                                If drReportLine.Item(Report.PublishEmailColumn) Is DBNull.Value Then
                                    NewBand.PublishEmailColumnValue = ""
                                Else

                                    NewBand.PublishEmailColumnValue = drReportLine.Item(Report.PublishEmailColumn)
                                End If
                            Else

                                ' Same rule as the contact ID: one message per missing column,
                                ' and DBNull or a failure gives an empty e-mail value.
                                If Not ListOfErrors.ContainsKey("PublishEmailColumn_Missing") Then ListOfErrors.Add("PublishEmailColumn_Missing", String.Format("The publish contact Email column {0} does not exist in the dataset", Report.PublishEmailColumn))
                            End If


                        End If
                    Catch ex As Exception
                        NewBand.PublishEmailColumnValue = ""
                    End Try

                    Try
                        If Report.PublishSMSColumn = "" Then
                            NewBand.PublishSMSColumnValue = ""
                        Else
                            If drReportLine.Table.Columns.Contains(Report.PublishSMSColumn) Then
                                If drReportLine.Item(Report.PublishSMSColumn) Is DBNull.Value Then
                                    NewBand.PublishSMSColumnValue = ""
                                Else

                                    NewBand.PublishSMSColumnValue = drReportLine.Item(Report.PublishSMSColumn)
                                End If
                            Else

                                ' Same rule as the contact ID: one message per missing column,
                                ' and DBNull or a failure gives an empty SMS value.
                                If Not ListOfErrors.ContainsKey("PublishSMSColumn_Missing") Then ListOfErrors.Add("PublishSMSColumn_Missing", String.Format("The publish contact SMS column {0} does not exist in the dataset", Report.PublishSMSColumn))
                            End If


                        End If
                    Catch ex As Exception
                        NewBand.PublishSMSColumnValue = ""
                    End Try
                End If

            End If

            'Add the new band to the parent band
            '-----------------------------------
            ParentBand.AddBand(NewBand)

            ' ForceSummary is passed ByVal, so this only affects the child call at the end of
            ' this method. Once a band opens a new group, every nested band also opens one,
            ' even if its own value is unchanged. Example: grouping Region then City, rows
            ' (North, Leeds) then (South, Leeds) still start a new Leeds band under South.
            ForceSummary = True

            'Set the report band pointer for this band to the newly created one
            '-------------------------------------------------------------
            DesignBand.ReportBand = NewBand
        End If

        'Only band rows have values, all others just have data
        '-----------------------------------------------------
        If TypeOf DesignBand Is Band Then
            'and only band objects have bandvalues - all others have no grouping
            '-------------------------------------------------------------------
            If DesignBand.BandDataColumn = "" Then
                DesignBand.BandValue = ""
            Else
                ' The design band keeps the current row's value, so the comparison on the next
                ' row is against this row. Object.Equals compares the boxed values by type and
                ' value, so DBNull matches DBNull, but an Integer 1 does not match a Long 1.
                DesignBand.BandValue = drReportLine.Item(DesignBand.BandDataColumn)
            End If
        End If

        'Action#3: Adding a detail line to the report with the data
        '----------------------------------------------------------
        If DesignBand.Details.Count Then
            'For each Detail row we add a detail line & populate it with the data
            '--------------------------------------------------------------------
            Dim NewDetail As New Detail(DesignBand.ReportBand)
            DesignBand.Details(0).Clone(NewDetail)
            DesignBand.ReportBand.Details.Add(NewDetail)
            NewDetail.DataRow = drReportLine

            EvaluateAreaFields(NewDetail, drReportLine, ReportStageEnum.GenerateReport)
        End If

        'Loop through the child bands and accumulate more data
        '-----------------------------------------------------
        If DesignBand.ChildBands.Count Then ProcessBandValueChanged(DesignBand.ChildBands.Item(0), DesignBand.ReportBand, drReportLine, drPrevReportLine, ForceSummary)
    End Sub
#End Region

#Region "Private Variables"

    Private m_Report As InsightReport
    Private Abort As Boolean

    'Find all the missing field in the recordset as we go through setting them to blank & record the issues
    '-----------------------------------------------------------------------------------------------------
    Private ListOfErrors As Dictionary(Of String, String)

#End Region


End Class
