Option Explicit On
Option Strict On

Public Class ProcessReportObject_EventArgs
  Inherits System.EventArgs

  ''' <summary>
  ''' Records which of the two processing passes, OpenDesign or WritePages, raised the event. The
  ''' fields are public and can be changed by handlers.
  ''' </summary>
  Enum ProcessReportObjectStageEnum
    OpenDesign
    WritePages
    ' Names the Dashboard's report forms (006) use: they change the design (bands, columns) once
    ' it is read, and close with the writing pass.
    Start = OpenDesign
    Layout = OpenDesign
    RePosition = OpenDesign
    DataStage = OpenDesign
    [End] = WritePages
  End Enum

  Public ReportElement As ReportElement
  Public Report As InsightReport
  Public ProcessReportObjectStage As ProcessReportObjectStageEnum

  Public Sub New(ByVal ReportElement As ReportElement, ByVal Report As InsightReport, _
          ByVal ProcessReportObjectStage As ProcessReportObjectStageEnum)
    Me.ReportElement = ReportElement
    Me.Report = Report
    Me.ProcessReportObjectStage = ProcessReportObjectStage
  End Sub

End Class
