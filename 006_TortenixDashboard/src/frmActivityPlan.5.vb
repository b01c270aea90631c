' Keeps the activity plan form's provision grid and related controls consistent with the user's
' choices. UpdateDefaultNoOfSessions derives each provision row's session count and maximum
' sessions from its date span, according to which frequency radio button is checked. It also
' remembers end dates, so that switching to daily and back can restore them. UpdateProvisionGrid
' applies the provision type's defaults to the grid, and the charge-basis handlers recalculate row
' charges through UpdateCharge and set the plan's ChargeBasis. Course, module, billing type and
' venue handlers look up related records or set m_Modified, and the closing handler offers to save
' when Modified is set.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.Common

Partial Public Class frmActivityPlan
    Inherits Tortenix.CoreV4.frmBase

#Region "Generic Events & Delegates"

    Private Delegate Sub dProvisionDurationSelect(NoOfSessions As Integer, SessionDuration As Integer, OrderedDuration As Integer, TeacherDuration As Integer)

    Public Delegate Sub ActivityPlanAddedEventHandler(tblActivityPlan As Tortenix.DataObject.Models.tblActivityPlan)

    ''' <summary>
    ''' Same shape as dProvisionDurationSelect, minus the teacher duration.
    ''' </summary>
    Private Delegate Sub dAllowanceProvisionDurationSelect(NoOfSessions As Integer, SessionDuration As Integer, OrderedDuration As Integer)

#End Region

#Region "Member Variables"

#End Region


    ''' <summary>
    ''' Recomputes NoOfSessions, and optionally MaxSessions, for every provision row from its dates
    ''' and the checked frequency, collapsing rows to a single day when daily is chosen.
    ''' </summary>
    Private Sub UpdateDefaultNoOfSessions()
        ' Column lookups by key need the band's columns to exist. Daily plans hide the start day
        ' and end date because each row's end date is forced equal to its start date below.
        If dgProvision.DisplayLayout.Bands(0).Columns.Count > 0 Then
            If Me.rdoDaily.Checked Then
                Me.dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = True
                Me.dgProvision.DisplayLayout.Bands(0).Columns("EndDate").Hidden = True
            Else
                Me.dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = False
                Me.dgProvision.DisplayLayout.Bands(0).Columns("EndDate").Hidden = False
            End If
        End If

        Dim Rec As Integer = Me.dgProvision.Rows.Count

        ' A first row whose end date differs from its start date means the grid is not in the
        ' collapsed daily state. The remembered end dates are then discarded and rebuilt from the
        ' current rows. When the first row is collapsed, the old list is kept so the loop below
        ' can restore it.
        If Rec <> 0 Then
            If Me.dgProvision.Rows(0).Cells("EndDate").Value <> Me.dgProvision.Rows(0).Cells("StartDate").Value Then
                m_endDateList = New Generic.List(Of Date)
            End If
        End If

        Dim nPos As Integer = 0


        For Each dgProvisionRow As UltraGridRow In Me.dgProvision.Rows
            ' A row with equal dates is taken as collapsed by an earlier daily pass. The end date
            ' recorded at the same position in m_endDateList is restored if one exists; otherwise
            ' the current end date is recorded. nPos tracks the row index so the list and the rows
            ' stay aligned.
            If dgProvisionRow.Cells("EndDate").Value = dgProvisionRow.Cells("StartDate").Value Then
                If nPos < m_endDateList.Count Then
                    dgProvisionRow.Cells("EndDate").Value = m_endDateList.Item(nPos)
                Else
                    m_endDateList.Add(CDate(dgProvisionRow.Cells("EndDate").Value))
                End If
            Else
                m_endDateList.Add(CDate(dgProvisionRow.Cells("EndDate").Value))
            End If

            ' Default session count per provision from m_htDefaultSessions. A missing key yields
            ' Nothing, which CInt turns into 0, so the weekly branch then falls back to the date
            ' span.
            Dim nSessions As Integer = CInt(m_htDefaultSessions.Item(dgProvisionRow.Cells("Provision").Value))
            ' Daily collapses the row to one session on its start date. This runs after the end
            ' date was recorded above, so the original survives in m_endDateList.
            If Me.rdoDaily.Checked Then
                dgProvisionRow.Cells("EndDate").Value = dgProvisionRow.Cells("StartDate").Value
                dgProvisionRow.Cells("NoOfSessions").Value = 1
            End If

            If Me.rdoWeekly.Checked Then
                If nSessions > 0 Then
                    dgProvisionRow.Cells("NoOfSessions").Value = nSessions
                Else
                    ' Whole weeks by integer division: a 30-day span gives 30 \ 7 = 4 sessions.
                    dgProvisionRow.Cells("NoOfSessions").Value = DateDiff(DateInterval.Day, CDate(dgProvisionRow.Cells("StartDate").Value), CDate(dgProvisionRow.Cells("EndDate").Value)) \ 7
                End If

            End If

            If Me.rdoBiWeekly.Checked Then
                ' Fortnights: the same 30-day span gives 30 \ 14 = 2 sessions.
                dgProvisionRow.Cells("NoOfSessions").Value = DateDiff(DateInterval.Day, CDate(dgProvisionRow.Cells("StartDate").Value), CDate(dgProvisionRow.Cells("EndDate").Value)) \ 14
            End If

            If Me.rdoMonthly.Checked Then
                ' DateDiff by month counts calendar month boundaries crossed, not 30-day blocks. A
                ' span from the last day of one month to the first of the next therefore counts 1.
                dgProvisionRow.Cells("NoOfSessions").Value = DateDiff(DateInterval.Month, CDate(dgProvisionRow.Cells("StartDate").Value), CDate(dgProvisionRow.Cells("EndDate").Value))
            End If

            Dim tblParameterEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)

            ' When max sessions are in use, daily, fortnightly and monthly plans cap at the
            ' session count just derived. Weekly, or no frequency checked, takes the provision's
            ' default maximum, where a missing key again gives 0.
            If tblParameterEducation.UseProvisionMaxSessions Then

                Dim nMaxSessions As Integer = CInt(m_htDefaultMaxSessions.Item(dgProvisionRow.Cells("Provision").Value))
                If Me.rdoDaily.Checked OrElse Me.rdoBiWeekly.Checked OrElse Me.rdoMonthly.Checked Then
                    dgProvisionRow.Cells("MaxSessions").Value = (dgProvisionRow.Cells("NoOfSessions").Value)
                Else
                    dgProvisionRow.Cells("MaxSessions").Value = nMaxSessions
                End If

            End If
            nPos = nPos + 1

        Next

    End Sub


#Region "TortenixVenue"

    ''' <summary>
    ''' Only reacts to values picked from the list. The first argument to SetVenue selects the venue
    ''' kind per activity type. Group activities pass the combo text as the description, while
    ''' centre and school activities first check that the value really is a Guid. Allowance
    ''' activities set no venue.
    ''' </summary>
    Private Sub cbxVenue_ValueChanged(sender As Object, e As System.EventArgs) Handles cbxVenue.ValueChanged
        If cbxVenue.IsItemInList Then
            Select Case m_ActivityType
                Case Schedule.ActivityType.GroupActivity
                    TortenixVenue1.SetVenue("G", CType(cbxVenue.Value, Guid), Nothing, cbxVenue.Text)
                Case Schedule.ActivityType.Allowance
                Case Schedule.ActivityType.CentreActivity
                    If cbxVenue.Value IsNot Nothing AndAlso cbxVenue.Value.GetType Is GetType(Guid) Then
                        TortenixVenue1.SetVenue("C", CType(cbxVenue.Value, Guid), Nothing, "")
                    End If
                Case Schedule.ActivityType.SchoolActivity
                    If cbxVenue.Value IsNot Nothing AndAlso cbxVenue.Value.GetType Is GetType(Guid) Then
                        TortenixVenue1.SetVenue("S", CType(cbxVenue.Value, Guid), Nothing, "")
                    End If
            End Select

            ' For school activities charged by time, every row's charge is recomputed after the
            ' venue has been set.
            Select Case m_ActivityType
                Case Schedule.ActivityType.SchoolActivity
                    If rdoByTime.Checked Then
                        For Each dgProvisionRow As UltraGridRow In Me.dgProvision.Rows
                            UpdateCharge(dgProvisionRow)
                        Next
                    End If
            End Select

        End If
    End Sub

#End Region



#Region "Form Subs"

    ''' <summary>
    ''' Period types T and A force a weekly frequency and reset each row's session duration. U picks
    ''' the frequency radio from DefaultFrequency and resets both session count and duration;
    ''' frequency values other than D, W, B or M leave the radios unchanged. Other period types
    ''' change no rows, though the steps after the Select still run.
    ''' </summary>
    Private Sub UpdateProvisionGrid()
        Select Case m_tblProvisionType.PeriodType
            Case "T", "A"
                Me.rdoWeekly.Checked = True
                tbManager.Tools("AddSingleProvision").SharedProps.Visible = True
                With Me.dgProvision
                    For Each dgProvisionRow As UltraGridRow In Me.dgProvision.Rows
                        dgProvisionRow.Cells("SessionDuration").Value = m_tblProvisionType.DefaultDuration
                    Next
                End With
            Case "U"
                With Me.dgProvision

                    Select Case m_tblProvisionType.DefaultFrequency
                        Case "D"
                            Me.rdoDaily.Checked = True
                        Case "W"
                            Me.rdoWeekly.Checked = True
                        Case "B"
                            Me.rdoBiWeekly.Checked = True
                        Case "M"
                            Me.rdoMonthly.Checked = True
                    End Select

                    For Each dgProvisionRow As UltraGridRow In Me.dgProvision.Rows
                        dgProvisionRow.Cells("NoOfSessions").Value = m_tblProvisionType.DefaultSessions
                        dgProvisionRow.Cells("SessionDuration").Value = m_tblProvisionType.DefaultDuration
                    Next

                End With
                tbManager.Tools("AddSingleProvision").SharedProps.Visible = True
        End Select

        ' Period type A locks start and end dates against editing; nothing here unlocks them for
        ' other types.
        If m_tblProvisionType.PeriodType = "A" Then
            Me.dgProvision.DisplayLayout.Bands(0).Columns("StartDate").CellActivation = Activation.NoEdit
            Me.dgProvision.DisplayLayout.Bands(0).Columns("EndDate").CellActivation = Activation.NoEdit
        End If

        ' The cost column is shown only when charging by time.
        If Me.rdoByTime.Checked Then
            Me.dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = False
        Else
            Me.dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = True
        End If

    End Sub

    ''' <summary>
    ''' Asks whether to apply changes and saves on yes. A no answer still lets the form close,
    ''' because e.Cancel is never set.
    ''' </summary>
    Private Sub frmActivityPlan_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Modified Then
            If CoreV4.CoreFunctions.Question("Apply Changes?", "Activity Plan Form Closing") Then
                SaveDetail()
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shared by all three charge-basis radios, so it runs for the button being cleared as well as
    ''' the one being checked; the final state depends only on which one ends up checked. It exits
    ''' before the grid's columns exist, since the key lookups below would fail.
    ''' </summary>
    Private Sub rdoByTime_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdoByTime.CheckedChanged, rdoByPupilPayer.CheckedChanged, rdoByPupil.CheckedChanged
        If dgProvision.DisplayLayout.Bands(0).Columns.Count = 0 Then Exit Sub
        Dim CostCheck As String = Tortenix.CoreV4.Common.Product.Key.ToString
        ' For the ensemblemanager product key, the rate combo and cost column are left as they
        ' are.
        If CostCheck.ToLower = "ensemblemanager" Then
        Else
            ' By time shows the rate combo, recalculates each row's charge and shows the cost
            ' column; any other basis hides both.
            If rdoByTime.Checked Then

                Me.cbxActivityRate.Visible = True
                For Each dgProvisionRow As UltraGridRow In Me.dgProvision.Rows
                    UpdateCharge(dgProvisionRow)
                Next
                Me.dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = False
            Else
                Me.dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = True
                Me.cbxActivityRate.Visible = False
            End If
        End If

        ' On school activities, ChargeBasis is P for either per-pupil radio and T for by time.
        ' Every other activity type gets P regardless of the radio.
        If m_ActivityType = Schedule.ActivityType.SchoolActivity Then
            If rdoByPupilPayer.Checked Then
                m_tblActivityPlan.ChargeBasis = "P"
            Else
                If rdoByPupil.Checked Then
                    m_tblActivityPlan.ChargeBasis = "P"
                Else
                    m_tblActivityPlan.ChargeBasis = "T"
                End If
            End If
        Else
            m_tblActivityPlan.ChargeBasis = "P"
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the venue control's description in the group box caption.
    ''' </summary>
    Private Sub TortenixVenue1_VenueChanged(VenueDsc As String) Handles TortenixVenue1.VenueChanged
        Me.gbxVenue.Text = "Venue: " & VenueDsc
    End Sub


    Private Sub cbxBillingType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxBillingType.ValueChanged

        ' Only a value chosen from the list marks the form modified.
        If Me.cbxBillingType.IsItemInList Then m_Modified = True

    End Sub

    Private Sub cbxModule_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxModule.ValueChanged

        ' Any change, even clearing, marks the form modified. The module record is loaded only for
        ' a listed non-null value, and m_tblCourseModule otherwise keeps its previous value. The
        ' Course object is disposed after the lookup.
        m_Modified = True

        If Me.cbxModule.Value IsNot Nothing Then
            If Me.cbxModule.IsItemInList Then
                Using Module1 As New Course(ConnectionKey)
                    With Module1
                        m_tblCourseModule = .GetModule(CType(Me.cbxModule.Value, Guid))
                    End With
                End Using
            End If
        End If

    End Sub

    Private Sub cbxCourse_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCourse.ValueChanged

        ' For a listed course, its AutoDiariseDefault is copied into the checkbox and the module
        ' combo is reloaded for that course. With no listed course, auto-diarise defaults to
        ' checked.
        m_Modified = True

        If Me.cbxCourse.Value IsNot Nothing AndAlso Me.cbxCourse.IsItemInList Then
            chkAutoDiarise.Checked = CBool(Me.cbxCourse.ActiveRow.Cells("AutoDiariseDefault").Value)
            ComboLookup.LookupCourseModule(Me.cbxModule, CType(Me.cbxCourse.Value, Guid))
        Else
            chkAutoDiarise.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Scheduling columns are shown only while auto-diarise is on. MaxSessions additionally needs
    ''' UseProvisionMaxSessions, but it is always hidden when auto-diarise is off.
    ''' </summary>
    Private Sub chkAutoDiarise_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoDiarise.CheckedChanged
        If chkAutoDiarise.Checked Then
            Me.dgProvision.DisplayLayout.Bands(0).Columns("SessionDuration").Hidden = False
            Me.dgProvision.DisplayLayout.Bands(0).Columns("OrderedDuration").Hidden = False
            Me.dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = False
            Me.dgProvision.DisplayLayout.Bands(0).Columns("StartTime").Hidden = False
            Me.dgProvision.DisplayLayout.Bands(0).Columns("NoOfSessions").Hidden = False
            Dim tblParameterEducation As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)
            If tblParameterEducation.UseProvisionMaxSessions Then Me.dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").Hidden = False
        Else
            Me.dgProvision.DisplayLayout.Bands(0).Columns("SessionDuration").Hidden = True
            Me.dgProvision.DisplayLayout.Bands(0).Columns("OrderedDuration").Hidden = True
            Me.dgProvision.DisplayLayout.Bands(0).Columns("StartDay").Hidden = True
            Me.dgProvision.DisplayLayout.Bands(0).Columns("StartTime").Hidden = True
            Me.dgProvision.DisplayLayout.Bands(0).Columns("NoOfSessions").Hidden = True
            Me.dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").Hidden = True
        End If
    End Sub

    Private Sub chkEndDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEndDate.CheckedChanged
        ' The end date picker is visible only while the end date box is checked.
        If chkEndDate.Checked Then
            Me.dtpEndDate.Visible = True
        Else
            Me.dtpEndDate.Visible = False
        End If
    End Sub

End Class
