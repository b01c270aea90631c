' Exports grid rows to an .xls file in the temp folder on a BackgroundWorker, then opens the file
' with its associated application or shows the error text. Either OpenInExcel overload builds or
' takes an UltraGrid, records its top-level row count and schema info, derives the file name and
' starts the worker with an array of format, grid, path and error slot. DoWork runs the
' Infragistics exporter, whose CellExported handler turns RTF columns into plain text and whose
' RowExported handler reports progress. RunWorkerCompleted reads the same array back to decide
' between opening the file and reporting failure.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel

Public Class Export

#Region " Variables "
  ''' <summary>
  ''' Top-level rows exported so far, reset to zero at the start of each DoWork.
  ''' </summary>
  Private m_ExportedRecordCnt As Integer
  ''' <summary>
  ''' Top-level row count taken before the worker starts; the progress denominator.
  ''' </summary>
  Private m_RecordsToProcess As Integer

  ''' <summary>
  ''' Optional schema info: one table per outline level, with rows carrying Columnname and isRTF;
  ''' Nothing skips all RTF handling.
  ''' </summary>
  Private m_dsSchemaInfo As DataSet
#End Region


#Region " Properties "
  ''' <summary>
  ''' WithEvents lets the Handles clauses below attach to whichever worker is currently assigned,
  ''' and each OpenInExcel call assigns a new one.
  ''' </summary>
  Private WithEvents Exportbgw As BackgroundWorker

#End Region

#Region " Custom Events "
  '-------------------------------------------------------------
  'Custom Event Details
  '
  Public Event ProgressPercentage(sender As Export, ProgressPercentage As Integer)
  '
  Public Event Complete(sender As Export, Success As Boolean)
  '
  Delegate Sub ProgressEventHandler(ByVal msg As String, ByVal value As Integer, ByVal maxvalue As Integer)
  Public Event Progress As ProgressEventHandler
  '-------------------------------------------------------------
#End Region

#Region " Functions "

  ''' <summary>
  ''' Only the first table of ds is bound and exported.
  ''' </summary>
  Public Sub OpenInExcel(ByVal ds As DataSet, Optional dsSchemaInfo As DataSet = Nothing)
    m_dsSchemaInfo = dsSchemaInfo

    ' The grid is never shown; it exists only as the exporter's data source.
    Dim dg As New UltraGrid
    Dim strFilename As String

    With dg.DisplayLayout
      .ScrollBounds = ScrollBounds.ScrollToLastItem
      .ScrollStyle = ScrollStyle.Immediate
      .ViewStyleBand = ViewStyleBand.OutlookGroupBy
    End With
    dg.Dock = DockStyle.Fill
    dg.Location = New System.Drawing.Point(0, 131)
    dg.Name = "dgSQL"
    dg.Size = New System.Drawing.Size(679, 169)
    dg.TabIndex = 7
    dg.Text = "DataGrid1"

    dg.DataSource = ds.Tables(0)
    ' DataBind fills the Rows collection so its count is valid on the next line.
    dg.DataBind()
    m_RecordsToProcess = dg.Rows.Count

    Exportbgw = New BackgroundWorker
    Exportbgw.WorkerReportsProgress = True

    ' GetTempFileName creates a zero-byte .tmp file to reserve a unique name, so it is deleted
    ' before the name is reused.
    strFilename = IO.Path.GetTempFileName
    IO.File.Delete(strFilename)
    ' Reuses the unique temp name with an .xls extension in the same folder, e.g. tmpA1B2.tmp
    ' becomes tmpA1B2.xls. The .tmp file GetTempFileName created is deleted above.
    strFilename = IO.Path.GetDirectoryName(strFilename) + "\" + IO.Path.GetFileNameWithoutExtension(strFilename) + ".xls"

    '  Start the Background Worker
    Exportbgw.RunWorkerAsync(New Object() {"Excel", dg, strFilename, ""})

  End Sub

  ''' <summary>
  ''' Exports the caller's own grid, which the exporter then reads on the worker thread.
  ''' </summary>
  Public Sub OpenInExcel(ByVal dg As UltraGrid, Optional dsSchemaInfo As DataSet = Nothing)
    Dim strFilename As String

    m_dsSchemaInfo = dsSchemaInfo

    m_RecordsToProcess = dg.Rows.Count

    Exportbgw = New BackgroundWorker
    Exportbgw.WorkerReportsProgress = True

    strFilename = IO.Path.GetTempFileName
    IO.File.Delete(strFilename)
    strFilename = IO.Path.GetDirectoryName(strFilename) + "\" + IO.Path.GetFileNameWithoutExtension(strFilename) + ".xls"

    '  Start the Background Worker
    Exportbgw.RunWorkerAsync(New Object() {"Excel", dg, strFilename, ""})

  End Sub


  Private Sub Exportbgw_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles Exportbgw.DoWork
    Dim oUltraGridExcelExporter As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter

    ' Result and Argument are the same array, so an error written to slot 3 reaches
    ' RunWorkerCompleted along with the format in slot 0 and the path in slot 2.
    e.Result = e.Argument

    '  Excel
    Select Case e.Argument(0)
      Case "Excel"
        Try
          m_ExportedRecordCnt = 0
          oUltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter()
          ' None exports cell values without carrying the grid's appearance formatting.
          oUltraGridExcelExporter.ExportFormattingOptions = ExportFormattingOptions.None
          AddHandler oUltraGridExcelExporter.CellExported, AddressOf ExcelExport_CellExported
          AddHandler oUltraGridExcelExporter.RowExported, AddressOf ExcelExport_RowExported
          ' The exporter raises CellExported and RowExported while this call writes the grid to
          ' the path in slot 2.
          oUltraGridExcelExporter.Export(e.Argument(1), e.Argument(2))
        Catch ex As Exception
          ' Failures are recorded as text instead of being rethrown, so the completion handler can
          ' show them.
          e.Result(3) = CoreFunctions.GetCompleteErrorText(ex)
        End Try

      Case "XML"
        Try
          m_ExportedRecordCnt = 0
          ' Works only when the grid's DataSource is a DataSet; anything else throws, and the
          ' error lands in slot 3.
          CType(e.Argument(1).DataSource, DataSet).WriteXml(e.Argument(2), XmlWriteMode.WriteSchema)
        Catch ex As Exception
          e.Result(3) = CoreFunctions.GetCompleteErrorText(ex)
        End Try
    End Select

  End Sub

  Private Sub Exportbgw_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles Exportbgw.ProgressChanged
    ' BackgroundWorker raises ProgressChanged on the thread that started it when that thread has a
    ' synchronization context, such as the UI thread.
    RaiseEvent ProgressPercentage(Me, e.ProgressPercentage)
  End Sub

  Private Sub Exportbgw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Exportbgw.RunWorkerCompleted
    '  Excel
    Select Case e.Result(0)
      Case "Excel"
        ' An empty slot 3 means the export finished without an exception.
        If e.Result(3) = "" Then
          '  Open Excel With File
          Try
            ' Starting a .xls path opens it with the application registered for that extension;
            ' errors here are ignored.
            Process.Start(e.Result(2))
          Catch ex As Exception
          End Try

        Else
          CoreFunctions.ShowMessage("The export to Excel failed with the following issue - " & e.Result(3), "Export To Excel")
        End If

      Case "XML"
        If e.Result(3) <> "" Then CoreFunctions.ShowMessage("The export to XML failed with the following issue - " & e.Result(3), "Export To Excel")
    End Select
  End Sub

  Private Sub ExcelExport_CellExported(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.CellExportedEventArgs)
    Dim drInfo As DataRow = Nothing
    Dim rtbBox As RichTextBox
    Dim strRtf As String

    If Not m_dsSchemaInfo Is Nothing Then
      If m_dsSchemaInfo.Tables.Count <> 0 Then
        Try
          'Get Schema Data
          For Each drInfo In m_dsSchemaInfo.Tables(e.CurrentOutlineLevel).Rows
            ' If no row matches, drInfo is left on the last row, which is why the key is compared
            ' again before the RTF test.
            If drInfo("Columnname") = e.GridColumn.Key Then Exit For
          Next

          ' Check it is an RTF field
          If drInfo IsNot Nothing AndAlso drInfo("Columnname") = e.GridColumn.Key AndAlso drInfo("isRTF") = True Then
            If e.Value = "" Then
              e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = ""
            Else
              ' Character code 123 is an opening brace, which starts every RTF document, so only
              ' values like "{\rtf1 Hello}" are parsed and written as "Hello".
              If Asc(e.Value) = 123 Then
                strRtf = e.Value
                ' The RichTextBox is used only to convert RTF to plain text and is disposed in
                ' Finally even when parsing fails.
                rtbBox = New RichTextBox
                Try
                  rtbBox.Rtf = strRtf
                  e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = rtbBox.Text
                Finally
                  rtbBox.Dispose()
                End Try
              Else
                ' Set cell value as it is
                e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = e.Value
              End If
            End If
          End If
        Catch ex As Exception
          ' Any failure writes its message into the cell, so one bad value does not stop the
          ' export.
          e.Workbook.WindowOptions.SelectedWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).Value = ex.Message
        End Try
      End If
    End If

  End Sub

  Private Sub ExcelExport_RowExported(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.RowExportedEventArgs)
    ' Only top-level rows count, matching the row count taken in OpenInExcel.
    If e.CurrentOutlineLevel = 0 Then
      ' Progress is computed before incrementing, over count plus one; with 3 rows it reports 0,
      ' 25 and 50, and with 0 rows the plus one avoids dividing by zero.
      Exportbgw.ReportProgress(CInt(m_ExportedRecordCnt / (m_RecordsToProcess + 1) * 100))
      Me.m_ExportedRecordCnt += 1
    End If

  End Sub

#End Region

End Class
