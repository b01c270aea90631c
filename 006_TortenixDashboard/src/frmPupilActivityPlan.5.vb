' Code-behind for the pupil activity plan form, covering the subsidy toggle, session counts in the
' provision grid, which billing and finance controls are shown, the resources pane and a save
' prompt on closing. Choosing a provision type runs UpdateProvisionGrid. That sets the frequency
' radio buttons and fills default values into the dgProvision rows. UpdateDefaultNoOfSessions
' recomputes NoOfSessions and MaxSessions for each row from the checked frequency, the row dates
' and the per-provision defaults in m_htDefaultSessions and m_htDefaultMaxSessions. The Modified
' flag links editing to closing: FormClosing asks to save only when it is set.
Option Strict Off
Option Explicit On
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmPupilActivityPlan
    Inherits CoreV4.frmBase

#Region "Subsidy"
    Private Sub chkSubsidy_CheckedChanged(sender As Object, e As EventArgs)
        Dim value As Boolean = chkSubsidy.Checked

        ' A subsidy can only be ticked when cbxSubsidy has records. Otherwise the tick is undone
        ' and the method returns before setting Modified.
        If value Then
            If cbxSubsidy.DataSource.Count = 0 Then
                ShowMessage("No Subsidy records exists", "Pupil Tuition")
                chkSubsidy.Checked = False
                Return
            Else
                cbxSubsidy.Visible = True
            End If
        Else
            cbxSubsidy.Visible = False
        End If

        Me.Modified = True
    End Sub
#End Region
#Region "Provision Type Methods"

    Private Sub UpdateDefaultNoOfSessions()

        ' Column visibility is only touched once the grid has columns. Daily plans hide StartDay
        ' and EndDate because each row's end is forced to equal its start below.
        If (dgProvision.DisplayLayout.Bands(0).Columns.Count > 0) Then

            If rdoDaily.Checked Then
                dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = True
                dgProvision.DisplayLayout.Bands(0).Columns("EndDate").Hidden = True
            Else
                dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = False
                dgProvision.DisplayLayout.Bands(0).Columns("EndDate").Hidden = False
            End If

        End If

        For Each row As UltraGridRow In dgProvision.Rows
            Dim NoOfSessions As Integer = m_htDefaultSessions.Item(row.Cells("Provision").Value)

            If rdoDaily.Checked = True Then
                row.Cells("EndDate").Value = row.Cells("StartDate").Value
                row.Cells("NoOfSessions").Value = 1
            End If

            If rdoWeekly.Checked = True Then
                ' A weekly row takes its provision's default session count when that default is
                ' positive. Otherwise it counts whole weeks between the dates.
                If NoOfSessions > 0 Then
                    row.Cells("NoOfSessions").Value = NoOfSessions
                Else
                    ' Integer division drops partial weeks, so 1 Jan to 31 Mar in a non-leap year
                    ' is 89 days \ 7 = 12 sessions.
                    row.Cells("NoOfSessions").Value = DateDiff(DateInterval.Day, CDate(row.Cells("StartDate").Value), CDate(row.Cells("EndDate").Value)) \ 7
                End If

            End If

            If rdoBiWeekly.Checked = True Then
                ' Whole fortnights only, so the same 89 days \ 14 = 6 sessions.
                row.Cells("NoOfSessions").Value = DateDiff(DateInterval.Day, CDate(row.Cells("StartDate").Value), CDate(row.Cells("EndDate").Value)) \ 14
            End If

            If rdoMonthly.Checked = True Then
                ' DateDiff by month counts month boundaries crossed, not full months. 1 Jan to 31
                ' Mar gives 2, while 31 Jan to 1 Feb gives 1.
                row.Cells("NoOfSessions").Value = DateDiff(DateInterval.Month, CDate(row.Cells("StartDate").Value), CDate(row.Cells("EndDate").Value))
            End If

            Dim UseProvisionMaxSessions As Boolean = ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionMaxSessions
            If UseProvisionMaxSessions = True Then
                Dim MaxSessions As Integer = m_htDefaultMaxSessions.Item(row.Cells("Provision").Value)

                ' Daily, bi-weekly and monthly rows cap MaxSessions at the count just computed. A
                ' weekly row, or a row with no frequency checked, takes the provision's default
                ' maximum instead.
                If rdoDaily.Checked = True Or rdoBiWeekly.Checked = True Or rdoMonthly.Checked = True Then
                    row.Cells("MaxSessions").Value = row.Cells("NoOfSessions").Value
                Else
                    row.Cells("MaxSessions").Value = MaxSessions
                End If
            End If

        Next
    End Sub

    Private Sub cbxProvisionType_ValueChanged(sender As Object, e As EventArgs)
        If cbxProvisionType.IsItemInList Then
            UpdateProvisionGrid()
        End If
    End Sub
    ''' <summary>
    ''' Termly and academic-year types force weekly frequency and hide the single-provision tool. Ad
    ''' hoc types take frequency, sessions and duration from the selected type and then call
    ''' CreateXtraProvision. Any other PeriodType changes nothing.
    ''' </summary>
    Private Sub UpdateProvisionGrid()
        ' Relies on SelectedRow being set, which the caller ensures by checking IsItemInList
        ' first.
        Select Case cbxProvisionType.SelectedRow.Cells("PeriodType").Value
            Case "T", "A" 'Termly, Academic Year
                rdoWeekly.Checked = True
                tbManager.Tools("AddSingleProvision").SharedProps.Visible = False

                For Each row As UltraGridRow In dgProvision.Rows
                    row.Cells("SessionDuration").Value = cbxProvisionType.SelectedRow.Cells("DefaultDuration").Value
                Next
            Case "U" 'Ad Hoc
                Select Case cbxProvisionType.SelectedRow.Cells("DefaultFrequency").Value
                    Case "D"
                        rdoDaily.Checked = True
                    Case "W"
                        rdoWeekly.Checked = True
                    Case "B"
                        rdoBiWeekly.Checked = True
                    Case "M"
                        rdoMonthly.Checked = True
                End Select

                For Each row As UltraGridRow In dgProvision.Rows
                    row.Cells("NoOfSessions").Value = cbxProvisionType.SelectedRow.Cells("DefaultSessions").Value
                    row.Cells("SessionDuration").Value = cbxProvisionType.SelectedRow.Cells("DefaultDuration").Value
                Next
                tbManager.Tools("AddSingleProvision").SharedProps.Visible = True
                CreateXtraProvision()
        End Select

    End Sub
#End Region
#Region "Form Overrides"
    Private Sub frmActivityPlan_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Yes saves and then lets the form close, Cancel keeps it open, and No closes it without
        ' saving.
        If Modified = True Then

            Select Case MsgBox("Apply changes?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                Case MsgBoxResult.Yes
                    SaveDetail()
                Case Else
                    'No Action
            End Select
        End If

    End Sub
#End Region
#Region "Change Setup"

    Private Sub rdoByTime_CheckedChanged(sender As Object, e As EventArgs)
        ' Does nothing until the grid's columns exist. The rate combo is then hidden for any
        ' product key other than the one compared here, case-insensitively.
        If dgProvision.DisplayLayout.Bands(0).Columns.Count = 0 Then Return

        If Common.Product.Key.ToString.ToLower <> "ensemblemanager" Then
            cbxActivityRate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the rate combo together with its label.
    ''' </summary>
    Private Sub charge_SetVisibility(visible As Boolean)
        cbxActivityRate.Visible = visible
        lblActivityRate.Visible = visible
    End Sub
    Private Sub billing_SetVisibility(visible As Boolean)
        cbxProvisionType.Visible = visible
        lblProvisionType.Visible = visible

        ' Hiding billing also hides the finance checkboxes. Showing billing does not bring them
        ' back, so finance_SetVisibility(True) must be called separately.
        If visible = False Then
            finance_SetVisibility(False)
        End If
    End Sub
    Private Sub finance_SetVisibility(visible As Boolean)
        chkSubsidy.Visible = visible
        chkTuitionRemission.Visible = visible

        ' When finance is shown, the subsidy and remission combos reappear only if their boxes are
        ' already ticked.
        If chkSubsidy.Checked = True And visible = True Then
            cbxSubsidy.Visible = True
        End If

        If chkTuitionRemission.Checked = True And visible = True Then
            cbxTuitionRemission.Visible = True
        End If

    End Sub
#End Region
#Region "Resources Pane"

    Private Sub TortenixVenue1_VenueChanged(VenueDsc As String) Handles TortenixVenue1.VenueChanged
        ' Keeps the venue group title in step with the venue description passed in the event.
        gbxVenue.Text = String.Format("Venue: {0}", VenueDsc)
    End Sub

    Private Sub ChkCentreRoom_CheckedChanged(sender As Object, e As EventArgs) Handles ChkCentreRoom.CheckedChanged
        If ChkCentreRoom.Checked = True Then
            cbxCentreRoom.Visible = True
        Else
            cbxCentreRoom.Visible = False
        End If
    End Sub

    Private Sub chkAutoDiarise_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoDiarise.CheckedChanged
        ' Auto-diarise shows or hides the five scheduling columns together.
        If chkAutoDiarise.Checked Then
            dgProvision.DisplayLayout.Bands(0).Columns("SessionDuration").Hidden = False
            dgProvision.DisplayLayout.Bands(0).Columns("OrderedDuration").Hidden = False
            dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = False
            dgProvision.DisplayLayout.Bands(0).Columns("StartTime").Hidden = False
            dgProvision.DisplayLayout.Bands(0).Columns("NoOfSessions").Hidden = False
        Else
            dgProvision.DisplayLayout.Bands(0).Columns("SessionDuration").Hidden = True
            dgProvision.DisplayLayout.Bands(0).Columns("OrderedDuration").Hidden = True
            dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = True
            dgProvision.DisplayLayout.Bands(0).Columns("StartTime").Hidden = True
            dgProvision.DisplayLayout.Bands(0).Columns("NoOfSessions").Hidden = True
        End If
    End Sub

    Private Sub TortenixVenue1_Load(sender As Object, e As EventArgs) Handles TortenixVenue1.Load

    End Sub
#End Region
    ''' <summary>
    ''' Callback signature that carries the chosen pupil lookup and payer lookup together.
    ''' </summary>
    Private Delegate Sub dSearchComplete(PupilLKItem As dtoPupilLookup, PupilPayerLKItem As dtoDebtorLookup)
    ''' <summary>
    ''' Callback signature for a chosen provision duration, including the teacher duration.
    ''' </summary>
    Private Delegate Sub dProvisionDurationSelect(NoOfSessions As Integer, SessionDuration As Integer, OrderedDuration As Integer, TeacherDuration As Integer)
    ''' <summary>
    ''' Same as dProvisionDurationSelect but without a teacher duration.
    ''' </summary>
    Private Delegate Sub dAllowanceProvisionDurationSelect(NoOfSessions As Integer, SessionDuration As Integer, OrderedDuration As Integer)


End Class
