' Runs the criteria side of the teacher extract form. Checkbox and radio handlers show or hide the
' filter combos, panels and date range pickers that match each choice. Paired list views let the
' user move groups, events and activities between available and selected lists. GetSQL reads the
' whole form state into a dtoExtractTeacherParameters, passes it to the Teacher service and
' returns the command text it gets back. It returns an empty string when the availability inputs
' fail to convert. validateExtractParameters checks the date range pickers of the sections in use,
' and Export_Progress reports a long export's progress in the status bar.
Imports Tortenix.DataObject
Imports Tortenix.Http
Imports System.IO.File
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.CoreV4

Partial Public Class frmExtractTeacher
    Inherits frmBase
    Implements IExtract

    ''' <summary>
    ''' Called with a message and a position out of a maximum. The bar's Maximum is only written
    ''' when it changes, and it is set before Value so the value is applied against the current
    ''' range. DoEvents lets the status bar repaint while a long export keeps the UI thread busy,
    ''' which also lets other queued UI events run inside this call.
    ''' </summary>
    Private Sub Export_Progress(Msg As String, Value As Int32, MaxValue As Int32)
        If StatusBar.Panels.Item("Progress").ProgressBarInfo.Maximum <> MaxValue Then
            StatusBar.Panels.Item("Progress").ProgressBarInfo.Maximum = MaxValue
        End If
        StatusBar.Panels.Item("Message").Text = Msg
        StatusBar.Panels.Item("Progress").ProgressBarInfo.Value = Value
        System.Windows.Forms.Application.DoEvents()
    End Sub
#Region "Common Sub and Functions not available within partial implementation"
    ''' <summary>
    ''' One handler serves all four filter checkboxes and ignores the sender. It hides every combo
    ''' and then reshows each one whose checkbox is ticked, so visibility always matches all four
    ''' checkboxes whichever one changed.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkArea.CheckedChanged, chkDepartment.CheckedChanged, chkFaculty.CheckedChanged, chkPayscaleType.CheckedChanged
        cbxArea.Visible = False
        cbxFaculty.Visible = False
        cbxDepartment.Visible = False
        cbxPayscaleType.Visible = False

        If chkArea.Checked Then cbxArea.Visible = True
        If chkFaculty.Checked Then cbxFaculty.Visible = True
        If chkDepartment.Checked Then cbxDepartment.Visible = True
        If chkPayscaleType.Checked Then cbxPayscaleType.Visible = True

    End Sub
    ''' <summary>
    ''' Rebuilds the school lesson section from scratch on any change. The date range picker shows
    ''' for every choice except "not relevant", and the panel with activity and school combos shows
    ''' only for "any", so "not attend" shows the dates alone. Each run reads every control's
    ''' current state, so the result is the same whichever radio's event fires last during a switch.
    ''' </summary>
    Private Sub rdoLesson_CheckedChanged(sender As Object, e As EventArgs) Handles rdoLessonAny.CheckedChanged, rdoLessonNotAttend.CheckedChanged, rdoLessonNotRelevant.CheckedChanged, chkLessonActivity.CheckedChanged, chkLessonSchool.CheckedChanged
        cbxLessonActivity.Visible = False
        cbxLessonSchool.Visible = False
        pnlLesson.Visible = False
        PDRSchoolLessons.Visible = False
        If rdoLessonNotRelevant.Checked = False Then PDRSchoolLessons.Visible = True
        If rdoLessonAny.Checked Then
            pnlLesson.Visible = True
            If chkLessonActivity.Checked Then cbxLessonActivity.Visible = True
            If chkLessonSchool.Checked Then cbxLessonSchool.Visible = True
        End If

        ' The picker's captions depend on attend versus not attend, so they are refreshed after
        ' the visibility change.
        Call updateSchoolLessonDateRangeText()

    End Sub
    ''' <summary>
    ''' Same pattern as the school lesson section, applied to the centre controls: the picker is
    ''' hidden only for "not relevant", and the venue and activity panel shows only for "any".
    ''' </summary>
    Private Sub rdoCentre_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCentreAny.CheckedChanged, rdoCentreNotAttend.CheckedChanged, rdoCentreNotRelevant.CheckedChanged, chkCentre.CheckedChanged, chkCentreActivity.CheckedChanged
        cbxCentreActivity.Visible = False
        cbxCentre.Visible = False
        pnlCentre.Visible = False
        PDRCentre.Visible = False
        If rdoCentreNotRelevant.Checked = False Then PDRCentre.Visible = True
        If rdoCentreAny.Checked Then
            pnlCentre.Visible = True
            If chkCentreActivity.Checked Then cbxCentreActivity.Visible = True
            If chkCentre.Checked Then cbxCentre.Visible = True
        End If
        Call updateCentreDateRangeText()
    End Sub


    ''' <summary>
    ''' For groups the picker shows unless "not relevant" is chosen, and the pick list panel shows
    ''' only for "specific"; the picker's captions are then refreshed.
    ''' </summary>
    Private Sub rdoGroup_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGroupAny.CheckedChanged, rdoGroupNotAttend.CheckedChanged, rdoGroupNotRelevant.CheckedChanged, rdoGroupSpecific.CheckedChanged
        pnlGroup.Visible = False
        PDRGroup.Visible = False
        If rdoGroupNotRelevant.Checked = False Then PDRGroup.Visible = True
        If rdoGroupSpecific.Checked Then pnlGroup.Visible = True

        Call updateGroupDateRangeText()

    End Sub

    ''' <summary>
    ''' Moves only the first selected item, even when several are selected, and does nothing when
    ''' the selection is empty. The item is removed from the available list before being added to
    ''' the selected list, so it is never in both.
    ''' </summary>
    Private Sub btnActivityAddGroup_Click(sender As Object, e As EventArgs) Handles btnActivityAddGroup.Click
        If lvAvailableGroups.SelectedItems IsNot Nothing Then
            If lvAvailableGroups.SelectedItems.Count > 0 Then
                Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvAvailableGroups.SelectedItems(0)
                lvAvailableGroups.Items.Remove(itm)
                lvSelectedGroups.Items.Add(itm)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Items are copied to a temporary list before the source is cleared, because the source
    ''' collection can't be emptied while it is being enumerated. The moved items keep their order.
    ''' </summary>
    Private Sub btnActivityAddAllGroup_Click(sender As Object, e As EventArgs) Handles btnActivityAddAllGroup.Click
        Dim itms As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvAvailableGroups.Items
            itms.Add(itm)
        Next
        lvAvailableGroups.Items.Clear()
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In itms
            lvSelectedGroups.Items.Add(itm)
        Next

    End Sub

    ''' <summary>
    ''' Reverse of the add handler: the first selected item goes back to the available list,
    ''' appended at the end rather than at its former position.
    ''' </summary>
    Private Sub btnActivityRemoveGroup_Click(sender As Object, e As EventArgs) Handles btnActivityRemoveGroup.Click
        If lvSelectedGroups.SelectedItems IsNot Nothing Then
            If lvSelectedGroups.SelectedItems.Count > 0 Then
                Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvSelectedGroups.SelectedItems(0)
                lvSelectedGroups.Items.Remove(itm)
                lvAvailableGroups.Items.Add(itm)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same copy, clear and re-add sequence as add all, in the other direction; the items land at
    ''' the end of the available list.
    ''' </summary>
    Private Sub btnActivityRemoveAllGroup_Click(sender As Object, e As EventArgs) Handles btnActivityRemoveAllGroup.Click
        Dim itms As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedGroups.Items
            itms.Add(itm)
        Next
        lvSelectedGroups.Items.Clear()
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In itms
            lvAvailableGroups.Items.Add(itm)
        Next
    End Sub


    ''' <summary>
    ''' Events follow the group pattern: the picker shows unless "not relevant" is chosen, and the
    ''' pick list panel shows only for "specific".
    ''' </summary>
    Private Sub rdoEvent_CheckedChanged(sender As Object, e As EventArgs) Handles rdoEventAny.CheckedChanged, rdoEventNotAttend.CheckedChanged, rdoEventNotRelevant.CheckedChanged, rdoEventSpecific.CheckedChanged
        pnlEvents.Visible = False
        pdrEvents.Visible = False
        If rdoEventNotRelevant.Checked = False Then pdrEvents.Visible = True
        If rdoEventSpecific.Checked Then pnlEvents.Visible = True

        Call updateEventDateRangeText()

    End Sub
    ''' <summary>
    ''' Same single item move as for groups, applied to the event lists.
    ''' </summary>
    Private Sub btnActivityAddEvent_Click(sender As Object, e As EventArgs) Handles btnActivityAddEvent.Click
        If lvAvailableEvents.SelectedItems IsNot Nothing Then
            If lvAvailableEvents.SelectedItems.Count > 0 Then
                Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvAvailableEvents.SelectedItems(0)
                lvAvailableEvents.Items.Remove(itm)
                lvSelectedEvents.Items.Add(itm)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same copy-then-clear sequence as for groups, applied to the event lists.
    ''' </summary>
    Private Sub btnActivityAddAllEvent_Click(sender As Object, e As EventArgs) Handles btnActivityAddAllEvent.Click
        Dim itms As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvAvailableEvents.Items
            itms.Add(itm)
        Next
        lvAvailableEvents.Items.Clear()
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In itms
            lvSelectedEvents.Items.Add(itm)
        Next

    End Sub
    Private Sub btnActivityRemoveEvent_Click(sender As Object, e As EventArgs) Handles btnActivityRemoveEvent.Click
        If lvSelectedEvents.SelectedItems IsNot Nothing Then
            If lvSelectedEvents.SelectedItems.Count > 0 Then
                Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvSelectedEvents.SelectedItems(0)
                lvSelectedEvents.Items.Remove(itm)
                lvAvailableEvents.Items.Add(itm)
            End If
        End If
    End Sub
    Private Sub btnActivityRemoveAllEvent_Click(sender As Object, e As EventArgs) Handles btnActivityRemoveAllEvent.Click
        Dim itms As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedEvents.Items
            itms.Add(itm)
        Next
        lvSelectedEvents.Items.Clear()
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In itms
            lvAvailableEvents.Items.Add(itm)
        Next
    End Sub

    ''' <summary>
    ''' Only rdoActivitiesTeach is wired, which is enough because a radio button raises
    ''' CheckedChanged both when it becomes checked and when a sibling takes the check. The activity
    ''' panel shows only while it is checked.
    ''' </summary>
    Private Sub rdoActivities_CheckedChanged(sender As Object, e As EventArgs) Handles rdoActivitiesTeach.CheckedChanged
        pnlActivities.Visible = False
        If rdoActivitiesTeach.Checked Then pnlActivities.Visible = True
    End Sub
    ''' <summary>
    ''' Same single item move for activities, whose selected keys feed dto.ActivityList in GetSQL.
    ''' </summary>
    Private Sub btnActivityAdd_Click(sender As Object, e As EventArgs) Handles btnActivityAdd.Click
        If lvAvailableActivities.SelectedItems IsNot Nothing Then
            If lvAvailableActivities.SelectedItems.Count > 0 Then
                Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvAvailableActivities.SelectedItems(0)
                lvAvailableActivities.Items.Remove(itm)
                lvSelectedActivities.Items.Add(itm)
            End If
        End If
    End Sub
    Private Sub btnActivityAddAll_Click(sender As Object, e As EventArgs) Handles btnActivityAddAll.Click
        Dim itms As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvAvailableActivities.Items
            itms.Add(itm)
        Next
        lvAvailableActivities.Items.Clear()
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In itms
            lvSelectedActivities.Items.Add(itm)
        Next

    End Sub
    Private Sub btnActivityRemove_Click(sender As Object, e As EventArgs) Handles btnActivityRemove.Click
        If lvSelectedActivities.SelectedItems IsNot Nothing Then
            If lvSelectedActivities.SelectedItems.Count > 0 Then
                Dim itm As Infragistics.Win.UltraWinListView.UltraListViewItem = lvSelectedActivities.SelectedItems(0)
                lvSelectedActivities.Items.Remove(itm)
                lvAvailableActivities.Items.Add(itm)
            End If
        End If
    End Sub
    Private Sub btnActivityRemoveAll_Click(sender As Object, e As EventArgs) Handles btnActivityRemoveAll.Click
        Dim itms As New List(Of Infragistics.Win.UltraWinListView.UltraListViewItem)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedActivities.Items
            itms.Add(itm)
        Next
        lvSelectedActivities.Items.Clear()
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In itms
            lvAvailableActivities.Items.Add(itm)
        Next
    End Sub

    ''' <summary>
    ''' As with the activities radio, only this one radio is wired. The panel holding the date, time
    ''' and minutes inputs shows only while it is checked.
    ''' </summary>
    Private Sub rdoAvailableOnDate_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAvailableOnDate.CheckedChanged
        pnlDiary.Visible = False
        If rdoAvailableOnDate.Checked Then pnlDiary.Visible = True
    End Sub

    ''' <summary>
    ''' Turns the form into a dtoExtractTeacherParameters, asks the Teacher service for the extract
    ''' and returns its CommandText. Properties are only set for choices that are made, so an
    ''' untouched filter keeps the parameter object's own default. An empty string comes back when
    ''' the availability date, time or minutes can't be read. A selected list item whose key isn't a
    ''' Guid makes Guid.Parse throw out of this method.
    ''' </summary>
    Private Function GetSQL() As String

        Dim dto As New Tortenix.DataObject.dtoExtractTeacherParameters
        dto.IncludeNotes = chkIncludeNotes.Checked
        dto.IncludeUserFields = chkIncludeUserFields.Checked

        ' If neither the left nor the not left radio is checked, Archive keeps its default.
        If rdoTeachersLeft.Checked Then
            dto.Archive = True
        End If
        If rdoTeacherNotLeft.Checked Then
            dto.Archive = False
        End If

        dto.StatusAsAt = dtpStatus.Value

        ' ContractBasis is coded as claim 0, contract 1, sub contract 2 and misc 3; it is not
        ' assigned when none of the four is checked.
        If rdoClaim.Checked = True Then dto.ContractBasis = 0
        If rdoContract.Checked = True Then dto.ContractBasis = 1
        If rdoSubContract.Checked = True Then dto.ContractBasis = 2
        If rdoMisc.Checked = True Then dto.ContractBasis = 3

        ' Each organisation filter takes its combo value only when its checkbox is ticked,
        ' matching the combos that chkTeacher_CheckedChanged shows.
        If chkArea.Checked = True Then dto.Area = cbxArea.Value
        If chkDepartment.Checked = True Then dto.Department = cbxDepartment.Value
        If chkFaculty.Checked = True Then dto.Faculty = cbxFaculty.Value
        If chkPayscaleType.Checked = True Then dto.Payscale = cbxPayscaleType.Value

        ' Qualified is set True or False only by its two radios; any other choice leaves it at its
        ' default.
        If rdoQualified.Checked = True Then dto.Qualified = True
        If rdoUnQualified.Checked = True Then dto.Qualified = False

        ' "Not attend" and "any" both send the picker's range and differ in SchoolLessons. "Not
        ' relevant" sends no school lesson criteria at all.
        If rdoLessonNotAttend.Checked Then
            dto.SchoolLessons = False
            dto.SchoolLessonsFromDate = PDRSchoolLessons.FromDate
            dto.SchoolLessonsToDate = PDRSchoolLessons.ToDate
            ' A range whose from and to dates are equal is widened by one day, so a single day D
            ' becomes D to D+1 instead of an empty span. In VB a comparison of nullable dates is
            ' True only when both hold values, so .Value is only reached with a date present.
            If dto.SchoolLessonsFromDate = dto.SchoolLessonsToDate Then dto.SchoolLessonsToDate = dto.SchoolLessonsToDate.Value.AddDays(1)
            ' ProvisionType is passed on only when it differs from Nothing, so an unset picker
            ' leaves the parameter at its own default.
            If PDRSchoolLessons.ProvisionType <> Nothing Then
                dto.SchoolProvisionType = PDRSchoolLessons.ProvisionType
            End If

        ElseIf rdoLessonAny.Checked Then
            dto.SchoolLessons = True
            dto.SchoolLessonsFromDate = PDRSchoolLessons.FromDate
            dto.SchoolLessonsToDate = PDRSchoolLessons.ToDate
            If dto.SchoolLessonsFromDate = dto.SchoolLessonsToDate Then dto.SchoolLessonsToDate = dto.SchoolLessonsToDate.Value.AddDays(1)
            If PDRSchoolLessons.ProvisionType <> Nothing Then
                dto.SchoolProvisionType = PDRSchoolLessons.ProvisionType
            End If

            ' The venue, activity, school area and school department filters apply only in "any"
            ' mode, each gated by its own checkbox.
            If chkLessonSchool.Checked = True Then dto.SchoolVenue = cbxLessonSchool.Value
            If chkLessonActivity.Checked = True Then dto.SchoolLessonActivity = cbxLessonActivity.Value
            If chkSchoolArea.Checked = True Then dto.SchoolArea = cbxSchoolArea.Value
            If chkSchoolDepartment.Checked = True Then dto.SchoolDepartment = cbxSchoolDepartment.Value

        End If

        ' Centre criteria mirror the school lesson block, including the one day widening, with
        ' only venue and activity as extra filters under "any".
        If rdoCentreNotAttend.Checked Then
            dto.CentreLessons = False

            dto.CentreLessonsFromDate = PDRCentre.FromDate
            dto.CentreLessonsToDate = PDRCentre.ToDate
            If dto.CentreLessonsFromDate = dto.CentreLessonsToDate Then dto.CentreLessonsToDate = dto.CentreLessonsToDate.Value.AddDays(1)
            If PDRCentre.ProvisionType <> Nothing Then
                dto.CentreProvisionType = PDRCentre.ProvisionType
            End If

        ElseIf rdoCentreAny.Checked Then
            dto.CentreLessons = True

            dto.CentreLessonsFromDate = PDRCentre.FromDate
            dto.CentreLessonsToDate = PDRCentre.ToDate
            If dto.CentreLessonsFromDate = dto.CentreLessonsToDate Then dto.CentreLessonsToDate = dto.CentreLessonsToDate.Value.AddDays(1)
            If PDRCentre.ProvisionType <> Nothing Then
                dto.CentreProvisionType = PDRCentre.ProvisionType
            End If

            If chkCentre.Checked = True Then dto.CentreVenue = cbxCentre.Value
            If chkCentreActivity.Checked = True Then dto.CentreLessonActivity = cbxCentreActivity.Value

        End If

        ' GroupAttendence takes a one letter code: N for not relevant, D for not attend, A for any
        ' and S for specific. Unlike the lesson blocks, equal group dates are not widened here.
        If rdoGroupNotRelevant.Checked Then
            dto.GroupAttendence = "N"
        ElseIf rdoGroupNotAttend.Checked Then
            dto.GroupAttendence = "D"
            dto.GroupFromDate = PDRGroup.FromDate
            dto.GroupToDate = PDRGroup.ToDate
            If PDRGroup.ProvisionType <> Nothing Then
                dto.GroupProvisionType = PDRGroup.ProvisionType
            End If
        ElseIf rdoGroupAny.Checked Then
            dto.GroupAttendence = "A"
            dto.GroupFromDate = PDRGroup.FromDate
            dto.GroupToDate = PDRGroup.ToDate
            If PDRGroup.ProvisionType <> Nothing Then
                dto.GroupProvisionType = PDRGroup.ProvisionType
            End If

        ElseIf rdoGroupSpecific.Checked Then
            dto.GroupAttendence = "S"
            dto.GroupFromDate = PDRGroup.FromDate
            ' Only the specific mode uses ToDatePlusOne as the end of the range; the other group
            ' modes send ToDate as it is.
            dto.GroupToDate = PDRGroup.ToDatePlusOne
            If PDRGroup.ProvisionType <> Nothing Then
                dto.GroupProvisionType = PDRGroup.ProvisionType
            End If

        End If

        ' The specific group list is built from the selected list whatever mode is chosen, so it
        ' holds any items moved there even under another mode. Each item key must parse as a Guid.
        dto.SpecificGroups = New List(Of Guid)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedGroups.Items
            dto.SpecificGroups.Add(Guid.Parse(itm.Key))
        Next

        ' Events use the same four codes as groups. All three active modes send the picker's range
        ' unchanged, with no provision type and no widening.
        If rdoEventNotRelevant.Checked Then
            dto.EventAttendence = "N"
        ElseIf rdoEventNotAttend.Checked Then
            dto.EventAttendence = "D"
            dto.EventFromDate = pdrEvents.FromDate
            dto.EventToDate = pdrEvents.ToDate
        ElseIf rdoEventAny.Checked Then
            dto.EventAttendence = "A"
            dto.EventFromDate = pdrEvents.FromDate
            dto.EventToDate = pdrEvents.ToDate
        ElseIf rdoEventSpecific.Checked Then
            dto.EventAttendence = "S"
            dto.EventFromDate = pdrEvents.FromDate
            dto.EventToDate = pdrEvents.ToDate
        End If

        ' Filled from the selected events list in every mode, with the same Guid parsing as the
        ' group list.
        dto.SpecificEvents = New List(Of Guid)
        For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedEvents.Items
            dto.SpecificEvents.Add(Guid.Parse(itm.Key))
        Next

        ' And applied to a Boolean and an Integer is a bitwise And in VB. A checked radio gives -1
        ' And Count, which is Count, and an unchecked one gives 0, so the test passes only when
        ' the radio is checked and at least one activity is selected. Otherwise ActivityList is
        ' left unset rather than empty.
        If rdoActivitiesTeach.Checked And lvSelectedActivities.Items.Count Then
            dto.ActivityList = New List(Of Guid)
            For Each itm As Infragistics.Win.UltraWinListView.UltraListViewItem In lvSelectedActivities.Items
                dto.ActivityList.Add(Guid.Parse(itm.Key))
            Next
        End If

        ' Each of the three inputs is converted in its own Try, so the message names the field
        ' that failed, and the method returns an empty string at the first failure.
        If rdoAvailableOnDate.Checked = True Then
            Dim dte As Date = Nothing
            Dim tme As Date = Nothing
            Try
                ' The calendar value is converted to Date implicitly; a value that isn't a date
                ' throws and is caught here.
                dte = calAvailableOnDate.Value
            Catch
                Call CoreFunctions.ShowErrorMessage("Please enter a valid date", "Teacher Extract")
                Return ""
            End Try
            Try
                ' The time text is converted to Date by VB's implicit string conversion, which
                ' follows the current culture; empty or unparsable text throws.
                tme = txtAvailableAtTime.Text
            Catch
                Call CoreFunctions.ShowErrorMessage("Please enter a valid time", "Teacher Extract")
                Return ""
            End Try
            Dim mins As Double
            Try
                ' Minutes use the same implicit conversion to Double, so fractional or negative
                ' values get through and empty text fails.
                mins = txtMinutes.Text
            Catch
                Call CoreFunctions.ShowErrorMessage("Please enter a valid number of minutes", "Teacher Extract")
                Return ""
            End Try
            ' The start is built as text from the chosen date and the time, then parsed back with
            ' the current culture, and the end adds the minutes to it. For example, 10:00 plus 90
            ' minutes gives AvailableTo at 11:30 on the chosen date.
            dto.AvailableFrom = DateTime.Parse(dte.Date & " " & tme)
            dto.AvailableTo = dto.AvailableFrom.Value.AddMinutes(mins)
        End If

        ' ret is replaced by the service result. Using disposes the service once the call returns,
        ' including when it throws.
        Dim ret As New Tortenix.DataObject.dtoExtactResult
        Using svc As New Teacher(Common.ConnectionKey)
            ret = svc.GetTeacherExtract(dto)
        End Using
        ' Only CommandText is returned; any other part of the result is dropped.
        Return ret.CommandText
    End Function

    ''' <summary>
    ''' PDRLessons visibility tracks this checkbox, and validateExtractParameters checks that picker
    ''' only in the same case.
    ''' </summary>
    Private Sub chkLessonDetail_CheckedChanged(sender As Object, e As EventArgs) Handles chkLessonDetail.CheckedChanged
        If chkLessonDetail.Checked Then
            PDRLessons.Visible = True
        Else
            PDRLessons.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Checks each active section's date range picker in a fixed order and stops at the first
    ''' failure, so at most one picker reports per run. Sections set to "not relevant", and the
    ''' lesson detail picker while its checkbox is clear, are skipped.
    ''' </summary>
    Private Function validateExtractParameters() As Boolean
        If chkLessonDetail.Checked Then
            If Not PDRLessons.ValidateDateRange() Then Return False
        End If

        If rdoLessonNotRelevant.Checked = False Then
            If Not PDRSchoolLessons.ValidateDateRange Then Return False
        End If
        If rdoCentreNotRelevant.Checked = False Then
            If Not PDRCentre.ValidateDateRange Then Return False
        End If

        If rdoGroupNotRelevant.Checked = False Then
            If Not PDRGroup.ValidateDateRange Then Return False
        End If

        If rdoEventNotRelevant.Checked = False Then
            If Not pdrEvents.ValidateDateRange Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sets the centre picker's three captions: "not" wording for not attend and attend wording for
    ''' any. Nothing is set for "not relevant", where the picker is hidden and keeps its last text.
    ''' </summary>
    Private Sub updateCentreDateRangeText()
        If rdoCentreNotAttend.Checked Then
            PDRCentre.CalendarDateRangeDescription = "Select Teachers Not delivering lessons during a Specified Period"
            PDRCentre.DateRangeDescription = "Select Teachers Not delivering lessons during a Specified Date Range"
            PDRCentre.SpecificDateDescription = "Select Teachers Not delivering lessons on a Specific Date"
        ElseIf rdoCentreNotRelevant.Checked = False Then
            PDRCentre.CalendarDateRangeDescription = "Select Teachers delivering lessons during a Specified Period"
            PDRCentre.DateRangeDescription = "Select Teachers delivering lessons during a Specified Date Range"
            PDRCentre.SpecificDateDescription = "Select Teachers delivering lessons on a Specific Date"
        End If

    End Sub

    ''' <summary>
    ''' Same caption logic as the centre picker, applied to the school lesson picker and driven by
    ''' the school lesson radios.
    ''' </summary>
    Private Sub updateSchoolLessonDateRangeText()
        If rdoLessonNotAttend.Checked Then
            PDRSchoolLessons.CalendarDateRangeDescription = "Select Teachers Not delivering lessons during a Specified Period"
            PDRSchoolLessons.DateRangeDescription = "Select Teachers Not delivering lessons during a Specified Date Range"
            PDRSchoolLessons.SpecificDateDescription = "Select Teachers Not delivering lessons on a Specific Date"
        ElseIf rdoLessonNotRelevant.Checked = False Then
            PDRSchoolLessons.CalendarDateRangeDescription = "Select Teachers delivering lessons during a Specified Period"
            PDRSchoolLessons.DateRangeDescription = "Select Teachers delivering lessons during a Specified Date Range"
            PDRSchoolLessons.SpecificDateDescription = "Select Teachers delivering lessons on a Specific Date"
        End If

    End Sub
#End Region


End Class
