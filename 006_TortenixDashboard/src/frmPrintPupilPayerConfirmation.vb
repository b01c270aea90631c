' Prints a payer confirmation report for one debtor, in either a timetable or a contract layout,
' from the stored procedure rptx_PayerContracts. PrintFromRecordCard or PrintFromLedger sets the
' debtor and then shows the form. The constructor reads four consent date descriptions to decide
' which consent filter checkboxes appear. DefineReports builds the report command from the billing
' selector, the report type and the checkboxes. BeforeReportProduced first recalculates lesson
' charges for the debtor's billing periods, and ReportWarning enlarges the form to list any
' warnings.
Option Strict Off
Imports System.Data.SqlClient
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.SchoolCe
Imports Tortenix.Models

Public Class frmPrintPupilPayerConfirmation
    Inherits frmPrintBase

    ''' <summary>
    ''' Each flag is True only when the matching consent date has a non-empty description. They are
    ''' set once in the constructor and only control which filter checkboxes are visible.
    ''' </summary>
    Private m_ConsentDate1Used As Boolean = Nothing
    Private m_ConsentDate2Used As Boolean = Nothing
    Private m_ConsentDate3Used As Boolean = Nothing
    Private m_ConsentDate4Used As Boolean = Nothing
    Private m_Debtor As Guid = Guid.Empty

    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "PayerConfirmation"

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TortenixBillingType1.Display(True, True)
        ' The ad hoc From and To dates from this selector are always sent as @FromDate and @ToDate
        ' in DefineReports.
        TortenixBillingType1.AdhocDateRangeRequired = True

        lbWarnings.Visible = False

        Dim oEducationParameterData As New ParameterEducation(Common.ConnectionKey)

        Dim sConsentDate1Dsc As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ConsentDate1Dsc
        Dim sConsentDate2Dsc As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ConsentDate2Dsc
        Dim sConsentDate3Dsc As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ConsentDate3Dsc
        Dim sConsentDate4Dsc As String = ParameterEducation.tblParameterEducation(Common.ConnectionKey).ConsentDate4Dsc

        ' A blank description would leave the caption as just "Filter by ", but the code below
        ' hides any such checkbox.
        chkFilterByConsentDate1.Text = "Filter by " + sConsentDate1Dsc
        chkFilterByConsentDate2.Text = "Filter by " + sConsentDate2Dsc
        chkFilterByConsentDate3.Text = "Filter by " + sConsentDate3Dsc
        chkFilterByConsentDate4.Text = "Filter by " + sConsentDate4Dsc

        ' A blank description marks that consent date as unused. For example, if only
        ' ConsentDate1Dsc is filled in, only chkFilterByConsentDate1 is shown.
        If sConsentDate1Dsc = "" Then
            m_ConsentDate1Used = False
        Else
            m_ConsentDate1Used = True
        End If

        If sConsentDate2Dsc = "" Then
            m_ConsentDate2Used = False
        Else
            m_ConsentDate2Used = True
        End If

        If sConsentDate3Dsc = "" Then
            m_ConsentDate3Used = False
        Else
            m_ConsentDate3Used = True
        End If

        If sConsentDate4Dsc = "" Then
            m_ConsentDate4Used = False
        Else
            m_ConsentDate4Used = True
        End If

        ' When no consent date is in use, the whole filter group is hidden rather than each
        ' checkbox one by one.
        If m_ConsentDate1Used = False AndAlso
           m_ConsentDate2Used = False AndAlso
           m_ConsentDate3Used = False AndAlso
           m_ConsentDate4Used = False Then
            gbxFilter.Visible = False
        Else

            If m_ConsentDate1Used = True Then
                chkFilterByConsentDate1.Visible = True
            Else
                chkFilterByConsentDate1.Visible = False
            End If


            If m_ConsentDate2Used = True Then
                chkFilterByConsentDate2.Visible = True
            Else
                chkFilterByConsentDate2.Visible = False
            End If


            If m_ConsentDate3Used = True Then
                chkFilterByConsentDate3.Visible = True
            Else
                chkFilterByConsentDate3.Visible = False
            End If


            If m_ConsentDate4Used = True Then
                chkFilterByConsentDate4.Visible = True
            Else
                chkFilterByConsentDate4.Visible = False
            End If

        End If
    End Sub

    Protected Overrides Sub DefineReports()

        Dim sRequiredMask As String = ""

        If optReportType.Value = "T" Then

            Select Case optInclude.Value
                Case "C"
                    sRequiredMask = "3"
                Case "G"
                    sRequiredMask = "5"
                Case "X"
                    sRequiredMask = "34"
                Case "I"
                    sRequiredMask = "6"
            End Select

        End If

        ' Clearing first means each run builds exactly one report, instead of adding to the
        ' reports from earlier runs.
        Reports.Clear()
        Dim oReport As Report

        If optReportType.Value = "T" Then
            oReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayerTimetable")
        Else
            oReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PayerContract")
        End If

        oReport.ReportSQLCommand.CommandText = "rptx_PayerContracts"
        oReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' The timeout is 720 seconds, which is twelve minutes.
        oReport.ReportSQLCommand.CommandTimeout = 720

        ' Debtor
        oReport.ReportSQLCommand.Parameters.AddWithValue("@Debtor", m_Debtor)

        oReport.ReportSQLCommand.Parameters.AddWithValue("@BillingType", TortenixBillingType1.BillingType)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriodYear", TortenixBillingType1.PeriodYear)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixBillingType1.AdhocFromDate)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixBillingType1.AdhocToDate)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@RequiredMask", sRequiredMask)

        ' The checkbox states are sent exactly as they are. The procedure receives all four flags,
        ' whether or not each box is visible.
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDate1Used", chkFilterByConsentDate1.Checked)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDate2Used", chkFilterByConsentDate2.Checked)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDate3Used", chkFilterByConsentDate3.Checked)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ConsentDate4Used", chkFilterByConsentDate4.Checked)
        oReport.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)

        ' The title shows the period as PeriodYear followed by PeriodYear + 1. For example, a
        ' PeriodYear of Y is shown as "Y/Y+1".
        oReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Timetable : {0} {1}/{2} {3}", Me.TortenixBillingType1.BillingTypeDsc, Me.TortenixBillingType1.PeriodYear, Me.TortenixBillingType1.PeriodYear + 1, Me.TortenixBillingType1.BillingPeriodDsc))
        oReport.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        oReport.RunTimeLocalFields.Add("__ReportBusinessAddress", Common.curConfiguration.GetBusinessAddress)

        Reports.Add(oReport)

    End Sub

    ''' <summary>
    ''' Runs before the report is produced. It hides the warnings and shrinks the form back to 440.
    ''' It then recalculates lesson charges for each billing period the calculator returns for this
    ''' activity plan, billing period and debtor, using the base form's UpdateContext, so the report
    ''' reads freshly calculated charges.
    ''' </summary>
    Protected Overrides Sub BeforeReportProduced(Report As Report)
        MyBase.BeforeReportProduced(Report)
        lbWarnings.Visible = False
        Me.Height = 440

        Using oCalculateCharges As New CalculateCharges(Common.ConnectionKey)

            ' Pupil Billing to be calculated for each Billing Period.
            Dim listbillingPeriods As List(Of Guid)


            listbillingPeriods =
              oCalculateCharges.GetPupilBillingPeriodIDListForCalculation(
                  True,
                  True,
                  TortenixBillingType1.ActivityPlan,
                  TortenixBillingType1.BillingPeriod,
                  m_Debtor
                )
            For Each BillingPeriodID As Guid In listbillingPeriods

                oCalculateCharges.CalculateLessonCharges(
                   UpdateContext,
                   BillingPeriodID)
            Next

        End Using

    End Sub


    Private Sub frmPrintPupilPayerConfirmation_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InitialiseFunction()
        ' 440 is the compact height without the warnings list. ReportWarning grows the form to
        ' 600.
        Me.Height = 440
    End Sub

    ''' <summary>
    ''' The delegate is called with the function key and an empty list, which it is expected to
    ''' fill. Item 0 is read as the debtor Guid and item 1 as the display name. The form is shown
    ''' only when the call returns True.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])

        Dim oParameters As New List(Of Object)  '(@Debtor)

        If dGetReportParameters.DynamicInvoke(FunctionKey, oParameters) Then


            lblDebtorName.Visible = True
            lblDebtorName.Text = oParameters(1)
            m_Debtor = oParameters(0)

            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' This is the direct entry point when the caller already knows the debtor, so no delegate is
    ''' involved.
    ''' </summary>
    Public Sub PrintFromLedger(ByVal Debtor As Guid, ByVal DebtorName As String)
        ' Show Debtor Name
        lblDebtorName.Visible = True
        lblDebtorName.Text = DebtorName

        ' Set Debtor ID
        m_Debtor = Debtor

        Me.Show()
    End Sub

    Protected Delegate Sub dReportWarning(ByVal Warning As String)

    ''' <summary>
    ''' Adds a warning to the list and enlarges the form to 600 so the list can be seen.
    ''' BeforeReportProduced reverses this before the next report.
    ''' </summary>
    Public Sub ReportWarning(ByVal Warning As String)

        If lbWarnings.Visible = False Then
            lbWarnings.Visible = True
        End If
        lbWarnings.Items.Add(Warning)
        Me.lbWarnings.Visible = True
        Me.Height = 600


    End Sub

    ''' <summary>
    ''' The include options only affect the mask used by the timetable layout, so the group is shown
    ''' only for "T".
    ''' </summary>
    Private Sub optReportType_ValueChanged(sender As Object, e As EventArgs) Handles optReportType.ValueChanged

        If optReportType.Value = "T" Then
            grpInclude.Visible = True
        Else
            grpInclude.Visible = False
        End If

    End Sub

End Class
