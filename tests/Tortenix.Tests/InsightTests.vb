Imports Xunit
Imports Tortenix.Insight

''' <summary>
''' V4 Insight (046): reading a delimited text file as a data source. The text parser samples the
''' lines to type each column, then loads every line; quoted values keep their delimiters.
''' V5's report (049): the sub-report that a run makes for a parent row from the sub-report's design.
''' </summary>
Public Class InsightTests

    <Fact>
    Public Sub TextDataSource_IsReadIntoTypedColumns()
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "InsightTests_" & Guid.NewGuid.ToString("N") & ".csv")
        Try
            IO.File.WriteAllText(FileName,
                "PupilName,Age,Joined" & vbCrLf &
                """Ann Smith"",12,2020-09-01" & vbCrLf &
                """Jones, Ben"",13,2021-01-15" & vbCrLf &
                """Cara Lee"",11,2019-09-03" & vbCrLf)

            Dim Parser As New TextParser
            Dim Table As DataTable = Parser.Convert(FileName, True, ",")

            Assert.Equal(New String() {"PupilName", "Age", "Joined"}, Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
            Assert.Equal(GetType(String), Table.Columns("PupilName").DataType)
            Assert.Equal(GetType(Double), Table.Columns("Age").DataType)
            Assert.Equal(GetType(Date), Table.Columns("Joined").DataType)

            Assert.Equal(3, Table.Rows.Count)
            ' The comma inside the quotes belongs to the value.
            Assert.Equal("Jones, Ben", Table.Rows(1)("PupilName"))
            Assert.Equal(13.0, Table.Rows(1)("Age"))
            Assert.Equal(New Date(2021, 1, 15), Table.Rows(1)("Joined"))
        Finally
            IO.File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub V5SubReportMadeForAParentRowKeepsItsDesignsLinkHeightAndDisplayIfNoData()
        Dim Design As New Tortenix.ViewModels.InsightReport(New Tortenix.ViewModels.InsightDocumentReportViewModel(Nothing))
        Dim Lessons As New Tortenix.ViewModels.InsightSubReport(Design) With {.Name = "Lessons", .LinkFilter = "PupilID = {PupilID}", .PageHeight = 120, .DisplayIfNoData = True}

        ' As the run makes it (InsightDocumentReportViewModel.EvaluateAreaFields); it then takes the
        ' design's place, so the next parent row's child rows are selected by its link filter.
        Dim Made As New Tortenix.ViewModels.InsightSubReport(Design, Lessons)

        Assert.Equal("PupilID = {PupilID}", Made.LinkFilter)
        Assert.Equal(120S, Made.PageHeight)
        Assert.True(Made.DisplayIfNoData)
    End Sub

End Class
