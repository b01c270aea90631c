' Exports the records of a XamDataGrid to a temporary .xlsx workbook and opens that workbook when
' the export ends. ExportToExcel stores the view model and resets its export counter. It then
' finds the grid in the main window by the view model's UID and wires two exporter events before
' starting the export. RecordExported raises the counter once per record, and ExportEnded opens
' the file. Both handlers read the fields set by ExportToExcel, so those fields must be assigned
' before Export runs.
Imports Tortenix.Core.ViewModels
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.DataPresenter.ExcelExporter

Public Class ExportManager

    ''' <summary>
    ''' Kept as a field so the RecordExported handler can advance the same view model's counter.
    ''' </summary>
    Private DataContext As IXamDataGridViewModel
    Private Filename As String = ""

#Region "Event Handlers"

    Public Sub ExportToExcel(ByVal DataContext As IXamDataGridViewModel)
        Me.DataContext = DataContext
        ' Restarting at zero makes the counter reflect only the records of this export.
        Me.DataContext.CurrentExportRecord = 0

        Dim wpfHelper As Tortenix.Core.WPF.WPFHelper = New Core.WPF.WPFHelper
        Dim XamDataGrid As XamDataGrid = Tortenix.Core.WPF.WPFHelper.FindChildByUID(Of XamDataGrid)(System.Windows.Application.Current.MainWindow, DataContext.XamDataGridUID)

        Dim ExcelExporter As DataPresenterExcelExporter = New DataPresenterExcelExporter
        AddHandler ExcelExporter.ExportEnded, AddressOf DataPresenterExcelExporter_ExportEnded
        AddHandler ExcelExporter.RecordExported, AddressOf DataPresenterExcelExporter_RecordExported

        ' GetTempFileName creates an empty .tmp file. It is deleted and its unique base name is
        ' reused with an .xlsx extension in the same folder, for example tmpAB12.tmp becomes
        ' tmpAB12.xlsx.
        Filename = IO.Path.GetTempFileName()
        IO.File.Delete(Filename)
        Filename = IO.Path.GetDirectoryName(Filename) & "\" & IO.Path.GetFileNameWithoutExtension(Filename) & ".xlsx"

        Try

            ExcelExporter.Export(XamDataGrid, Filename, Infragistics.Documents.Excel.WorkbookFormat.Excel2007)

        Catch ex As Exception
            ' Errors thrown by Export are only shown to the user and are not rethrown.
            System.Windows.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub DataPresenterExcelExporter_ExportEnded(ByVal sender As Object, ByVal e As Infragistics.Windows.DataPresenter.ExcelExporter.ExportEndedEventArgs)
        Dim DataPresenterExcelExporter As DataPresenterExcelExporter = CType(sender, DataPresenterExcelExporter)

        ' Uses the path stored by ExportToExcel, so it opens the workbook written by the most
        ' recent export.
        System.Diagnostics.Process.Start(Filename)

    End Sub

    Private Sub DataPresenterExcelExporter_RecordExported(ByVal sender As Object, ByVal e As Infragistics.Windows.DataPresenter.ExcelExporter.RecordExportedEventArgs)
        DataContext.CurrentExportRecord += 1

    End Sub


#End Region

End Class
