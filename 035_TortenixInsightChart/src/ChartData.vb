''' <summary>
''' Collapses a DataView into one row per distinct value of the first requested column, summing each
''' other requested column into that row, and returns a new DataTable for binding. Output columns
''' keep the requested names and types, with small integer types widened. The view is sorted on the
''' first column so equal values arrive together. With ExampleData set, the loop ends once an
''' eleventh group row is added.
''' </summary>
Public Class ChartData

    Public Function GetChartData(ByVal dv As DataView, ByVal Columns As List(Of DataColumn), ByVal ExampleData As Boolean) As DataTable

        Dim dt As New DataTable
        Dim dc As DataColumn


        For Each ReqColumn In Columns

            If ReqColumn.DataType Is GetType(Int16) _
            Or ReqColumn.DataType Is GetType(Int32) _
            Or ReqColumn.DataType Is GetType(Byte) Then

                ' Widening to Int64 keeps sums from overflowing: two Int16 values of 20000 total
                ' 40000, above the Int16 limit of 32767.
                dc = dt.Columns.Add(ReqColumn.ColumnName, GetType(Int64))

            Else

                dc = dt.Columns.Add(ReqColumn.ColumnName, ReqColumn.DataType)

            End If

        Next

        'Sort view on first selected column
        dv.Sort = Columns(0).ColumnName

        'Create our data table for binding to chart
        '-------------------------------------------------------

        'Get the series field
        Dim SeriesField As String = Columns(0).ColumnName
        ' Nothing means no group is open yet, so the first row always starts one, even when its
        ' label is "".
        Dim lastSeriesField As String = Nothing

        Dim dr As DataRow = Nothing

        Dim lastpercent As Integer = 0
        Dim Count As Integer = 0

        For Each drv As DataRowView In dv

            Dim SeriesValue As String
            ' A null label becomes "", so all null labels fall into one group.
            If drv(SeriesField) Is DBNull.Value Then
                SeriesValue = ""
            Else
                SeriesValue = drv(SeriesField)
            End If


            Count = Count + 1

            Dim percent As Integer = (Count / dv.Count) * 100
            If Not percent = lastpercent Then
                lastpercent = percent
            End If

            ' Grouping only compares with the previous row, so it depends on the sort above.
            If lastSeriesField Is Nothing Or lastSeriesField <> SeriesValue Then

                dr = dt.NewRow
                ' A label column of text keeps its value; in a numeric one a non-numeric or null
                ' value is stored as 0.
                If IsNumeric(SeriesValue) OrElse dt.Columns(SeriesField).DataType Is GetType(String) Then

                    dr(SeriesField) = SeriesValue

                Else

                    dr(SeriesField) = 0

                End If

                ' Every summed column starts at 0 so the += below adds to a number rather than to
                ' DBNull.
                For Each dc In dt.Columns

                    If dc.ColumnName <> SeriesField Then

                        dr(dc.ColumnName) = 0

                    End If

                Next

                dt.Rows.Add(dr)

                If ExampleData And dt.Rows.Count > 10 Then

                    Exit For

                End If

                lastSeriesField = SeriesValue

            End If

            ' Each row is added into the open group row, including the row that opened it. For
            ' example, (A,2),(A,3),(B,5) gives A=5 and B=5, and a null value adds 0.
            For Each dc In dt.Columns

                If dc.ColumnName <> SeriesField Then

                    dr(dc.ColumnName) += If(IsDBNull(drv(dc.ColumnName)), 0, drv(dc.ColumnName))

                End If

            Next

        Next

        Return dt

    End Function

End Class
