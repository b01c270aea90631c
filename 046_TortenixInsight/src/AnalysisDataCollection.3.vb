' Builds a filter expression from the analysis grid's column filters, passes the analysis
' document's design, print and page events on to this control's own events, and exports the grid
' to Excel or XML on a background worker. The export worker gets an argument array: format name at
' index 0, source at index 1, file path at index 2, and an error-text slot at index 3. DoWork
' hands that same array on as its result, so RunWorkerCompleted can read the format, the path and
' any error. During Excel export, the cell and row handlers turn RTF cells into plain text, using
' schema rows cached by outline level and column key. They also report progress once per top-level
' row.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4.ClientServer
Imports Tortenix.CoreV4.ClientServer.Match
Imports Tortenix.CoreV4.Configuration.Analysis
Imports Tortenix.CoreV4.Configuration.SourceData
Imports Tortenix.Connector
Imports Tortenix.DataObject
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Shared
Imports System.Xml
Imports System.Data.SqlClient
Imports System.ComponentModel


Partial Public Class AnalysisDataCollection
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
#End Region
#Region "Data Environment Handlers"




    ''' <summary>
    ''' This function returns the filter definition used in the grid for the current record set
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function GetDataFilter() As String

        ' Only filters on band 0 are read. If no column has conditions, the result is an empty
        ' string.
        Dim m_sFilter As String = ""
        Dim cf As ColumnFilter
        Dim fc As FilterCondition
        For Each cf In dgAnalysis.DisplayLayout.Bands(0).ColumnFilters
            ' Columns without conditions add neither text nor an "and" separator.
            If cf.FilterConditions.Count <> 0 Then
                If m_sFilter <> "" Then m_sFilter += " and "
                ' Collects one column's conditions, joined by that column's own logical operator;
                ' different columns are always joined with "and".
                Dim s As String = ""
                For Each fc In cf.FilterConditions
                    If s <> "" Then
                        Select Case cf.LogicalOperator
                            Case FilterLogicalOperator.And
                                s += " and "
                            Case FilterLogicalOperator.Or
                                s += " or "
                        End Select
                    End If

                    ' Each branch writes the column key and a quoted value, doubling single quotes
                    ' so the value stays one literal. For example, Equals with O'Neil on Name
                    ' gives Name = 'O''Neil'.
                    Select Case fc.ComparisionOperator
                        Case FilterComparisionOperator.Equals
                            ' A Nothing or DBNull value becomes a null test rather than a
                            ' comparison.
                            If fc.CompareValue Is Nothing Or fc.CompareValue Is System.DBNull.Value Then
                                s += fc.Column.Key + " is null"
                            Else
                                ' For DateTime or Boolean columns, empty text also means null;
                                ' other types with empty text give Key = ''.
                                If ((cf.Column.DataType Is GetType(DateTime) Or cf.Column.DataType Is GetType(Boolean)) And fc.CompareValue.ToString = "") Then
                                    s += fc.Column.Key + " is null"
                                Else
                                    s += fc.Column.Key + " = '" + fc.CompareValue.ToString.Replace("'", "''") + "'"
                                End If
                            End If

                        Case FilterComparisionOperator.NotEquals
                            If fc.CompareValue Is Nothing Or fc.CompareValue Is System.DBNull.Value Then
                                s += fc.Column.Key + " is not null"
                            Else
                                ' Here only DateTime columns treat empty text as not null; a
                                ' Boolean column with empty text gives Key<>''.
                                If cf.Column.DataType Is GetType(DateTime) And fc.CompareValue.ToString = "" Then
                                    s += fc.Column.Key + " is not null"
                                Else
                                    s += fc.Column.Key + "<>'" + fc.CompareValue.ToString.Replace("'", "''") + "'"
                                End If
                            End If

                        Case FilterComparisionOperator.Like
                            ' The grid's * wildcard is mapped to %, so ab* becomes like 'ab%'.
                            s += fc.Column.Key + " like '" + fc.CompareValue.ToString.Replace("'", "''").Replace("*", "%") + "'"

                        Case FilterComparisionOperator.NotLike
                            s += fc.Column.Key + " not like '" + fc.CompareValue.ToString.Replace("'", "''").Replace("*", "%") + "'"

                        Case FilterComparisionOperator.GreaterThan
                            ' Range comparisons also quote the value, even for numbers, e.g.
                            ' Qty>'5'.
                            s += fc.Column.Key + ">'" + fc.CompareValue.ToString.Replace("'", "''") + "'"

                        Case FilterComparisionOperator.GreaterThanOrEqualTo
                            s += fc.Column.Key + ">='" + fc.CompareValue.ToString.Replace("'", "''") + "'"

                        ' Contains and Match give the same pattern, and here * is not translated
                        ' to %.
                        Case FilterComparisionOperator.Contains, FilterComparisionOperator.Match
                            s += fc.Column.Key + " like '%" + fc.CompareValue.ToString.Replace("'", "''") + "%'"

                        Case FilterComparisionOperator.DoesNotContain, FilterComparisionOperator.DoesNotMatch
                            s += fc.Column.Key + " not like '%" + fc.CompareValue.ToString.Replace("'", "''") + "%'"

                        Case FilterComparisionOperator.DoesNotEndWith
                            s += fc.Column.Key + " not like '%" + fc.CompareValue.ToString.Replace("'", "''") + "'"

                        Case FilterComparisionOperator.DoesNotStartWith
                            s += fc.Column.Key + " not like '" + fc.CompareValue.ToString.Replace("'", "''") + "%'"

                        Case FilterComparisionOperator.EndsWith
                            s += fc.Column.Key + " like '%" + fc.CompareValue.ToString.Replace("'", "''") + "'"

                        Case FilterComparisionOperator.LessThan
                            s += fc.Column.Key + "<'" + fc.CompareValue.ToString.Replace("'", "''") + "'"

                        Case FilterComparisionOperator.LessThanOrEqualTo
                            s += fc.Column.Key + "<='" + fc.CompareValue.ToString.Replace("'", "''") + "'"

                        Case FilterComparisionOperator.StartsWith
                            s += fc.Column.Key + " like '" + fc.CompareValue.ToString.Replace("'", "''") + "%'"

                    End Select
                Next
                ' Several conditions are wrapped in parentheses so that "or" binds inside the
                ' column. For example, two conditions on X plus one on Y give (X = 'a' or X = 'b')
                ' and Y = 'c'.
                If cf.FilterConditions.Count > 1 Then
                    m_sFilter += "(" + s + ")"
                Else
                    m_sFilter += s
                End If
            End If
        Next

        Return m_sFilter

    End Function


#End Region
#Region "Raise Document Level Events for Parent"
    ''' <summary>
    ''' These handlers pass document events on unchanged, keeping the original sender, so parents
    ''' subscribe to this control instead of the document.
    ''' </summary>
    Private Sub AnalysisDocument_DefinitionDesignModified(ByVal Sender As Object, ByVal e As System.EventArgs)
        RaiseEvent DefinitionDesignModified(Sender, e)
    End Sub
    Private Sub AnalysisDocument_DefinitionDesignSelectionChanged(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementSelected_EventArgs)
        RaiseEvent DefinitionDesignSelectedObjectsChanged(Sender, e)
    End Sub
    Private Sub AnalysisDocument_DefinitionDesignFieldExplorerSelected(ByVal Sender As Object, ByVal e As DesignUIToolBoxItemSelected_EventArgs)
        RaiseEvent DefinitionDesignFieldExplorerSelected(Sender, e)
    End Sub
    Private Sub AnalysisDocument_DefinitionDesignUIElementMouseOver(ByVal Sender As Object, ByVal e As DesignUICanvas_UIElementMouseOver_EventArgs)
        RaiseEvent DefinitionDesignUIElementMouseOver(Sender, e)
    End Sub
    Private Sub AnalysisDocument_PrintProgress(ByVal Sender As Object, ByVal e As PrintDocument_EventArgs)
        RaiseEvent PrintProgress(Sender, e)
    End Sub
    Private Sub AnalysisDocument_CurrentPageChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CurrentPageChanged(Sender, e)
    End Sub


#End Region
#Region "Export Background Worker"
    Private Sub Exportbgw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Exportbgw.DoWork
        ' The result is the same array as the argument, so slot 3 written below reaches
        ' RunWorkerCompleted along with the format and path.
        e.Result = e.Argument

        ' Any format other than Excel or XML does no work.
        Select Case e.Argument(0)
            Case "Excel"
                Try

                    ' Resets the counter that ExcelExport_RowExported turns into a percentage.
                    m_ExportedRecordCnt = 0
                    Dim u As New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
                    u.ExportFormattingOptions = Infragistics.Win.UltraWinGrid.ExcelExport.ExportFormattingOptions.None
                    ' A fresh cache for each export, so column lookups from an earlier export are
                    ' not reused.
                    SchemaColumnIndex = New Dictionary(Of String, DataRow)
                    AddHandler u.CellExported, AddressOf ExcelExport_CellExported
                    AddHandler u.RowExported, AddressOf ExcelExport_RowExported
                    ' Exports the grid in slot 1 to the path in slot 2; the CellExported and
                    ' RowExported handlers run during this call on the worker thread.
                    u.Export(e.Argument(1), e.Argument(2))
                Catch ex As Exception
                    ' Errors are stored in slot 3 rather than raised, and the completion handler
                    ' shows them.
                    e.Result(3) = Tortenix.CoreV4.CoreFunctions.GetCompleteErrorText(ex)
                End Try

            Case "XML"
                Try
                    m_ExportedRecordCnt = 0
                    ' The DataSource of slot 1 is cast to a DataSet and written with its schema to
                    ' the path in slot 2.
                    CType(e.Argument(1).DataSource, DataSet).WriteXml(e.Argument(2), XmlWriteMode.WriteSchema)

                Catch ex As Exception
                    e.Result(3) = Tortenix.CoreV4.CoreFunctions.GetCompleteErrorText(ex)
                End Try
        End Select

    End Sub
    Private Sub Exportbgw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Exportbgw.ProgressChanged
        ' Progress is applied only when it falls within the status bar's progress range.
        If e.ProgressPercentage >= AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Minimum Then
            If e.ProgressPercentage <= AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Maximum Then
                UpdateStatusPercentage("ProgressBar", e.ProgressPercentage)
            End If
        End If
    End Sub
    Private Sub Exportbgw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Exportbgw.RunWorkerCompleted
        Select Case e.Result(0)
            Case "Excel"
                UpdateStatusPanel("Process", "Export to Excel Complete")
                AnalysisBase.Console.LoadingCircle.Active = False
                ' An empty slot 3 means success, and the exported file is opened with its
                ' associated program; a failure to open it is ignored.
                If e.Result(3) = "" Then
                    Try
                        System.Diagnostics.Process.Start(e.Result(2))
                    Catch ex As Exception

                    End Try

                Else
                    CoreFunctions.ShowMessage("The export to Excel failed with the following issue - " & e.Result(3), "Export To Excel")
                End If
                ' Clears the progress bar after both success and failure.
                UpdateStatusPercentage("ProgressBar", 0)
            Case "XML"
                UpdateStatusPanel("Process", "Export to XML Complete")
                AnalysisBase.Console.LoadingCircle.Active = False
                If e.Result(3) <> "" Then
                    CoreFunctions.ShowMessage("The export to XML failed with the following issue - " & e.Result(3), "Export To Excel")
                End If
                UpdateStatusPercentage("ProgressBar", 0)
        End Select
    End Sub

    Private Sub ExcelExport_CellExported(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.CellExportedEventArgs)
        ' Without schema info every cell keeps the value the exporter wrote.
        If Me.dsSchemaInfo Is Nothing Then Exit Sub
        If Me.dsSchemaInfo.Tables.Count = 0 Then Exit Sub
        Dim dr As DataRow = Nothing

        Try

            ' Cache key is outline level and column key, e.g. "0|Notes".
            Dim sKey As String = e.CurrentOutlineLevel.ToString & "|" & e.GridColumn.Key
            SchemaColumnIndex.TryGetValue(sKey, dr)
            If dr Is Nothing Then
                ' On a cache miss, the schema table at the same index as the outline level is
                ' scanned.
                For Each row As DataRow In Me.dsSchemaInfo.Tables.Item(e.CurrentOutlineLevel).Rows
                    'create new key and do a look up to improve performance
                    Dim cc As String = ""
                    ' The matching name is ColumnName when there is no base table or the column is
                    ' aliased; otherwise it is BaseColumnName.
                    If row("BaseTableName") Is DBNull.Value Then
                        cc = row("ColumnName")
                    Else
                        If row("IsAliased") = True Then
                            cc = row("ColumnName")
                        Else
                            cc = row("BaseColumnName")
                        End If
                    End If
                    If cc = e.GridColumn.Key Then
                        dr = row
                        Exit For
                    End If
                Next
                ' Only hits are cached, so a column with no schema row is scanned again for every
                ' cell.
                If dr IsNot Nothing Then SchemaColumnIndex.Add(sKey, dr)
            End If

            If Not dr Is Nothing Then
                ' Only columns flagged isRTF are rewritten; null or empty values become an empty
                ' cell.
                If dr("isRTF") = True Then
                    If e.Value Is DBNull.Value OrElse e.Value = "" Then
                        e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = ""
                    Else
                        ' 123 is the character code of "{", which starts RTF text. Such values are
                        ' parsed by a RichTextBox and written as plain text; other text is written
                        ' unchanged.
                        If Asc(e.Value) = 123 Then
                            Using r As New RichTextBox
                                r.Rtf = e.Value
                                e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = r.Text
                            End Using
                        Else
                            e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = e.Value
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            ' Any failure in lookup or conversion puts the exception message into the cell instead
            ' of stopping the export.
            e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = ex.Message

        End Try
    End Sub
    Private Sub ExcelExport_RowExported(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.RowExportedEventArgs)
        ' Only top-level rows advance the counter, so child rows do not move the progress bar.
        If e.CurrentOutlineLevel = 0 Then
            If Not dgAnalysis.Rows Is Nothing Then
                ' Percentage is the count divided by rows plus one, times 100. For 99 rows, after
                ' 49 exported this gives 49 / 100 * 100 = 49. The plus one also keeps the divisor
                ' non-zero when the grid is empty.
                Exportbgw.ReportProgress((m_ExportedRecordCnt / (dgAnalysis.Rows.Count + 1)) * 100)
            End If
            m_ExportedRecordCnt += 1
        End If
    End Sub

#End Region
End Class
