' Lets a user review and correct one teacher's diary entries for a chosen week, then save them as
' venue changes. Entries come from Teacher.GetTimesheetEntries into listDiaryUser, are bound to
' the grid, and FormatTimesheetRow copies them into the grid cells. On save, FormattblDiaryUser
' copies the cells back into the entities, UpdatetblDiaryVenues turns the changed entries into
' venue records, and Teacher.UpdateTimesheetEntries stores them. Entries added through the manual
' diary form arrive through DiaryRecordSaved and are saved from ManualDiaryVenues. The shared
' Modified flag decides whether changing the teacher or week must first ask to save.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Dashboard.ComboLookup

Public Class frmEnterTimesheets

    Inherits frmSingleBase

    ''' <summary>
    ''' The list bound to the grid and scanned on save; PopulateGrid replaces it and
    ''' DiaryRecordSaved appends to it.
    ''' </summary>
    Private listDiaryUser As List(Of dtoDiaryUser)
    ''' <summary>
    ''' Rebuilt from scratch by UpdatetblDiaryVenues on every save and passed to
    ''' UpdateTimesheetEntries.
    ''' </summary>
    Private listDiaryVenueChanges As List(Of tblDiaryVenue)
    ''' <summary>
    ''' This same list instance is handed to each frmEnterManualDiary, and its venues are appended
    ''' to every save.
    ''' </summary>
    Private ManualDiaryVenues As List(Of tblDiaryVenue)

    ''' <summary>
    ''' Guid.Empty means no teacher is chosen yet; ToolClick refuses manual entry in that state.
    ''' </summary>
    Private SelectedTeacher As Guid

    Private WithEvents frmEnterManualDiary As frmEnterManualDiary

    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "EnterTimesheets"

    End Sub

    ''' <summary>
    ''' Form does not take any parameters
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTeacher(cbxTeacher)

        ' The Colour column of the task result lookup is hidden in both constructors.
        ComboLookup.LookupTaskResult(cbxTaskResult)
        cbxTaskResult.DisplayLayout.Bands(0).Columns("Colour").Hidden = True

        PopulatecbxWeekStart()

        ' With no teacher chosen, the grid stays unloaded until the teacher combo changes.
        lblTeacherName.Visible = False
        cbxTeacher.SelectedRow = Nothing
        SelectedTeacher = Guid.Empty

        ' Handlers are attached only after the combos are filled, so selecting the initial week
        ' does not trigger a grid load before a teacher exists.
        AddHandlers()

        Modified = False

        ManualDiaryVenues = New List(Of tblDiaryVenue)

        Dim tab As RibbonTab

        tab = AddRibbonTab("Home", "Home", True)

        CoreFunctions.MergeRibbon("Diary_", tab, Timesheets, 0)

    End Sub

    ''' <summary>
    ''' Opens the form for the given teacher
    ''' </summary>
    Public Sub New(TeacherID As Guid)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTaskResult(cbxTaskResult)
        cbxTaskResult.DisplayLayout.Bands(0).Columns("Colour").Hidden = True

        PopulatecbxWeekStart()

        Dim tab As RibbonTab

        Using Teacher As New Teacher(ConnectionKey)
            ' The label takes the place of the combo, because this constructor fixes the teacher.
            lblTeacherName.Text = Teacher.GetTeacherName(TeacherID)
        End Using

        lblTeacherName.Left = cbxTeacher.Left
        cbxTeacher.Visible = False

        SelectedTeacher = TeacherID

        ' The grid is loaded before AddHandlers, so this first load does not pass through the
        ' unsaved-changes check.
        PopulateGrid()

        AddHandlers()

        Modified = False

        ManualDiaryVenues = New List(Of tblDiaryVenue)

        tab = AddRibbonTab("Home", "Home", True)

        CoreFunctions.MergeRibbon("Diary_", tab, Timesheets, 0)

    End Sub

    ''' <summary>
    ''' Shows the form as a dialog
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub Display(ByVal dspType As formDisplayType, ByVal id As Guid, ByVal LookupViewDatasource As Object)

        ' All three parameters are ignored; the form opens modally.
        Me.ShowDialog()

    End Sub

    Private Sub FormComboTeacherChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' With unsaved edits, RequestUpdate decides the outcome: on success the flag is cleared
        ' and the reload goes ahead, otherwise nothing is reloaded.
        If Modified Then
            If Me.RequestUpdate Then 'if the user does save the data or abort the save ging back into the frm then modified will be false,otherwise the process stops!
                Modified = False
            Else
                Exit Sub
            End If
        End If

        If Not cbxTeacher.SelectedRow Is Nothing Then
            ' The first cell of the teacher lookup row holds the teacher's Guid.
            SelectedTeacher = cbxTeacher.SelectedRow.Cells(0).Value
            PopulateGrid()
        End If

    End Sub

    Private Sub FormComboWeekChanged(ByVal sender As Object, ByVal e As EventArgs)

        If Modified Then
            If Me.RequestUpdate Then 'if the user does save the data or abort the save ging back into the frm then modified will be false,otherwise the process stops!
                Modified = False
            Else
                Exit Sub
            End If
        End If

        ' Reloads using the current teacher; with no teacher chosen this queries for Guid.Empty.
        PopulateGrid()

    End Sub


    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)

        Modified = True

    End Sub

    Private Sub AddHandlers()

        AddHandler cbxTeacher.ValueChanged, AddressOf FormComboTeacherChanged
        AddHandler cbxWeekStart.ValueChanged, AddressOf FormComboWeekChanged
        AddHandler dgTimesheets.CellChange, AddressOf FormDataChanged

    End Sub

    ''' <summary>
    ''' Fills the week combo with Mondays 52 weeks either side of the current week and selects the
    ''' current one.
    ''' </summary>
    Public Sub PopulatecbxWeekStart()

        'Need to work out which is the first date,we will work on the assumption that these reports wont be needed for that long so dates will be for the last year...
        Dim currentweekstart = GetStartofCurrentWeek()
        Dim weekstart = currentweekstart.AddDays(-364)

        Dim ListWeeks As New List(Of Date)

        Dim counter As Integer = 0
        ' The count depends on today: on a Monday 104 weeks are listed (k from 0 to 103, since 7k
        ' < 728), and on any other day the 728 + d bound admits a 105th.
        While weekstart < Now.Date.AddDays(364)
            ListWeeks.Add(weekstart)
            weekstart = weekstart.AddDays(7)
            counter += 1
        End While

        cbxWeekStart.DataSource = ListWeeks
        cbxWeekStart.DataBind()

        For Each dr In cbxWeekStart.Rows
            ' All entries come from Date.Today, so they are at midnight and an exact match with
            ' currentweekstart is possible.
            If dr.Cells(0).Value = currentweekstart Then
                cbxWeekStart.SelectedRow = dr
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the Monday of the current week at midnight, treating Sunday as the last day; on a
    ''' Thursday it steps back 3 days.
    ''' </summary>
    Public Function GetStartofCurrentWeek() As Date

        Select Case Now.DayOfWeek
            Case DayOfWeek.Monday
                Return Date.Today
            Case DayOfWeek.Tuesday
                Return Date.Today.AddDays(-1)
            Case DayOfWeek.Wednesday
                Return Date.Today.AddDays(-2)
            Case DayOfWeek.Thursday
                Return Date.Today.AddDays(-3)
            Case DayOfWeek.Friday
                Return Date.Today.AddDays(-4)
            Case DayOfWeek.Saturday
                Return Date.Today.AddDays(-5)
            Case Else 'Sunday
                Return Date.Today.AddDays(-6)
        End Select

    End Function

    Public Sub PopulateGrid()

        ' Requires a selected week row; PopulatecbxWeekStart ensures one exists.
        Dim weekstart As Date = cbxWeekStart.SelectedRow.Cells(0).Value

        Using Teacher As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            listDiaryUser = Teacher.GetTimesheetEntries(Me.SelectedTeacher, weekstart)
        End Using

        bsTimesheets.DataSource = listDiaryUser
        dgTimesheets.DataSource = bsTimesheets
        ' Row formatting must follow binding, because FormatTimesheetRow reads each row's bound
        ' dtoDiaryUser.
        For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In dgTimesheets.Rows.GetFilteredInNonGroupByRows
            FormatTimesheetRow(dr)
        Next
        ' Re-enables editing of TaskResult, which DiaryRecordSaved sets to activate-only.
        dgTimesheets.DisplayLayout.Bands(0).Columns("TaskResult").CellActivation = Activation.AllowEdit

    End Sub

    Private Sub FormatTimesheetRow(row As UltraGridRow)

        ' Copies the entity's values into the editable display cells; StartTime and StartDate both
        ' take the full StartDateTime and show different parts of it.
        Dim ClientDiaryUser As dtoDiaryUser = row.ListObject
        Dim DiaryUser As tblDiaryUser = ClientDiaryUser.tblDiaryUser

        row.Cells("StartTime").Value = DiaryUser.StartDateTime
        row.Cells("StartDate").Value = DiaryUser.StartDateTime
        row.Cells("SessionNo").Value = DiaryUser.SessionNo
        row.Cells("SessionMakeUp").Value = DiaryUser.SessionMakeUpNo
        row.Cells("VenueRoom").Value = DiaryUser.VenueRoomDsc
        row.Cells("ActivityPlanDsc").Value = DiaryUser.ActivityPlanDsc
        row.Cells("Duration").Value = DiaryUser.Duration

        ' Cleared after the cells are written, so a freshly formatted row never leaves the form
        ' marked as edited.
        Modified = False

    End Sub

    ''' <summary>
    ''' Inverse of FormatTimesheetRow: writes grid cell values back into the matching entity and
    ''' marks it modified only for fields that really differ.
    ''' </summary>
    Private Sub FormattblDiaryUser(row As UltraGridRow)

        Dim ClientDiaryUser As dtoDiaryUser = row.ListObject

        For Each OriginalDiaryUser In listDiaryUser
            ' Matches by reference, so only the dto bound to this row is touched.
            If OriginalDiaryUser Is ClientDiaryUser Then
                Dim StartTime As DateTime = row.Cells("StartTime").Value
                Dim StartDate As Date = row.Cells("StartDate").Value
                Dim Duration As Integer = row.Cells("Duration").Value
                ' Combines the date part of StartDate with the time part of StartTime, for example
                ' that day at 09:30.
                If OriginalDiaryUser.tblDiaryUser.StartDateTime <> StartDate.Date + StartTime.TimeOfDay Then
                    OriginalDiaryUser.tblDiaryUser.StartDateTime = StartDate.Date + StartTime.TimeOfDay
                    OriginalDiaryUser.tblDiaryUser.MarkAsModified
                End If
                If OriginalDiaryUser.tblDiaryUser.Duration <> Duration Then
                    OriginalDiaryUser.tblDiaryUser.Duration = Duration
                    OriginalDiaryUser.tblDiaryUser.MarkAsModified
                End If
                ' An equality test on nullable values gives no result when either side is Nothing,
                ' so both-Nothing is tested separately; a change to or from Nothing falls into the
                ' Else.
                If OriginalDiaryUser.tblDiaryUser.TaskResult = ClientDiaryUser.TaskResult OrElse (OriginalDiaryUser.tblDiaryUser.TaskResult Is Nothing AndAlso ClientDiaryUser.TaskResult Is Nothing) Then 'Ok
                Else
                    OriginalDiaryUser.TaskResult = ClientDiaryUser.TaskResult
                    OriginalDiaryUser.tblDiaryUser.TaskResult = ClientDiaryUser.TaskResult
                    OriginalDiaryUser.tblDiaryUser.MarkAsModified
                End If
            End If
        Next

    End Sub

    Public Overrides Function ClearForm() As Boolean

        Try
            ' Lists are cleared only if they exist; PopulateGrid then rebinds from fresh data for
            ' the current teacher and week.
            If ManualDiaryVenues IsNot Nothing Then ManualDiaryVenues.Clear()
            If listDiaryUser IsNot Nothing Then listDiaryUser.Clear()
            If listDiaryVenueChanges IsNot Nothing Then listDiaryVenueChanges.Clear()
            PopulateGrid()
            Return True
        Catch
            Return False
        End Try

    End Function

    Public Overrides Sub UpdateData()

        dgTimesheets.UpdateData()

    End Sub

    Public Overrides Function UpdateOK() As Boolean

        Try

            ' Grid edits must reach the entities before UpdatetblDiaryVenues checks HasChanges.
            For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In dgTimesheets.Rows.GetFilteredInNonGroupByRows
                FormattblDiaryUser(dr)
            Next

            dgTimesheets.UpdateData()

            UpdatetblDiaryVenues() 'update records that needs to be updated!

            Using Teacher As New Teacher(ConnectionKey)
                Teacher.UpdateTimesheetEntries(Me.UpdateContext, listDiaryVenueChanges)
            End Using

            Modified = False

        Catch ex As Exception

            ' On failure Modified stays as it was, so the edits are still pending.
            CoreFunctions.ShowErrorMessage(ex.Message, "Error occured when Saving.")

            Return False

        End Try

        Return True

    End Function


    ''' <summary>
    ''' Builds the venue records to save: for each changed entry its venue gets the new start time,
    ''' a duration that can only grow, and any task result, and the venue's other entries follow
    ''' unless they were edited themselves.
    ''' </summary>
    Public Sub UpdatetblDiaryVenues()

        listDiaryVenueChanges = New List(Of tblDiaryVenue)

        For Each du As dtoDiaryUser In listDiaryUser
            ' Entries marked Added come from DiaryRecordSaved and reach the save through
            ' ManualDiaryVenues instead.
            If du.tblDiaryUser.ChangeTracker.State <> ObjectState.Added Then
                If du.tblDiaryUser.HasChanges OrElse du.HasChanges Then
                    Dim v = du.tblDiaryUser.tblDiaryVenue
                    v.StartDateTime = du.tblDiaryUser.StartDateTime
                    ' The venue's duration only grows: 60 raised to 90 becomes 90, but 60 cut to
                    ' 45 leaves the venue at 60.
                    If du.tblDiaryUser.Duration > v.Duration Then v.Duration = du.tblDiaryUser.Duration
                    If du.TaskResult IsNot Nothing Then
                        v.TaskResult = du.TaskResult
                        du.tblDiaryUser.TaskResult = du.TaskResult
                    End If


                    'potential problem with duration if it changes by itself!!!!
                    For Each tdu As tblDiaryUser In v.tblDiaryUsers
                        If tdu.DiaryUserId <> du.tblDiaryUser.DiaryUserId Then
                            ' A local flag for this one entry, separate from the form's Modified
                            ' property.
                            Dim Modified As Boolean = False
                            ' An entry still at its original start time follows the edited one; an
                            ' entry changed independently keeps its own.
                            If tdu.StartDateTime = tdu.OrgStartDateTime Then
                                tdu.StartDateTime = du.tblDiaryUser.StartDateTime
                                Modified = True
                            End If
                            If tdu.Duration = tdu.OrgDuration Then
                                ' An unchanged duration follows only an increase: if the edited
                                ' entry goes from 60 to 90, another entry still at 60 becomes 90.
                                If du.tblDiaryUser.Duration > du.tblDiaryUser.OrgDuration Then
                                    tdu.Duration = du.tblDiaryUser.Duration
                                    Modified = True
                                End If
                            End If
                            If Modified Then tdu.MarkAsModified
                        Else
                            ' The edited entry itself is always marked modified so it is saved
                            ' with its venue.
                            tdu = du.tblDiaryUser
                            tdu.MarkAsModified
                        End If

                    Next

                    v.MarkAsModified()
                    listDiaryVenueChanges.Add(v)
                End If
            End If
        Next

        ' Manual venues are saved together with the scanned changes.
        listDiaryVenueChanges.AddRange(ManualDiaryVenues)

    End Sub

    Private Sub frmEnterTimesheets_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.InitialiseFunction()

    End Sub

    ''' <summary>
    ''' Handles frmEnterManualDiary.DiaryRecordSaved; if the venue has no entry for the selected
    ''' teacher, nothing is added.
    ''' </summary>
    Public Sub DiaryRecordSaved(tblDiaryVenue As tblDiaryVenue, VenueDsc As String, TaskResult As Nullable(Of Guid))

        Dim tblDiaryUser As tblDiaryUser = Nothing

        For Each du In tblDiaryVenue.tblDiaryUsers
            If du.ContactId = Me.SelectedTeacher Then
                tblDiaryUser = du
                Exit For
            End If
        Next

        If tblDiaryUser IsNot Nothing Then
            'manually enter existing tblDiaryVenue but does not save data anywhere yet...????
            Me.ManualDiaryVenues.Add(tblDiaryVenue)

            Dim ClientDiaryUser As New dtoDiaryUser
            With ClientDiaryUser
                .tblDiaryUser = tblDiaryUser
                .VenueDsc = VenueDsc
                .TaskResult = TaskResult
            End With
            ' Grid values are copied into the entities first, so rebinding keeps unsaved edits.
            dgTimesheets.UpdateData()
            For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In dgTimesheets.Rows.GetFilteredInNonGroupByRows
                FormattblDiaryUser(dr)
            Next
            ' An alias of the field, not a copy, so the new entry joins the list that is saved.
            Dim listDiaryUsers As List(Of dtoDiaryUser) = Me.listDiaryUser
            listDiaryUsers.Add(ClientDiaryUser)
            bsTimesheets.DataSource = listDiaryUsers
            dgTimesheets.DataSource = bsTimesheets
            dgTimesheets.DataBind()
            For Each dr As Infragistics.Win.UltraWinGrid.UltraGridRow In dgTimesheets.Rows.GetFilteredInNonGroupByRows
                FormatTimesheetRow(dr)
            Next
            ' TaskResult stays read-only until the next PopulateGrid.
            dgTimesheets.DisplayLayout.Bands(0).Columns("TaskResult").CellActivation = Activation.ActivateOnly

            ' Marking the venue and its entries Added keeps the change scan from picking them up a
            ' second time.
            tblDiaryVenue.MarkAsAdded()
            For Each DiaryUser In tblDiaryVenue.tblDiaryUsers
                DiaryUser.MarkAsAdded()
            Next

            ' Set after the row formatting, which clears the flag.
            Modified = True

        End If

    End Sub

    Public Overrides Function ToolClick(e As ToolClickEventArgs) As Boolean

        Select Case e.Tool.Key

            Case "Diary_EnterManualDiary"

                If Me.SelectedTeacher = Guid.Empty Then
                    CoreFunctions.ShowMessage("Please Select a Teacher", "Teacher")
                    Return False
                Else

                    ' The manual form opens modelessly; each click creates a new instance with its
                    ' own handler subscription.
                    frmEnterManualDiary = New frmEnterManualDiary(SelectedTeacher, CDate(cbxWeekStart.Value), ManualDiaryVenues)
                    AddHandler frmEnterManualDiary.DiaryRecordSaved, AddressOf DiaryRecordSaved
                    frmEnterManualDiary.Show()

                    Return True
                End If

            Case Else


        End Select

        ' False tells the caller that this tool key was not handled here.
        Return False

    End Function

End Class
