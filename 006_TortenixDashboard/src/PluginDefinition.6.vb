' Routes a print request raised from a record card to the print form that handles it. The one
' method matches the function key against a fixed set of literal strings, creates a new form for
' the match and hands that form the same key along with the delegate that supplies report
' parameters. No state is kept between calls: each request builds its own form instance. Several
' keys share one form, so that form gets only the key it receives to tell them apart.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.Core
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Microsoft.SqlServer.Server
Imports System.Data.Common


Partial Public Class PluginDefinition
 Implements Tortenix.CoreV4.IPluginDefinitionInterface


#Region "Print"


 ''' <summary>
 ''' Implements the plugin interface's record-card print entry point. The report-parameter delegate
 ''' is passed through untouched, so any parameters a report uses come from that delegate rather
 ''' than from this method.
 ''' </summary>
 Public Sub PrintFromRecordCard(FunctionKey As String,
                                   id As Guid,
                                   dGetReportParameters As [Delegate]) Implements CoreV4.IPluginDefinitionInterface.PrintFromRecordCard
  ' Keys are matched exactly against string literals. A key that matches no Case leaves the Select
  ' without creating a form, so nothing is printed and no error is raised.
  Select Case FunctionKey
   Case "HireAgreement"
    ' With New gives each call a fresh form instance that is used only for the single
    ' PrintFromRecordCard call inside the block. Every case below follows the same pattern.
    With New frmPrintHireAgreement
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintTeacherSchedule"
    With New frmPrintTeacherSchedules
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "TimesheetClaim"
    With New frmPrintTimeSheets
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "TeacherPupilAnalysis"
    With New frmPrintTeacherPupilAnalysis
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "SchoolPupilAnalysis"
    With New frmPrintSchoolPupilAnalysis
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   ' TeacherPupilList, Register, SchoolPupilList and CentrePupilList all open
   ' frmPrintPupilRegister. The forwarded FunctionKey is the only value that differs between these
   ' four calls.
   Case "TeacherPupilList"
    With New frmPrintPupilRegister
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "Register"
    With New frmPrintPupilRegister
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "SchoolSchedule"
    With New frmPrintSchoolSchedules
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "SchoolContractSummary"
    With New frmSchoolContractSummary
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "GroupSchedule"
    With New frmPrintGroupSchedule
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "GroupMemberList"
    With New frmPrintGroupMember
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "CentreSchedule"
    With New frmPrintCentreSchedules
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   ' Three keys share this Case, and the form receives whichever one matched. For example,
   ' GroupActivityAnalysis reaches frmPrintActivityAnalysis unchanged.
   Case "PrintActivityAnalysis", _
        "CentreActivityAnalysis", _
        "GroupActivityAnalysis"
    With New frmPrintActivityAnalysis
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "SchoolActivityPlan"
    With New frmPrintActivityPlan
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "GroupRegister"
    With New frmPrintGroupRegister
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "ResourceOnHire"


   ' ClaimAdvice, ClaimPreAdvice and ClaimSummary each map to their own form class, unlike the
   ' shared pupil-register form.
   Case "ClaimAdvice"
    With New frmPrintPayClaimAdvice
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "ClaimPreAdvice"
    With New frmPrintPayClaimPreAdvice
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "ClaimSummary"
    With New frmPrintPayClaimSummary
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintPupilListingByConsentDate"
    With New frmPrintPupilListingByConsentDate
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "SchoolAdvice"
    With New frmPrintServiceAdvice
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "SchoolSLA"
    With New frmPrintSchoolSLA
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With


   ' PrintTeacherAgreement here and PrintTeacherContract below both open frmPrintTeacherAgreement.
   ' They differ only in the key passed to it.
   Case "PrintTeacherAgreement"
    With New frmPrintTeacherAgreement
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintTeacherContract"
    With New frmPrintTeacherAgreement
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "TeacherActivityPlan"
    With New frmPrintTeachersActivityPlan
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "TeacherAdmissionLetter"
    With New frmPrintTeacherAdmissionLetter
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintUnscheduledRequirements"

    With New frmPrintUnscheduledRequirement
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintWaitingList"
    With New frmPrintWaitingList
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintTeacherAbsence"
    With New frmPrintTeacherAbsence
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   ' Uses the same form as TeacherPupilList and Register above, with SchoolPupilList as its key.
   Case "SchoolPupilList"
    With New frmPrintPupilRegister
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "CentrePupilList"
    With New frmPrintPupilRegister
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintInvoices"
    With New frmPrintInvoices
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "DebtorStatement"
    With New frmPrintDebtorStatement
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With


   Case "PayerConfirmation"
    With New frmPrintPupilPayerConfirmation
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "PrintPupilTimetable"
    With New frmPrintPupilTimeTable
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   Case "OnlineTuitionApplication"
    With New frmPrintOnlineTuitionApplication
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

   ' To add a report, add a Case with its key and form here. Keys that should share one form can
   ' be listed together in one Case, separated by commas, as with the activity analysis keys.
   Case "PrintPupilReports"
    With New frmPrintPupilReports
     .PrintFromRecordCard(FunctionKey, dGetReportParameters)
    End With

  End Select
 End Sub

#End Region

End Class
