' Builds Excel workbooks from a list of view models with named columns, or from the rows of a SQL
' query run against SQLite. The result is stored in ExcelWorkbook, which OpenWorkbookInExcel and
' WorkbookAsBytes then read, so one of the Create methods must run first. Separately, a
' XamDataGrid found in the main window is either read as DataRows or exported to a temporary file.
' The temporary file is opened when the exporter finishes. The grid methods need the UI thread and
' re-dispatch themselves when called from another thread. Failures in the main work are mostly
' reported through ServerReplyContext or an error display rather than thrown.
Imports Infragistics.Documents.Excel
Imports Tortenix.Xperios.ViewModels
Imports System.IO
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Infragistics.Windows.DataPresenter.ExcelExporter
Imports Infragistics.Windows.DataPresenter
Imports System.Windows
Imports System.Windows.Threading

Public Class ExcelManager
    Implements INotifyPropertyChanged
    Implements Tortenix.Core.ViewModels.IExcelManager

    ''' <summary>
    ''' Set by ExportGridToExcel and read later by the ExportEnded handler. OpenWorkbookInExcel uses
    ''' its own local of the same name instead.
    ''' </summary>
    Private Property Filename As String = ""

    Private m_ExcelWorkbook As Workbook
    ''' <summary>
    ''' Must have been set by a Create method before OpenWorkbookInExcel or WorkbookAsBytes is
    ''' called.
    ''' </summary>
    Private Property ExcelWorkbook As Workbook
        Get
            Return m_ExcelWorkbook
        End Get
        Set(value As Workbook)
            ' An empty name stops ChangePropertyValue from raising anything itself, so the
            ' notification is raised here only when the stored reference changed.
            If ChangePropertyValue(m_ExcelWorkbook, value, "") Then
                RaisePropertyChanged("ExcelWorkbook")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes the column names to row 0, then one row per item from row 1, each cell taken from the
    ''' item's GetValue. For example, 3 items and 2 columns fill rows 0 to 3 and cells 0 to 1. A
    ''' failure is returned in the reply and leaves a partly filled workbook.
    ''' </summary>
    Public Function CreateWorkbookFromListOfViewModels(DataList As IEnumerable(Of BaseViewModel), IncludeColumns As List(Of String)) As ServerReplyContext Implements IExcelManager.CreateWorkbookFromListOfViewModels
        Dim lResult = New ServerReplyContext
        Try
            ExcelWorkbook = New Workbook(WorkbookFormat.StrictOpenXml)
            Dim ws1 = ExcelWorkbook.Worksheets.Add("Extract")
            Dim lRowCount = 0
            For C = 0 To IncludeColumns.Count - 1
                ws1.Rows(0).Cells(C).Value = IncludeColumns(C)
            Next

            For Each lRec In DataList
                lRowCount += 1
                Dim lRow = ws1.Rows(lRowCount)
                For C = 0 To IncludeColumns.Count - 1
                    lRow.Cells(C).Value = lRec.GetValue(IncludeColumns(C))
                Next
            Next
        Catch ex As Exception
            lResult.SetError("CreateFromListOfViewModels", ex, "CreateFromListOfViewModels")
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' Saves the current workbook to a temporary .xlsx path and asks the shell to open it with the
    ''' application associated with that extension.
    ''' </summary>
    Public Function OpenWorkbookInExcel() As ServerReplyContext Implements IExcelManager.OpenWorkbookInExcel
        Dim lResult As New ServerReplyContext
        Dim Filename As String
        ' GetTempFileName creates an empty file to reserve a unique name. That file is deleted and
        ' its base name reused with .xlsx, so the shell picks the spreadsheet handler.
        Filename = IO.Path.GetTempFileName
        IO.File.Delete(Filename)
        Filename = IO.Path.GetDirectoryName(Filename) & "\" & IO.Path.GetFileNameWithoutExtension(Filename) & ".xlsx"

        Try
            ExcelWorkbook.Save(Filename)
            Dim lStartInfo = New System.Diagnostics.ProcessStartInfo(Filename)
            ' Shell execution is needed to open a document by its file association instead of
            ' running it as a program.
            lStartInfo.UseShellExecute = True
            System.Diagnostics.Process.Start(lStartInfo)

        Catch ex As Exception
            lResult.SetError("Open in Excel", ex, "OpenInExcel")
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Serialises the current workbook into memory and returns the bytes. Exceptions are not caught
    ''' here and reach the caller.
    ''' </summary>
    Public Function WorkbookAsBytes() As Byte() Implements IExcelManager.WorkbookAsBytes
        Using lStream As New IO.MemoryStream
            ExcelWorkbook.Save(lStream)
            Return lStream.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Returns the DataRows behind the grid's records whose UID the view model supplies, skipping
    ''' any record that is not a DataRecord. Each DataItem is expected to be a DataRowView.
    ''' </summary>
    Public Function GetGridData(DataContext As Tortenix.Core.ViewModels.IExcelViewModel) As List(Of DataRow) Implements IExcelManager.GetGridData
        Dim lResult As New List(Of DataRow)
        Try

            ' Visual tree lookups must run on the UI thread. From any other thread, the method
            ' calls itself through Dispatcher.Invoke and waits for the list.
            If Application.Current.Dispatcher.CheckAccess() Then
                'Service needs to run on context of Gui Thread.
                '--------------------------------------------------
                Dim lHelper As New WPFHelper
                Dim lGrid = WPFHelper.FindChildByUID(Of XamDataGrid)(Application.Current.MainWindow, DataContext.DataGridUID)
                For Each lRecord In lGrid.Records
                    Dim lDataRecord = TryCast(lRecord, DataRecord)
                    If lDataRecord IsNot Nothing Then
                        ' Rows hidden by the grid's filter are left out, so the result matches
                        ' what the user sees.
                        If lDataRecord.IsFilteredOut = True Then Continue For
                        Dim lRow = DirectCast(lDataRecord.DataItem, DataRowView)
                        lResult.Add(lRow.Row)
                    End If
                Next
            Else
                lResult = Application.Current.Dispatcher.Invoke(Function() As List(Of DataRow)
                                                                    Return GetGridData(DataContext)
                                                                End Function)
            End If
        Catch ex As Exception
            ' The error is shown to the user, and any rows collected before it are still returned.
            BaseViewModel.DisplayErrorMessage("Extract Data", ex, True)
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Exports the grid with the Infragistics exporter to a temporary .xlsx, counting records into
    ''' CurrentExportRecord. ExportEnded then opens the file.
    ''' </summary>
    Public Sub ExportGridToExcel(DataContext As Tortenix.Core.ViewModels.IExcelViewModel) Implements IExcelManager.ExportGridToExcel
        If Application.Current.Dispatcher.CheckAccess() Then
            ' Resets the progress counter before each export, and the RecordExported lambda adds
            ' one per exported record.
            DataContext.CurrentExportRecord = 0
            'Service needs to run on context of Gui Thread.
            '--------------------------------------------------
            Dim lHelper As New WPFHelper
            Dim lGrid = WPFHelper.FindChildByUID(Of XamDataGrid)(Application.Current.MainWindow, DataContext.DataGridUID)

            Dim lExporter As New DataPresenterExcelExporter
            AddHandler lExporter.ExportEnded, AddressOf DataPresenterExcelExporter_ExportEnded
            AddHandler lExporter.CellExporting, AddressOf DataPresenterExcelExporter_CellExporting
            AddHandler lExporter.RecordExported, Sub(s, args) DataContext.CurrentExportRecord += 1
            ' This is the same reserve, delete and rename step as in OpenWorkbookInExcel. Here the
            ' path is kept in the field so the ExportEnded handler can open it.
            Filename = IO.Path.GetTempFileName
            IO.File.Delete(Filename)
            Filename = IO.Path.GetDirectoryName(Filename) & "\" & IO.Path.GetFileNameWithoutExtension(Filename) & ".xlsx"
            Try
                lExporter.Export(lGrid, Filename, WorkbookFormat.Excel2007)
            Catch ex As Exception
                BaseViewModel.DisplayErrorMessage("Export to Excel", ex, True)
            End Try


        Else
            ' Blocks the calling thread until the export call on the UI thread returns.
            Application.Current.Dispatcher.Invoke(Sub() ExportGridToExcel(DataContext))
        End If

    End Sub

    ''' <summary>
    ''' Opens the exported file with the shell's .xlsx handler once the exporter signals completion.
    ''' </summary>
    Private Sub DataPresenterExcelExporter_ExportEnded(sender As Object, e As ExportEndedEventArgs)
        Dim lStartInfo = New System.Diagnostics.ProcessStartInfo(Filename)
        lStartInfo.UseShellExecute = True
        System.Diagnostics.Process.Start(lStartInfo)
    End Sub
    Private Sub DataPresenterExcelExporter_RecordExported(sender As Object, e As RecordExportedEventArgs)
        Dim lDataContext = e.Record.DataPresenter.DataContext
        lDataContext.CurrentExportRecord += 1
    End Sub

    ''' <summary>
    ''' An Excel cell holds at most 32767 characters, so longer strings are cut to fit. For example,
    ''' a 40000-character text keeps its first 32767 characters.
    ''' </summary>
    Private Sub DataPresenterExcelExporter_CellExporting(sender As Object, e As CellExportingEventArgs)
        If e.Field.DataType Is GetType(String) AndAlso e.Value IsNot Nothing Then
            Dim lText = e.Value.ToString
            If lText.Length > 32767 Then
                e.Value = lText.Substring(0, 32767)
            End If
        End If
    End Sub

#Region " INotifyPropertyChanged Interface "
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Stores Value and returns True when the store is Nothing or differs by Object.Equals, raising
    ''' PropertyChanged only if a name is given. An equal value leaves the store as it is and
    ''' returns False.
    ''' </summary>
    Public Overridable Function ChangePropertyValue(Of t)(ByRef LocalStore As t, ByVal Value As t, Optional ByVal PropertyName As String = "") As Boolean
        Dim lValue As t = Value
        If ((LocalStore Is Nothing) OrElse (Not Object.Equals(LocalStore, lValue))) Then
            LocalStore = lValue
            If PropertyName <> "" Then Me.RaisePropertyChanged(PropertyName)
            Return True
        End If
        Return False
    End Function

    Public Sub RaisePropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PropertyName))
    End Sub
#End Region

#Region "CreateWorkbookFromQueryAsync"
    Public Async Function CreateWorkbookFromQueryAsync(QuerySQL As String) As Task(Of ServerReplyContext) Implements IExcelManager.CreateWorkbookFromQueryAsync
        ExcelWorkbook = New Workbook(WorkbookFormat.StrictOpenXml)
        Dim lSheet = ExcelWorkbook.Worksheets.Add("Extract")

        Dim lReader As Microsoft.Data.Sqlite.SqliteDataReader = Nothing
        Dim lExcelResult = New ServerReplyContext
        Using lConnection As New Tortenix.Xperios.Shared.DataProxy.DatabaseConnection()
            Using TortenixDBCmd As New Microsoft.Data.Sqlite.SqliteCommand(QuerySQL, lConnection.Connection)
                TortenixDBCmd.CommandType = System.Data.CommandType.Text
                TortenixDBCmd.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                TortenixDBCmd.Parameters.AddWithValue("@IncludeScheduledPaymentDebt", 1)

                Try
                    ' Errors while running or reading the query are recorded in the reply rather
                    ' than thrown.
                    lReader = Await TortenixDBCmd.ExecuteReaderAsync()
                    Dim lColumns As New List(Of String)
                    For C = 0 To lReader.FieldCount - 1
                        lColumns.Add(lReader.GetName(C))
                        lSheet.Rows(0).Cells(C).Value = lColumns(C)
                    Next
                    Dim lRecord = 0
                    While lReader.Read
                        lRecord += 1
                        Dim lRow = lSheet.Rows(lRecord)
                        For C = 0 To lColumns.Count - 1
                            ' Values are copied as the provider returns them, so database nulls
                            ' arrive as DBNull.
                            lRow.Cells(C).Value = lReader(C)
                        Next
                    End While
                Catch ex As Exception
                    lExcelResult.Success = False
                    lExcelResult.ErrorContext = Tortenix.Xperios.Shared.DataProxy.ProxyHelper.GetErrorContext(ex, "CreateFromQuery")
                End Try
            End Using
        End Using
        Return lExcelResult
    End Function

#End Region

End Class
