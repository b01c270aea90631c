Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Partial Public Class frmExtractPupil
    Inherits CoreV4.frmBase
    Implements CoreV4.IExtract

#Region "Include In Results"

    ''' <summary>
    ''' One row of the Include in Results grid: a school, centre, group, subscription or event that
    ''' the per-activity extract can be limited to.
    ''' </summary>
    Public Class RecordSelect
        Public Property RecordId As Guid
        Public Property RecordDsc As String
        Public Property Selected As Boolean
    End Class

    ''' <summary>
    ''' The grid lists the records of the kind chosen in optRecords. It is shown only for one record
    ''' per activity, with Include Specified ticked; hire and waiting list records have no list.
    ''' </summary>
    Private Sub updateIncludeInResults()

        recordList.Clear()

        If rdoRecordperActivity.Checked Then
            Select Case CStr(optRecords.Value)
                Case "S"
                    For Each s In m_listSchoolLookup
                        recordList.Add(New RecordSelect With {.RecordId = s.ID, .RecordDsc = s.Name})
                    Next
                Case "C"
                    For Each c In m_listCentreLookup
                        recordList.Add(New RecordSelect With {.RecordId = c.ID, .RecordDsc = c.Name})
                    Next
                Case "A"
                    For Each s In m_listSchoolLookup
                        recordList.Add(New RecordSelect With {.RecordId = s.ID, .RecordDsc = s.Name})
                    Next
                    For Each c In m_listCentreLookup
                        recordList.Add(New RecordSelect With {.RecordId = c.ID, .RecordDsc = c.Name})
                    Next
                Case "G"
                    For Each g In m_listGroupLookup
                        recordList.Add(New RecordSelect With {.RecordId = g.ID, .RecordDsc = g.Name})
                    Next
                Case "B"
                    For Each s In m_listSubscriptionLookup
                        recordList.Add(New RecordSelect With {.RecordId = s.ID, .RecordDsc = s.Name})
                    Next
                Case "E"
                    For Each ev In m_listEventLookup
                        recordList.Add(New RecordSelect With {.RecordId = ev.ID, .RecordDsc = ev.EventTitle})
                    Next
            End Select
        End If

        bsRecordSelect.ResetBindings(False)

        gbxIncludeInResults.Visible = rdoRecordperActivity.Checked AndAlso recordList.Count > 0
        dgInclude.Enabled = rdoIncludeSpecified.Checked

    End Sub

    Private Sub rdoIncludeAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdoIncludeAll.CheckedChanged, rdoIncludeSpecified.CheckedChanged
        ' Include All leaves the list as it is but takes no part in the extract.
        dgInclude.Enabled = rdoIncludeSpecified.Checked
    End Sub

    Private Sub optRecords_ValueChanged(sender As Object, e As EventArgs) Handles optRecords.ValueChanged
        ' As in rdoPupil_CheckedChanged: starters and leavers are not offered for hire records.
        If rdoRecordperActivity.Checked Then
            gbxStarterLeaver.Visible = (CStr(optRecords.Value) <> "I")
            If Not gbxStarterLeaver.Visible Then optStarterLeaver.Value = "N"
        End If
        updatePupilDateRangeText()
        updateIncludeInResults()
    End Sub

    Private Sub optStarterLeaver_ValueChanged(sender As Object, e As EventArgs) Handles optStarterLeaver.ValueChanged
        updatePupilDateRangeText()
    End Sub

    ''' <summary>
    ''' The per-activity date range names the kind of record chosen, and starters or leavers when
    ''' one of them is asked for.
    ''' </summary>
    Private Sub updatePupilDateRangeText()

        Dim sRecord As String
        Select Case CStr(optRecords.Value)
            Case "S" : sRecord = "school lessons"
            Case "C" : sRecord = "centre lessons"
            Case "A" : sRecord = "lessons"
            Case "G" : sRecord = "groups"
            Case "B" : sRecord = "subscriptions"
            Case "I" : sRecord = "instrument hires"
            Case "W" : sRecord = "waiting lists"
            Case "E" : sRecord = "events"
            Case Else : sRecord = "lessons"
        End Select

        Dim sWho As String = "pupils in"
        Select Case CStr(optStarterLeaver.Value)
            Case "S" : sWho = "pupils starting"
            Case "L" : sWho = "pupils leaving"
        End Select

        PDRPerPupilActivity.CalendarDateRangeDescription = "Select " & sWho & " " & sRecord & " during a specified Period"
        PDRPerPupilActivity.DateRangeDescription = "Select " & sWho & " " & sRecord & " during a specified Date Range"
        PDRPerPupilActivity.SpecificDateDescription = "Select " & sWho & " " & sRecord & " on a Specific Date"
        PDRPerPupilActivity.WeekStartDescription = "Select " & sWho & " " & sRecord & " during a specific week"

    End Sub

    Private Sub updateSchoolLessonDateRangeText()
        If rdoLessonNotAttend.Checked Then
            PDRSchoolLesson.CalendarDateRangeDescription = "Select Pupils Not attending lessons during a Specified Period"
            PDRSchoolLesson.DateRangeDescription = "Select Pupils Not attending lessons during a Specified Date Range"
            PDRSchoolLesson.SpecificDateDescription = "Select Pupils Not attending lessons on a Specific Date"
        ElseIf rdoLessonNotRelevant.Checked = False Then
            PDRSchoolLesson.CalendarDateRangeDescription = "Select Pupils attending lessons during a Specified Period"
            PDRSchoolLesson.DateRangeDescription = "Select Pupils attending lessons during a Specified Date Range"
            PDRSchoolLesson.SpecificDateDescription = "Select Pupils attending lessons on a Specific Date"
        End If
    End Sub

    Private Sub updateCentreLessonDateRangeText()
        If rdoCentreNotAttend.Checked Then
            PDRCentreLessons.CalendarDateRangeDescription = "Select Pupils Not attending centre lessons during a Specified Period"
            PDRCentreLessons.DateRangeDescription = "Select Pupils Not attending centre lessons during a Specified Date Range"
            PDRCentreLessons.SpecificDateDescription = "Select Pupils Not attending centre lessons on a Specific Date"
        ElseIf rdoCentreNotRelevant.Checked = False Then
            PDRCentreLessons.CalendarDateRangeDescription = "Select Pupils attending centre lessons during a Specified Period"
            PDRCentreLessons.DateRangeDescription = "Select Pupils attending centre lessons during a Specified Date Range"
            PDRCentreLessons.SpecificDateDescription = "Select Pupils attending centre lessons on a Specific Date"
        End If
    End Sub

#End Region

#Region "Centre, Group, Subscription, Event, Hire, Teacher and Course pages"

    ''' <summary>
    ''' As rdoLesson_CheckedChanged: all centre filters are hidden first; each option then shows
    ''' its own combo with the date range.
    ''' </summary>
    Private Sub rdoCentre_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCentreActivity.CheckedChanged, rdoCentreActivityType.CheckedChanged, rdoCentreAny.CheckedChanged,
        rdoCentreNotAttend.CheckedChanged, rdoCentreSpecific.CheckedChanged, rdoCentreSubject.CheckedChanged

        Me.cbxCentre.Visible = False
        Me.cbxCentreActivity.Visible = False
        Me.cbxCentreActivityType.Visible = False
        Me.cbxCentreSubject.Visible = False
        Me.PDRCentreLessons.Visible = False

        If rdoCentreSpecific.Checked Then
            Me.cbxCentre.Visible = True
            Me.PDRCentreLessons.Visible = True
        ElseIf rdoCentreActivity.Checked Then
            Me.cbxCentreActivity.Visible = True
            Me.PDRCentreLessons.Visible = True
        ElseIf rdoCentreActivityType.Checked Then
            Me.cbxCentreActivityType.Visible = True
            Me.PDRCentreLessons.Visible = True
        ElseIf rdoCentreSubject.Checked Then
            Me.cbxCentreSubject.Visible = True
            Me.PDRCentreLessons.Visible = True
        ElseIf rdoCentreAny.Checked OrElse rdoCentreNotAttend.Checked Then
            Me.PDRCentreLessons.Visible = True
        End If

        updateCentreLessonDateRangeText()

    End Sub

    ''' <summary>
    ''' The date range shows unless the mode is not relevant; the group pick lists appear only for
    ''' the specific mode.
    ''' </summary>
    Private Sub rdoGroup_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGroupAny.CheckedChanged, rdoGroupNotAttend.CheckedChanged, rdoGroupSpecific.CheckedChanged
        pnlGroup.Visible = rdoGroupSpecific.Checked
        PDRGroupMembership.Visible = (rdoGroupAny.Checked OrElse rdoGroupNotAttend.Checked OrElse rdoGroupSpecific.Checked)
    End Sub

    Private Sub rdoSubscription_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSubscriptionAny.CheckedChanged, rdoSubscriptionNotAttend.CheckedChanged, rdoSubscriptionSpecific.CheckedChanged
        pnlSubscription.Visible = rdoSubscriptionSpecific.Checked
        pdrSubscriptionMembership.Visible = (rdoSubscriptionAny.Checked OrElse rdoSubscriptionNotAttend.Checked OrElse rdoSubscriptionSpecific.Checked)
    End Sub

    Private Sub rdoEvent_CheckedChanged(sender As Object, e As EventArgs) Handles rdoEventAny.CheckedChanged, rdoEventNotAttend.CheckedChanged, rdoEventSpecific.CheckedChanged
        pnlEvent.Visible = rdoEventSpecific.Checked
        pdrEvents.Visible = (rdoEventAny.Checked OrElse rdoEventNotAttend.Checked OrElse rdoEventSpecific.Checked)
    End Sub

    Private Sub rdoResource_CheckedChanged(sender As Object, e As EventArgs) Handles rdoResourceAny.CheckedChanged, rdoResourceNoHire.CheckedChanged, rdoResourceSpecific.CheckedChanged
        cbxResourceGroup.Visible = rdoResourceSpecific.Checked
        PDRHire.Visible = (rdoResourceAny.Checked OrElse rdoResourceNoHire.Checked OrElse rdoResourceSpecific.Checked)
    End Sub

    Private Sub rdoTeacherSpecific_CheckedChanged(sender As Object, e As EventArgs) Handles rdoTeacherSpecific.CheckedChanged
        cbxTeacher.Visible = rdoTeacherSpecific.Checked
        PDRTeacher.Visible = rdoTeacherSpecific.Checked
    End Sub

    ''' <summary>
    ''' The course filters chain: a course, then one of its modules, then one of the module's
    ''' activity plans. Each combo shows while its box is ticked.
    ''' </summary>
    Private Sub rdoCourse_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAttendsACourse.CheckedChanged, rdoCourseNotRelevant.CheckedChanged, chkCourse.CheckedChanged, chkModule.CheckedChanged, chkActivityPlan.CheckedChanged

        Dim attends As Boolean = rdoAttendsACourse.Checked

        chkCourse.Visible = attends
        PDRCourse.Visible = attends
        cbxCourse.Visible = attends AndAlso chkCourse.Checked
        chkModule.Visible = cbxCourse.Visible
        cbxModule.Visible = chkModule.Visible AndAlso chkModule.Checked
        chkActivityPlan.Visible = cbxModule.Visible
        cbxActivityPlan.Visible = chkActivityPlan.Visible AndAlso chkActivityPlan.Checked

    End Sub

    Private Sub cbxCourse_ValueChanged(sender As Object, e As EventArgs) Handles cbxCourse.ValueChanged
        ' The module list follows the course, as in New.
        ComboLookup.LookupCourseModule(Me.cbxModule, Me.cbxCourse.Value)
        refreshActivityPlans()
    End Sub

    Private Sub cbxModule_ValueChanged(sender As Object, e As EventArgs) Handles cbxModule.ValueChanged
        refreshActivityPlans()
    End Sub

    Private Sub PDRCourse_DateChanged(sender As Object, e As EventArgs) Handles PDRCourse.DateChanged
        refreshActivityPlans()
    End Sub

    ''' <summary>
    ''' The activity plans offered are those of the chosen module within the course date range.
    ''' </summary>
    Private Sub refreshActivityPlans()
        Dim moduleID As Guid = Guid.Empty
        If cbxModule.Value IsNot Nothing AndAlso TypeOf cbxModule.Value Is Guid Then moduleID = CType(cbxModule.Value, Guid)
        ComboLookup.LookupActivityPlan(Me.cbxActivityPlan, Guid.Empty, Guid.Empty, moduleID, PDRCourse.FromDate, PDRCourse.ToDate, PDRCourse.ProvisionType)
    End Sub

#End Region

#Region "Pick lists"

    ''' <summary>
    ''' Moves the first selected item from one list view to the other.
    ''' </summary>
    Private Sub MoveSelected(ByVal lvFrom As UltraListView, ByVal lvTo As UltraListView)
        If lvFrom.SelectedItems IsNot Nothing Then
            If lvFrom.SelectedItems.Count > 0 Then
                Dim itm As UltraListViewItem = lvFrom.SelectedItems(0)
                lvFrom.Items.Remove(itm)
                lvTo.Items.Add(itm)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The items are copied out first so the source is not changed while it is enumerated.
    ''' </summary>
    Private Sub MoveAll(ByVal lvFrom As UltraListView, ByVal lvTo As UltraListView)
        Dim itms As New List(Of UltraListViewItem)
        For Each itm As UltraListViewItem In lvFrom.Items
            itms.Add(itm)
        Next
        lvFrom.Items.Clear()
        For Each itm As UltraListViewItem In itms
            lvTo.Items.Add(itm)
        Next
    End Sub

    Private Sub btnActivityAdd_Click(sender As Object, e As EventArgs) Handles btnActivityAdd.Click
        MoveSelected(lvAvailableGroups, lvSelectedGroups)
    End Sub

    Private Sub btnActivityAddAll_Click(sender As Object, e As EventArgs) Handles btnActivityAddAll.Click
        MoveAll(lvAvailableGroups, lvSelectedGroups)
    End Sub

    Private Sub btnActivityRemove_Click(sender As Object, e As EventArgs) Handles btnActivityRemove.Click
        MoveSelected(lvSelectedGroups, lvAvailableGroups)
    End Sub

    Private Sub btnActivityRemoveAll_Click(sender As Object, e As EventArgs) Handles btnActivityRemoveAll.Click
        MoveAll(lvSelectedGroups, lvAvailableGroups)
    End Sub

    Private Sub btnSubscriptionAdd_Click(sender As Object, e As EventArgs) Handles btnSubscriptionAdd.Click
        MoveSelected(lvAvailableSubscriptions, lvSelectedSubscriptions)
    End Sub

    Private Sub btnSubscriptionAddAll_Click(sender As Object, e As EventArgs) Handles btnSubscriptionAddAll.Click
        MoveAll(lvAvailableSubscriptions, lvSelectedSubscriptions)
    End Sub

    Private Sub btnSubscriptionRemove_Click(sender As Object, e As EventArgs) Handles btnSubscriptionRemove.Click
        MoveSelected(lvSelectedSubscriptions, lvAvailableSubscriptions)
    End Sub

    Private Sub btnSubscriptionRemoveAll_Click(sender As Object, e As EventArgs) Handles btnSubscriptionRemoveAll.Click
        MoveAll(lvSelectedSubscriptions, lvAvailableSubscriptions)
    End Sub

    Private Sub btnEventAdd_Click(sender As Object, e As EventArgs) Handles btnEventAdd.Click
        MoveSelected(lvAvailableEvents, lvSelectedEvents)
    End Sub

    Private Sub btnEventAddAll_Click(sender As Object, e As EventArgs) Handles btnEventAddAll.Click
        MoveAll(lvAvailableEvents, lvSelectedEvents)
    End Sub

    Private Sub btnEventRemove_Click(sender As Object, e As EventArgs) Handles btnEventRemove.Click
        MoveSelected(lvSelectedEvents, lvAvailableEvents)
    End Sub

    Private Sub btnEventRemoveAll_Click(sender As Object, e As EventArgs) Handles btnEventRemoveAll.Click
        MoveAll(lvSelectedEvents, lvAvailableEvents)
    End Sub

#End Region

#Region "Extract"

    ''' <summary>
    ''' Only the date ranges whose filter is in use are checked; the first that fails stops the
    ''' check.
    ''' </summary>
    Private Function validateExtractParameters() As Boolean
        If rdoRecordperActivity.Checked Then
            If Not PDRPerPupilActivity.ValidateDateRange Then Return False
        End If
        If rdoLessonNotRelevant.Checked = False Then
            If Not PDRSchoolLesson.ValidateDateRange Then Return False
        End If
        If rdoCentreNotRelevant.Checked = False Then
            If Not PDRCentreLessons.ValidateDateRange Then Return False
        End If
        If rdoGroupNotRelevant.Checked = False Then
            If Not PDRGroupMembership.ValidateDateRange Then Return False
        End If
        If rdoSubscriptionNotRelevant.Checked = False Then
            If Not pdrSubscriptionMembership.ValidateDateRange Then Return False
        End If
        If rdoEventNotRelevant.Checked = False Then
            If Not pdrEvents.ValidateDateRange Then Return False
        End If
        If rdoResourceNotRelevant.Checked = False Then
            If Not PDRHire.ValidateDateRange Then Return False
        End If
        If rdoTeacherSpecific.Checked Then
            If Not PDRTeacher.ValidateDateRange Then Return False
        End If
        If rdoAttendsACourse.Checked Then
            If Not PDRCourse.ValidateDateRange Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the extract parameters from the wizard's pages and returns the command text that the
    ''' data service builds from them, as the teacher and payer extracts do.
    ''' </summary>
    Private Function GetSQL() As String

        Dim dto As New dtoExtractPupilParameters
        dto.IncludeNotes = chkIncludeNotes.Checked
        dto.IncludeUserFields = chkIncludeUserFields.Checked

        ' Pupils page
        If rdoPupilAttendSchool.Checked Then dto.PupilSchool = cbxSchool.Value
        If rdoPupilAttendSchoolType.Checked Then dto.PupilSchoolType = cbxSchoolType.Value

        If rdoRecordperActivity.Checked Then
            dto.IncludePupilLessons = True
            dto.ActivityType = CStr(optRecords.Value)
            dto.LessonsFromDate = PDRPerPupilActivity.FromDate
            dto.LessonsToDate = PDRPerPupilActivity.ToDatePlusOne
            If PDRPerPupilActivity.ProvisionType <> Nothing Then dto.ProvisionType = PDRPerPupilActivity.ProvisionType
            Select Case CStr(optStarterLeaver.Value)
                Case "S" : dto.NewStartersOnly = True
                Case "L" : dto.LeaversOnly = True
            End Select
            If gbxIncludeInResults.Visible AndAlso rdoIncludeSpecified.Checked Then
                dto.IncludeAllItems = False
                For Each r As RecordSelect In recordList
                    If r.Selected Then dto.IncludeSpecificItems.Add(r.RecordId)
                Next
            Else
                dto.IncludeAllItems = True
            End If
        End If

        ' School year page: a pupil is in school year Y in the academic year starting in September
        ' of year A when born from 1 September of A - Y - 5 to 31 August of A - Y - 4.
        If gbxYear.Visible AndAlso cbxAcademicYears.Value IsNot Nothing AndAlso Not IsDBNull(cbxAcademicYears.Value) Then
            Dim A As Integer = CInt(cbxAcademicYears.Value)
            dto.AsAtAcademicYear = A
            Dim yFrom As Integer = -1
            Dim yTo As Integer = -1
            If rdoSchoolYearEqual.Checked OrElse rdoSchoolYearOlder.Checked OrElse rdoSchoolYearYounger.Checked Then
                Dim Y As Integer = CInt(Val(txtSchoolYear.Text))
                If rdoSchoolYearEqual.Checked Then
                    yFrom = Y : yTo = Y
                ElseIf rdoSchoolYearOlder.Checked Then
                    yFrom = Y + 1
                Else
                    yTo = Y - 1
                End If
            ElseIf rdoKS1.Checked Then
                yFrom = 1 : yTo = 2
            ElseIf rdoKS2.Checked Then
                yFrom = 3 : yTo = 6
            ElseIf rdoKS3.Checked Then
                yFrom = 7 : yTo = 9
            ElseIf rdoKS4.Checked Then
                yFrom = 10 : yTo = 11
            ElseIf rdoKS5.Checked Then
                yFrom = 12 : yTo = 13
            End If
            ' The oldest year gives the earliest birth date, the youngest the latest.
            If yTo >= 0 Then dto.DOBFromDate = New Date(A - yTo - 5, 9, 1)
            If yFrom >= 0 Then dto.DOBToDate = New Date(A - yFrom - 4, 8, 31)
        End If
        If rdoSchoolYearAdults.Checked Then dto.PupilAdult = True

        ' School lessons page
        If rdoLessonNotRelevant.Checked = False Then
            dto.SchoolLessonsFromDate = PDRSchoolLesson.FromDate
            dto.SchoolLessonsToDate = PDRSchoolLesson.ToDatePlusOne
            If PDRSchoolLesson.ProvisionType <> Nothing Then dto.SchoolLessonProvisionType = PDRSchoolLesson.ProvisionType
            If rdoLessonNotAttend.Checked Then
                dto.SchoolNotAttend = True
            ElseIf rdoLessonAny.Checked Then
                dto.SchoolLessonAttendsAny = True
            ElseIf rdoLessonActivity.Checked Then
                dto.SchoolLessonActivity = cbxLessonActivity.Value
            ElseIf rdoSchoolActivityType.Checked Then
                dto.SchoolLessonActivityType = CStr(cbxSchoolActivityType.Value)
            ElseIf rdoLessonSubject.Checked Then
                dto.SchoolLessonSubject = cbxLessonSubject.Value
            ElseIf rdoReceivesTuitionAtSchool.Checked Then
                dto.SchoolRecieveTuitionAt = cbxReceivesTuitionAtSchool.Value
            End If
        End If

        ' Centre lessons page
        If rdoCentreNotRelevant.Checked = False Then
            dto.CentreLessonsFromDate = PDRCentreLessons.FromDate
            dto.CentreLessonsToDate = PDRCentreLessons.ToDatePlusOne
            If PDRCentreLessons.ProvisionType <> Nothing Then dto.CentreLessonsProvisionType = PDRCentreLessons.ProvisionType
            If rdoCentreNotAttend.Checked Then
                dto.CentreNotAttend = True
            ElseIf rdoCentreAny.Checked Then
                dto.CentreAttendsAny = True
            ElseIf rdoCentreSpecific.Checked Then
                dto.CentreAttendSpecific = cbxCentre.Value
            ElseIf rdoCentreActivity.Checked Then
                dto.CentreActivity = cbxCentreActivity.Value
            ElseIf rdoCentreActivityType.Checked Then
                dto.CentreActivityType = CStr(cbxCentreActivityType.Value)
            ElseIf rdoCentreSubject.Checked Then
                dto.CentreSubject = cbxCentreSubject.Value
            End If
        End If

        ' Group page
        If rdoGroupNotRelevant.Checked = False Then
            dto.GroupMembershipFromDate = PDRGroupMembership.FromDate
            dto.GroupMembershipToDate = PDRGroupMembership.ToDatePlusOne
            If PDRGroupMembership.ProvisionType <> Nothing Then dto.GroupMembershipProvisionType = PDRGroupMembership.ProvisionType
            If rdoGroupNotAttend.Checked Then
                dto.GroupNotAttend = True
            ElseIf rdoGroupAny.Checked Then
                dto.GroupAttendsAny = True
            ElseIf rdoGroupSpecific.Checked Then
                For Each itm As UltraListViewItem In lvSelectedGroups.Items
                    dto.GroupAttendsSpecific.Add(Guid.Parse(itm.Key))
                Next
            End If
        End If

        ' Subscription page
        If rdoSubscriptionNotRelevant.Checked = False Then
            dto.SubscriptionMembershipFromDate = pdrSubscriptionMembership.FromDate
            dto.SubscriptionMembershipToDate = pdrSubscriptionMembership.ToDatePlusOne
            If pdrSubscriptionMembership.ProvisionType <> Nothing Then dto.SubscriptionMembershipProvisionType = pdrSubscriptionMembership.ProvisionType
            If rdoSubscriptionNotAttend.Checked Then
                dto.SubscriptionNotAttend = True
            ElseIf rdoSubscriptionAny.Checked Then
                dto.SubscriptionAttendsAny = True
            ElseIf rdoSubscriptionSpecific.Checked Then
                For Each itm As UltraListViewItem In lvSelectedSubscriptions.Items
                    dto.SubscriptionAttendsSpecific.Add(Guid.Parse(itm.Key))
                Next
            End If
        End If

        ' Event page
        If rdoEventNotRelevant.Checked = False Then
            dto.EventsFromDate = pdrEvents.FromDate
            dto.EventsToDate = pdrEvents.ToDatePlusOne
            If rdoEventNotAttend.Checked Then
                dto.EventNotAttend = True
            ElseIf rdoEventAny.Checked Then
                dto.EventAttendsAny = True
            ElseIf rdoEventSpecific.Checked Then
                For Each itm As UltraListViewItem In lvSelectedEvents.Items
                    dto.EventAttendsSpecific.Add(Guid.Parse(itm.Key))
                Next
            End If
        End If

        ' Hire page
        If rdoResourceNotRelevant.Checked = False Then
            dto.ResourceHireFromDate = PDRHire.FromDate
            dto.ResourceHireToDate = PDRHire.ToDatePlusOne
            If rdoResourceNoHire.Checked Then
                dto.ResourceNoHire = True
            ElseIf rdoResourceAny.Checked Then
                dto.ResourceHireAny = True
            ElseIf rdoResourceSpecific.Checked Then
                dto.ResourceHireSpecific = cbxResourceGroup.Value
            End If
        End If

        ' Teacher page
        If rdoTeacherSpecific.Checked Then
            dto.TeacherTaughtBy = cbxTeacher.Value
            dto.TeacherFromDate = PDRTeacher.FromDate
            dto.TeacherToDate = PDRTeacher.ToDatePlusOne
            If PDRTeacher.ProvisionType <> Nothing Then dto.TeacherProvisionType = PDRTeacher.ProvisionType
        End If

        ' Course page
        If rdoAttendsACourse.Checked Then
            dto.FilterByCourse = True
            If chkCourse.Checked Then dto.IncludeCourse = cbxCourse.Value
            If chkModule.Visible AndAlso chkModule.Checked Then dto.IncludeModule = cbxModule.Value
            If chkActivityPlan.Visible AndAlso chkActivityPlan.Checked Then dto.IncludeActivityPlan = cbxActivityPlan.Value
            dto.CourseLessonFromDate = PDRCourse.FromDate
            dto.CourseLessonToDate = PDRCourse.ToDatePlusOne
            If PDRCourse.ProvisionType <> Nothing Then dto.CourseLessonProvisionType = PDRCourse.ProvisionType
        End If

        Dim ret As dtoExtactResult
        Using svc As New Pupil(Common.ConnectionKey)
            ret = svc.GetPupilExtract(dto)
        End Using
        Return ret.CommandText

    End Function

#End Region

#Region "IExtract"

    Public Overloads Sub Display() Implements IExtract.Display
        Me.Show()
    End Sub

    Public Overloads Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String) Implements IExtract.Display
        Me.Display(DynamicMenuItem, MenuCaption, "")
    End Sub

    ''' <summary>
    ''' As the teacher extract: a menu item picks the output its menu type stands for.
    ''' </summary>
    Public Overloads Sub Display(DynamicMenuItem As DynamicMenuItem, MenuCaption As String, Options As String) Implements IExtract.Display
        If DynamicMenuItem IsNot Nothing Then
            Me.DynamicMenuItem = DynamicMenuItem
            Me.MenuCaption = MenuCaption
            Select Case DynamicMenuItem.DynamicMenuType
                Case DynamicMenuItem.DynamicMenuTypeEnum.Write, DynamicMenuItem.DynamicMenuTypeEnum.WriteTransition
                    rdoWrite.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.Label, DynamicMenuItem.DynamicMenuTypeEnum.LabelTransition
                    rdoProduceLabels.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.EMail
                    rdoEmail.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.SMS
                    rdoSendSMS.Checked = True
                Case DynamicMenuItem.DynamicMenuTypeEnum.MailMerge, DynamicMenuItem.DynamicMenuTypeEnum.MailMergeTransition
                    rdoMailMerge.Checked = True
            End Select
        End If
        Me.Show()
    End Sub

#End Region

End Class
