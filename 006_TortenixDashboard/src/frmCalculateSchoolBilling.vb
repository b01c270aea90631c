' Recalculates school billing charges for the billing type and period chosen in
' TortenixBillingType1, and can also queue a school billing report. DefineReports builds the
' report from that control and the checkboxes, then checks the period for invoiced items and asks
' the user whether to continue. If it goes ahead, it clears and rebuilds tuition charges (first by
' teacher time, then per pupil) and instrument hire charges for each school. m_CurrentJobNo and
' m_JobCount are shared with UpdateProgress so the status text can show "Step x of y". Warnings
' returned by the calculations are collected and shown through ReportWarning, which enlarges the
' form to display them.
Imports Tortenix.Core
Imports Tortenix.DataObject

Public Class frmCalculateSchoolBilling

#Region "Private Variables"

    Protected Delegate Sub dReportWarning(ByVal Warning As String)

    ''' <summary>
    ''' Number of the calculation step now running. It is reset and advanced only inside
    ''' DefineReports and is read by UpdateProgress.
    ''' </summary>
    Private m_CurrentJobNo As Integer
    ''' <summary>
    ''' Total number of steps for the current run: tuition counts as 2 steps and instrument hire as
    ''' 1.
    ''' </summary>
    Private m_JobCount As Integer

#End Region
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "CalculateSchoolBilling"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Height = 400

        ' When resources are not used, instrument hire is unchecked and its group is hidden, so a
        ' run can only recalculate tuition.
        If Tortenix.Dashboard.ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseResources = False Then
            Me.chkInstrumentHire.Checked = False
            gbxInclude.Visible = False
        End If

        chkDisplay.Checked = True

    End Sub
    ''' <summary>
    ''' The first warning makes the hidden list visible and grows the form from 400 to 583 pixels.
    ''' Later warnings are only appended to the list.
    ''' </summary>
    Public Sub ReportWarning(ByVal Warning As String)

        If lbWarnings.Visible = False Then
            lbWarnings.Visible = True
            Me.Height = 583
        End If

        lbWarnings.Items.Add(Warning)

    End Sub
    ''' <summary>
    ''' Nothing extra happens before the report is produced, because all recalculation is done in
    ''' DefineReports.
    ''' </summary>
    Protected Overrides Sub BeforeReportProduced(ByVal Rep As Tortenix.Dashboard.Report)
    End Sub
    Protected Overrides Sub DefineReports()
        ' Reports and warnings from any earlier run are cleared first, so each run starts empty.
        Reports.Clear()

        lbWarnings.Visible = False
        lbWarnings.Items.Clear()

        Dim r As New Tortenix.Dashboard.Report(Reflection.Assembly.GetExecutingAssembly, "SchoolBilling")
        r.RunTimeLocalFields.Add("__ReportTitle", System.String.Format("School Billing Report : {0} {1} {2}", Me.TortenixBillingType1.BillingTypeDsc, Me.TortenixBillingType1.PeriodYear, Me.TortenixBillingType1.BillingPeriodDsc))

        r.ReportSQLCommand.CommandText = "rptx_SchoolBilling"

        r.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixBillingType1.AdhocToDate)
        r.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriodYear", TortenixBillingType1.PeriodYear)
        r.ReportSQLCommand.Parameters.AddWithValue("@BillingType", TortenixBillingType1.BillingType)
        r.ReportSQLCommand.Parameters.AddWithValue("@BillingPeriod", TortenixBillingType1.BillingPeriod)
        r.ReportSQLCommand.Parameters.AddWithValue("@IncludeTuition", chkTuition.Checked)
        r.ReportSQLCommand.Parameters.AddWithValue("@IncludeInstrumentHire", chkInstrumentHire.Checked)
        r.ReportSQLCommand.Parameters.AddWithValue("@IncludeInvoiced", chkIncludePrevInv.Checked)

        r.ReportSQLCommand.Parameters.AddWithValue("@BillingMethod", "")

        r.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        r.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        ' The report is queued only when Display is checked. The recalculation below runs either
        ' way.
        If chkDisplay.Checked Then
            Reports.Add(r)
        End If

        Dim NotInvoicedItems As Integer
        Using BillingSvc As New DLInvoice(Tortenix.CoreV4.Common.ConnectionKey)
            ' Billing period type "U" uses the ad hoc to-date. Every other type checks up to the
            ' current time.
            Dim ToDate As Date = CDate(IIf(TortenixBillingType1.BillingPeriodType = "U", TortenixBillingType1.AdhocToDate, Now()))
            NotInvoicedItems = BillingSvc.CheckSchoolInvoices(TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, ToDate)
        End Using

        ' The Integer is converted implicitly to Boolean, so any non-zero count opens the prompt.
        ' Answering Yes resets it to 0 so the recalculation proceeds. Answering No keeps it
        ' non-zero, which leads to the Else branch that sets ErrorStatus on the report.
        If NotInvoicedItems Then
            Dim Choice As DialogResult = CoreV4.CoreFunctions.Prompt("Some or all of this periods items have already been invoiced and will therefore not be re-calculated - Would you like to continue", "School Invoices", MessageBoxButtons.YesNo)

            If Choice = Windows.Forms.DialogResult.Yes Then
                NotInvoicedItems = 0
            Else
                'We don't recalc
            End If
        End If

        If NotInvoicedItems = 0 Then
            ' With both boxes checked the total is 3: tuition by teacher time is step 1, tuition
            ' by pupil is step 2 and hire is step 3.
            m_JobCount = 0

            If Me.chkTuition.Checked Then
                m_JobCount += 2
            End If

            If Me.chkInstrumentHire.Checked Then
                m_JobCount += 1
            End If

            Using BillingSvc As New CalculateCharges(Tortenix.CoreV4.Common.ConnectionKey)

                Using SchoolSvc As New School(CoreV4.Common.ConnectionKey)

                    Dim SchoolList As List(Of dtoSchoolLookup) = SchoolSvc.SchoolLookup(False)

                    m_CurrentJobNo = 0

                    Dim WarningList As New List(Of String)

                    If Me.chkTuition.Checked Then

                        ' Existing tuition billing for this type and period is removed before the
                        ' per-school recalculation adds new charges.
                        BillingSvc.RemoveSchoolBillingForTuition(Me.UpdateContext, Me.TortenixBillingType1.BillingType, Me.TortenixBillingType1.BillingPeriod)


                        m_CurrentJobNo += 1

                        Dim i As Integer = 0

                        For Each School As Tortenix.DataObject.dtoSchoolLookup In SchoolList
                            i += 1
                            UpdateProgress("Calculating School Tuition by Teacher Time", i, SchoolList.Count)

                            ' Warnings from each school are gathered into the shared list and
                            ' shown only after all tuition passes have finished.
                            WarningList.AddRange(BillingSvc.CalculateSchoolBillingTuition(UpdateContext, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, School.ID))

                        Next

                        m_CurrentJobNo += 1

                        'Per Pupil Warnings
                        Dim j As Integer = 0
                        Dim k As Integer = 0
                        For Each SchoolID As Tortenix.DataObject.dtoSchoolLookup In SchoolList
                            j += 1
                            k = 0
                            UpdateProgress(System.String.Format("Calculating School Tuition by Pupil - School"), j, SchoolList.Count)
                            ' Pupils are fetched for each school separately, and k restarts at 0,
                            ' so the progress bar refills once for every school.
                            Dim PupilList As List(Of Guid) = BillingSvc.GetSchoolBilledPupilList(TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, SchoolID.ID)
                            For Each PupilID As Guid In PupilList
                                k += 1
                                UpdateProgress(System.String.Format("Calculating School Tuition by Pupil - School {0}/{1} - Pupil", j, SchoolList.Count), k, PupilList.Count)
                                WarningList.AddRange(BillingSvc.CalculateSchoolBillingPerPupil(UpdateContext, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.AdhocToDate, SchoolID.ID, PupilID))
                            Next

                        Next

                        ' The list is cleared after it is shown so the hire section below reports
                        ' only its own warnings.
                        If WarningList IsNot Nothing Then
                            For Each Warning As String In WarningList
                                ReportWarning(Warning)
                            Next
                            WarningList.Clear()
                        End If

                    End If

                    If Me.chkInstrumentHire.Checked Then

                        ' Existing resource-hire billing for this type and period is removed
                        ' before it is recalculated for each school.
                        BillingSvc.RemoveSchoolBillingForResourceHire(Me.UpdateContext, Me.TortenixBillingType1.BillingType, Me.TortenixBillingType1.BillingPeriod)

                        m_CurrentJobNo += 1

                        Dim i As Integer = 0
                        For Each School As Tortenix.DataObject.dtoSchoolLookup In SchoolList
                            i += 1
                            UpdateProgress("Calculating School Hires", i, SchoolList.Count)

                            WarningList.AddRange(BillingSvc.CalculateSchoolBillingResourceHire(Me.UpdateContext, TortenixBillingType1.BillingType, TortenixBillingType1.PeriodYear, TortenixBillingType1.BillingPeriod, TortenixBillingType1.BillingPeriodNo, TortenixBillingType1.BillingPeriodFromDate, School.ID))

                        Next

                        If WarningList IsNot Nothing Then
                            For Each Warning As String In WarningList
                                ReportWarning(Warning)
                            Next
                        End If

                    End If

                End Using

            End Using

        Else
            ' Set only when the user declined to continue, so no charges are recalculated.
            r.ErrorStatus = True
        End If

    End Sub
    Private Sub UpdateProgress(ByVal StatusText As String, ByVal NumberCalculated As Integer, ByVal TotalToCalculate As Integer)

        ' Numbers placeholders 3 and 4 as the step, e.g. "Step 2 of 3 - Calculating School Hires
        ' 5/20 Please Wait...".
        Me.StatusText = String.Format("Step {3} of {4} - {0} {1}/{2} Please Wait...", StatusText, NumberCalculated, TotalToCalculate, Me.m_CurrentJobNo, Me.m_JobCount)

        If TotalToCalculate > 0 Then
            ' The VB "/" operator divides as floating point, so 5 of 20 gives 0.25 * 100 = 25. The
            ' zero check shows 0 for an empty school or pupil list instead of dividing by zero.
            Me.ProgressValue = (NumberCalculated / TotalToCalculate) * 100
        Else
            Me.ProgressValue = 0
        End If

    End Sub

    Private Sub frmPrintSchoolBilling_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' InitialiseFunction runs before the billing-type control is displayed.
        InitialiseFunction()

        TortenixBillingType1.Display(False)

    End Sub

End Class
