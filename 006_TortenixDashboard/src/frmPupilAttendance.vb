' Shows one pupil's attendance records for a provision in an editable grid and writes the edited
' register keys and notes back. Each constructor builds a master list of attendance records sorted
' by session and make-up number, and binds the grid to a clone of it. Grid edits to the two
' editable columns set Modified. ApplyChanges then copies the differences from the clone into the
' master list. It saves the master list only when the form was opened through the first
' constructor, and it always raises AttendanceUpdated before closing.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy

Public Class frmPupilAttendance
    Inherits frmEditBase

    ''' <summary>
    ''' Master list that ApplyChanges updates, saves and passes out through AttendanceUpdated.
    ''' </summary>
    Private m_tblPupilAttandanceList As List(Of tblPupilAttendance)
    ''' <summary>
    ''' Clone bound to the grid, so edits reach the master list only in ApplyChanges.
    ''' </summary>
    Private m_tblPupilAttandanceCloneList As List(Of tblPupilAttendance)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    ''' <summary>
    ''' Set only by the first constructor, and gates the database save in ApplyChanges.
    ''' </summary>
    Private m_LoadedFromPupilRecord As Boolean = False

    Public Property WereChangesApplied As Boolean = False

    ''' <summary>
    ''' Carries the master list, so the receiver gets the applied values.
    ''' </summary>
    Public Event AttendanceUpdated(ByVal tblPupilAttendanceList As List(Of tblPupilAttendance))

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PupilAttendance"
    End Sub

    ''' <summary>
    ''' Loads the diary venues for the provision itself, then keeps only the attendances that belong
    ''' to this pupil's tuition detail.
    ''' </summary>
    Public Sub New(ByVal tblPupilProvision As tblPupilProvision, ActivityPlanDsc As String, VenueDsc As String, ProvisionDsc As String)

        ' This call is required by the designer.
        InitializeComponent()

        Using oSchedule As New Schedule(Tortenix.CoreV4.Common.ConnectionKey)
            Dim lstDiaryVenueList As List(Of tblDiaryVenue) = oSchedule.GetDiaryVenuesByProvision(tblPupilProvision.Provision, True)
            Dim lsttblPupilAttendanceList As List(Of tblPupilAttendance) = lstDiaryVenueList.SelectMany(Function(O) O.tblPupilAttendances).Where(Function(O) O.PupilTuitionDetail = tblPupilProvision.PupilTuitionDetail).ToList()

            m_tblDiaryVenueList = lstDiaryVenueList
            m_tblPupilAttandanceList = (From O In lsttblPupilAttendanceList Order By O.tblDiaryVenue.SessionNo, O.tblDiaryVenue.SessionMakeUpNo).ToList()
            m_tblPupilAttandanceCloneList = m_tblPupilAttandanceList.Clone()

            bsPupilAttendance.DataSource = m_tblPupilAttandanceCloneList
        End Using

        With tblPupilProvision.tblPupilTuitionDetail.tblPupilTuition
            lblPupilName.Text = $"{ .FirstName} { .LastName}"
        End With
        lblActivityPlanDsc.Text = ActivityPlanDsc
        lblVenueDsc.Text = VenueDsc
        lblProvisionDsc.Text = ProvisionDsc

        m_LoadedFromPupilRecord = True

        ComboLookup.LookupRegisterKey(cbxRegisterKey)

        Me.Modified = False

        ' Attached last, after Modified has been reset.
        AddHandler dgAttendance.AfterCellUpdate, AddressOf dgAttendance_AfterCellUpdate
    End Sub

    ''' <summary>
    ''' Uses venues the caller already holds and does not set m_LoadedFromPupilRecord, so the caller
    ''' must persist the list it gets from AttendanceUpdated.
    ''' </summary>
    Public Sub New(ByVal tblPupilProvision As tblPupilProvision, tblProvision As tblProvision, tblDiaryVenueList As List(Of tblDiaryVenue))

        ' This call is required by the designer.
        InitializeComponent()

        m_tblDiaryVenueList = tblDiaryVenueList

        lblActivityPlanDsc.Text = tblProvision.tblActivityPlan.ActivityPlanDsc

        With tblPupilProvision.tblPupilTuitionDetail.tblPupilTuition
            lblPupilName.Text = $"{ .FirstName} { .LastName}"
        End With
        lblVenueDsc.Text = tblProvision.tblActivityPlan.VenueDsc
        lblProvisionDsc.Text = tblProvision.ProvisionDsc

        ' Keeps only the venues whose schedule belongs to this provision.
        Dim lstSelectedDiaryVenueList As List(Of tblDiaryVenue) = (
            From O In tblDiaryVenueList
            Where tblProvision.tblSchedules.Any(Function(I) I.Schedule = O.Schedule)
        ).ToList()

        Dim lsttblPupilAttendanceList As List(Of tblPupilAttendance) = lstSelectedDiaryVenueList.SelectMany(Function(O) O.tblPupilAttendances).Where(Function(O) O.PupilTuitionDetail = tblPupilProvision.PupilTuitionDetail).ToList()

        m_tblPupilAttandanceList = (From O In lsttblPupilAttendanceList Order By O.tblDiaryVenue.SessionNo, O.tblDiaryVenue.SessionMakeUpNo).ToList()
        m_tblPupilAttandanceCloneList = m_tblPupilAttandanceList.Clone()

        bsPupilAttendance.DataSource = m_tblPupilAttandanceCloneList

        ComboLookup.LookupRegisterKey(cbxRegisterKey)

        Me.Modified = False

        AddHandler dgAttendance.AfterCellUpdate, AddressOf dgAttendance_AfterCellUpdate
    End Sub

    Public Overrides Sub ApplyChanges()
        If Me.Modified Then

            ' Commits any pending grid edit into the bound clone before the comparison.
            dgAttendance.UpdateData()

            For Each O In m_tblPupilAttandanceCloneList
                ' Pairs each clone with its master by PupilAttendance; Single throws unless
                ' exactly one master matches.
                With (From I In m_tblPupilAttandanceList Where I.PupilAttendance = O.PupilAttendance).Single()
                    ' Nullable comparison: the value is copied when one side is null and the other
                    ' is not, or when both have values that differ.
                    If .RegisterKey.HasValue <> O.RegisterKey.HasValue OrElse .RegisterKey.HasValue AndAlso .RegisterKey.Value <> O.RegisterKey.Value Then .RegisterKey = O.RegisterKey
                    If .Notes <> O.Notes Then .Notes = O.Notes
                End With
            Next
            Me.Modified = False
            Me.WereChangesApplied = True
        End If

        ' Saving happens here even when nothing was modified.
        If m_LoadedFromPupilRecord Then
            Using oSchedule As New Schedule(Tortenix.CoreV4.Common.ConnectionKey)
                oSchedule.UpdatePupilAttendanceList(Me.UpdateContext, m_tblPupilAttandanceList)
            End Using
        End If

        RaiseEvent AttendanceUpdated(m_tblPupilAttandanceList)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Only RegisterKey and Notes edits count as changes.
    ''' </summary>
    Private Sub dgAttendance_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)
        If e.Cell.Column.Key = "RegisterKey" OrElse e.Cell.Column.Key = "Notes" Then
            Me.Modified = True
        End If
    End Sub

    Private Sub dgAttendance_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgAttendance.InitializeRow
        Dim tblPupilAttendance As tblPupilAttendance = DirectCast(e.Row.ListObject, tblPupilAttendance)
        Dim tblDiaryVenue As tblDiaryVenue = tblPupilAttendance.tblDiaryVenue
        e.Row.Cells("AttendanceDate").Value = tblDiaryVenue.StartDateTime.ToString("dd/MM/yyyy")
        e.Row.Cells("SessionNo").Value = tblDiaryVenue.SessionNo
        e.Row.Cells("SessionMakeUpNo").Value = tblDiaryVenue.SessionMakeUpNo
        ' The row time is the venue start plus the pupil's offset in minutes, so a 10:00 start
        ' with an offset of 30 shows 10:30.
        e.Row.Cells("Time").Value = tblDiaryVenue.StartDateTime.AddMinutes(tblPupilAttendance.Offset)
        ' A session is superseded when another venue with the same schedule and session number has
        ' a higher make-up number. For example, session 3 make-up 0 is struck out and locked when
        ' session 3 make-up 1 exists.
        If m_tblDiaryVenueList.Any(Function(O) O.Schedule = tblDiaryVenue.Schedule AndAlso O.SessionNo = tblDiaryVenue.SessionNo AndAlso O.SessionMakeUpNo > tblDiaryVenue.SessionMakeUpNo) Then
            e.Row.Appearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
            e.Row.Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Else
            ' A venue whose TaskResult is set to any value other than the all-F GUID is also
            ' struck out and made read-only.
            If tblDiaryVenue.TaskResult IsNot Nothing AndAlso tblDiaryVenue.TaskResult <> Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF") Then
                e.Row.Appearance.FontData.Strikeout = Infragistics.Win.DefaultableBoolean.True
                e.Row.Activation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            End If
        End If
    End Sub
End Class
