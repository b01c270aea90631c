''' <summary>
''' Event data naming a report element, its InsightReport and the stage at which it is processed.
''' </summary>
Public Class ProcessReportObject_EventArgs
  Inherits EventArgs

  Public ReportElement As ReportElement
  Public Report As InsightReport
  Public ProcessReportObjectStage As ProcessReportObjectStageEnum

  Public Sub New(ByVal ReportElement As ReportElement, ByVal Report As InsightReport, ByVal ProcessReportObjectStage As ProcessReportObjectStageEnum)
    Me.ReportElement = ReportElement
    Me.Report = Report
    Me.ProcessReportObjectStage = ProcessReportObjectStage
  End Sub

  ''' <summary>
  ''' OpenDesign is 0, so it is the default value for an unset stage.
  ''' </summary>
  Public Enum ProcessReportObjectStageEnum
    OpenDesign
    WritePages
  End Enum
End Class
