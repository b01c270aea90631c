' Builds and runs a report for the rows of a data view. GenerateReport clears the abort flag and
' compiles the design. It then makes a new InsightReport from Design and gives it this view model.
' It sets the header and footer rows. Finally it processes the records on a background task.
#Region "Imports"

Imports System.Threading.Tasks

Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
#End Region

#Region "Tortenix.ViewModels"
Partial Public Class InsightDocumentReportViewModel
  Inherits Tortenix.Core.ViewModels.BaseViewModel
  Implements IInsightDocumentViewModel


  Public Async Function GenerateReport(ByVal Dataview As DataView, ByVal Filter As String) As Task(Of Boolean)

    Abort = False

    ' A failed compile returns False before any report object is created.
    If Not CompileReport() Then Return False

    m_Report = New InsightReport(CType(Design, InsightReport))

    Dim InsightReportClassInstanceType = Report.EvaluateClassInstance.GetType
    Dim InsightReportClassInstanceProperty = InsightReportClassInstanceType.GetProperty("__ReportDocumentClassInstance")
    ' The property is found by name at run time, which gives the report's evaluation object a
    ' reference to this view model.
    InsightReportClassInstanceProperty.SetValue(Report.EvaluateClassInstance, Me)

    ' An empty view leaves the header and footer rows unset. With a single row, the header and
    ' footer both get that same row.
    If Dataview.Count <> 0 Then
      m_Report.Header.DataRow = Dataview(0).Row
      m_Report.Footer.DataRow = Dataview(Dataview.Count - 1).Row
    End If

    ' Because of ConfigureAwait(False), the code after the await may not resume on the calling
    ' thread.
    Return Await Task.Run(Function()
                            Return ProcessDataRecords(Report, Design, Dataview)
                          End Function).ConfigureAwait(False)

  End Function

End Class
#End Region
