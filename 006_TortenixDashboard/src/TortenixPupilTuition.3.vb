' Drives the tuition tab of a pupil record: it finishes tuitions through a finish-date dialog,
' copies lesson-plan edits forward to later provisions, counts attendance and sets billing icons
' and display modes. EnterFinishDate finds the tuition and detail that own a provision, works out
' a default end date from the activity plan and opens frmPupilFinish. That form's
' PupilFinishDateEntered event comes back to PupilFinishConfirmed, which stores the finish date
' and rebinds the child grids. Most handlers read dgTuition.ActiveRow, because refreshPupilTuition
' binds dgLessonPlanDetail and dgPupilBillingPeriod from it. Edits are reported through
' modified(), and grid writes made in code sit between removehandlers and addhandlers.
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class TortenixPupilTuition
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Finds the tuition whose details include the provision's PupilTuitionDetail key, picks a
    ''' suggested end date, and opens the finish dialog only if that tuition has no finish date yet.
    ''' </summary>
    Private Sub EnterFinishDate(ByVal tblPupilProvision As DataObject.Models.tblPupilProvision)

        Dim Detail As DataObject.Models.tblPupilTuitionDetail = Nothing
        Dim tblPupilTuition As DataObject.Models.tblPupilTuition = Nothing

        'Before they leave
        For Each PupilTuition As DataObject.Models.tblPupilTuition In m_tblPupilTuitionList

            For Each PupilTuitionDetail As DataObject.Models.tblPupilTuitionDetail In PupilTuition.tblPupilTuitionDetails

                If PupilTuitionDetail.PupilTuitionDetail = tblPupilProvision.PupilTuitionDetail Then
                    Detail = PupilTuitionDetail
                    tblPupilTuition = PupilTuition
                    Exit For
                End If

            Next

            ' The Exit For inside the detail loop leaves only that inner loop, so this check is
            ' what stops the tuition scan at the first match.
            If tblPupilTuition Is Nothing = False Then
                Exit For
            End If

        Next

        If tblPupilTuition Is Nothing = False AndAlso Detail Is Nothing = False Then
            ' A new form instance is made on each call, so the handler added below is attached to
            ' that fresh instance.
            frmPupilFinish = New frmPupilFinish()

            ' Fallback end date of today plus one year, with an empty description, kept when
            ' neither the matching provision nor a latest provision is found.
            Dim endDate As Date = Now.Date.AddYears(1)

            Dim EndDateDsc As String = ""

            Dim tblActivityPlan As New DataObject.Models.tblActivityPlan
            Using ds As New Schedule(Tortenix.CoreV4.Common.ConnectionKey)
                tblActivityPlan = ds.GetActivityPlan(tblPupilProvision.ActivityPlan)
            End Using

            ' Matches on the Provision key; FirstOrDefault gives Nothing when the plan no longer
            ' holds that provision.
            Dim tblProvision As DataObject.Models.tblProvision = tblActivityPlan.tblProvisions.Where(Function(c) c.Provision = tblPupilProvision.Provision).FirstOrDefault

            If tblProvision Is Nothing Then
                'Abnormal Situation - Try to get the latest provision
                Dim tblProvision_Latest As DataObject.Models.tblProvision = tblActivityPlan.getLatesttblProvision
                ' When the plan has no latest provision either, the one-year default and empty
                ' description stay in place.
                If tblProvision_Latest Is Nothing = False Then
                    endDate = tblProvision_Latest.EndDate
                    EndDateDsc = tblProvision_Latest.ProvisionDsc
                End If
            Else
                endDate = tblProvision.EndDate
                EndDateDsc = tblProvision.ProvisionDsc
            End If

            ' Keeps the end date after the start: if the tuition starts on day 10 and the
            ' provision ended on day 5, the end date becomes day 11.
            If endDate <= tblPupilTuition.StartDate Then
                endDate = tblPupilTuition.StartDate.AddDays(1)
            End If

            ' When a finish date already exists, nothing is shown, even though the plan has
            ' already been loaded above.
            If tblPupilTuition.FinishDate Is Nothing Then
                AddHandler frmPupilFinish.PupilFinishDateEntered, AddressOf PupilFinishConfirmed
                Call frmPupilFinish.Display(tblPupilTuition.PupilTuitionID, tblPupilTuition.StartDate, _
                m_tblPupil.tblContact.FirstName + " " + m_tblPupil.tblContact.LastName, Detail.VenueDsc, tblPupilTuition.StartDate, endDate, EndDateDsc, "T")
            End If
        End If

    End Sub

    Private Sub modifiedCallback()
        modified()
    End Sub

    ''' <summary>
    ''' Handles the list sent back by the finish dialog; one PupilTuition data object serves every
    ''' entry, and entries whose RecordId matches no tuition row are skipped without error.
    ''' </summary>
    Private Sub PupilFinishConfirmed(ByVal pupilFinishList As List(Of frmPupilFinish.PupilFinish))
        Using ds As New PupilTuition(Tortenix.CoreV4.Common.ConnectionKey)

            For Each pupilFinish As frmPupilFinish.PupilFinish In pupilFinishList

                'find the pupil tuition
                Dim tblPupilTuition As DataObject.Models.tblPupilTuition = Nothing

                ' GetAllNonGroupByRows returns the data rows under any grouping, so a tuition is
                ' found even when the grid is grouped.
                Dim rows() As UltraGridRow = dgTuition.Rows.GetAllNonGroupByRows()

                For Each row As UltraGridRow In rows
                    Dim PupilTuitionId As Guid = row.Cells("PupilTuitionId").Value

                    If PupilTuitionId = pupilFinish.RecordId Then
                        tblPupilTuition = row.ListObject
                        ' LeaveReason becomes editable on the row once it is being finished.
                        row.Cells("LeaveReason").Activation = Activation.AllowEdit
                        Exit For
                    End If

                Next

                If tblPupilTuition Is Nothing = False Then

                    ' Stores the finish date and leave reason, passing the shared venue and
                    ' tuition lists, then rebinds the child grids from whichever tuition row is
                    ' active.
                    Call ds.SetFinishDate(pupilFinish.FinishDate, pupilFinish.LeaveReason, tblPupilTuition, Nothing, m_tblDiaryVenueList, m_tblPupilTuitionList)
                    Call refreshPupilTuition()

                    ' The tuition now has a finish date, so the Remove Finish Date tool is
                    ' offered.
                    ContainerToolBarManager.Tools("Tuition_RemoveFinishDate").SharedProps.Visible = True
                    Call modified()
                End If

            Next
        End Using

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only once attached with AddHandler. For six provision
    ''' columns it copies the new value to later provisions of the active tuition; Attendance edits
    ''' are ignored, and all other columns and bands only mark the record modified.
    ''' </summary>
    Private Sub dgLessonPlanDetail_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)

        Select Case e.Cell.Band.Key
            Case "tblPupilProvision"

                Select Case e.Cell.Column.Key
                    Case "TeachingGroup", "Assessment", "Subject", "Duration", "StartTime", "LessonType"

                        'Set the following occurrences onwards (but not this provision or before)

                        If dgTuition.ActiveRow.IsDataRow Then

                            ' The owner is taken from dgTuition's active row, not the edited row's
                            ' parent; this holds because refreshPupilTuition binds this grid to
                            ' that tuition's provisions.
                            Dim tblPupilTuition As DataObject.Models.tblPupilTuition = DirectCast(dgTuition.ActiveRow.ListObject, DataObject.Models.tblPupilTuition)
                            Dim tblPupilProvisionUpdate As DataObject.Models.tblPupilProvision = DirectCast(e.Cell.Row.ListObject, DataObject.Models.tblPupilProvision)

                            'Go through all of the provisions for this pupil tuition
                            For Each tblPupilTuitionDetail As DataObject.Models.tblPupilTuitionDetail In tblPupilTuition.tblPupilTuitionDetails

                                For Each tblPupilProvision As DataObject.Models.tblPupilProvision In tblPupilTuitionDetail.tblPupilProvisions

                                    ' Strictly later only: the edited provision, earlier ones and
                                    ' any sharing its FromDate keep their values, so with
                                    ' FromDates 1, 2 and 3 an edit on 2 reaches only 3.
                                    If tblPupilProvisionUpdate.FromDate < tblPupilProvision.FromDate Then

                                        Select Case e.Cell.Column.Key
                                            Case "TeachingGroup"
                                                tblPupilProvision.TeachingGroup = tblPupilProvisionUpdate.TeachingGroup
                                            Case "Assessment"
                                                tblPupilProvision.Assessment = tblPupilProvisionUpdate.Assessment
                                            Case "Subject"
                                                tblPupilProvision.Subject = tblPupilProvisionUpdate.Subject
                                            Case "Duration"
                                                tblPupilProvision.Duration = tblPupilProvisionUpdate.Duration
                                            ' The StartTime column is stored in the Offset
                                            ' property, so Offset is what gets copied.
                                            Case "StartTime"
                                                tblPupilProvision.Offset = tblPupilProvisionUpdate.Offset
                                            Case "LessonType"
                                                tblPupilProvision.LessonType = tblPupilProvisionUpdate.LessonType
                                        End Select

                                    End If

                                Next

                            Next

                            ' Marked modified only when the active tuition row is a data row;
                            ' otherwise the edit is not reported.
                            Call modified()

                        End If

                    ' Attendance cells are not reported here; attendance changes arrive through
                    ' the cell button and AttendanceUpdated.
                    Case "Attendance"

                    Case Else
                        Call modified()
                End Select

            Case Else
                Call modified()
        End Select

    End Sub

    ''' <summary>
    ''' Moves activation from a group-by row to its first child, so the active row is a data row
    ''' whose ListObject is a provision, which AttendanceUpdated casts.
    ''' </summary>
    Private Sub dgLessonPlanDetail_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgLessonPlanDetail.AfterRowActivate

        If dgLessonPlanDetail.ActiveRow IsNot Nothing Then
            If dgLessonPlanDetail.ActiveRow.IsGroupByRow Then
                dgLessonPlanDetail.ActiveRow.GetChild(0).Activate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the chosen payer to the active billing period row: the name is title, first and last
    ''' name joined by single spaces, and the lookup ID goes to the Debtor cell.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(PupilLKItem As DataObject.dtoPupilLookup, PupilPayerLKItem As DataObject.dtoDebtorLookup)

        If PupilPayerLKItem Is Nothing = False Then
            If dgTuition.ActiveRow IsNot Nothing Then
                dgPupilBillingPeriod.ActiveRow.Cells("PayerName").Value = PupilPayerLKItem.ContactTitle + " " + PupilPayerLKItem.ContactFirstName + " " + PupilPayerLKItem.ContactLastName
                dgPupilBillingPeriod.ActiveRow.Cells("Debtor").Value = PupilPayerLKItem.ID
                Call modified()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The Attendance button opens a modal attendance form for the row's provision;
    ''' AttendanceUpdated is attached to that form, which is disposed once the dialog closes.
    ''' </summary>
    Private Sub dgLessonPlanDetail_ClickCellButton(sender As Object, e As CellEventArgs) Handles dgLessonPlanDetail.ClickCellButton

        Select Case e.Cell.Column.Key

            Case "Attendance"

                Dim tblPupilProvision As DataObject.Models.tblPupilProvision = DirectCast(e.Cell.Row.ListObject, DataObject.Models.tblPupilProvision)
                Dim tblPupilTuitionDetail As DataObject.Models.tblPupilTuitionDetail = tblPupilProvision.tblPupilTuitionDetail
                Dim tblPupilTuition As DataObject.Models.tblPupilTuition = tblPupilTuitionDetail.tblPupilTuition

                Dim ActivityPlanDsc As String = tblPupilTuitionDetail.ActivityPlanDsc
                Dim VenueDsc As String = tblPupilTuitionDetail.VenueDsc
                Dim ProvisionDsc As String = tblPupilProvision.ProvisionDsc

                Using frm As New frmPupilAttendance(tblPupilProvision, ActivityPlanDsc, VenueDsc, ProvisionDsc)
                    AddHandler frm.AttendanceUpdated, AddressOf AttendanceUpdated
                    frm.ShowDialog()
                End Using

        End Select

    End Sub

    ''' <summary>
    ''' Parameters are untyped, so member access is late-bound. Returns False when another entry in
    ''' the list has the same SessionNo and a higher SessionMakeUpNo, so only the highest make-up of
    ''' each session counts: with SessionNo 3 at make-ups 0 and 1, only make-up 1 returns True. An
    ''' entry compared with itself never counts, as its make-up number is not greater.
    ''' </summary>
    Public Function lessonThatTookPlace(tblPupilAttendance, tblPupilAttendanceList) As Boolean

        For Each tblPupilAttendanceIterate In tblPupilAttendanceList
            If tblPupilAttendanceIterate.tblDiaryVenue.SessionMakeUpNo > tblPupilAttendance.tblDiaryVenue.SessionMakeUpNo And tblPupilAttendanceIterate.tblDiaryVenue.SessionNo = tblPupilAttendance.tblDiaryVenue.SessionNo Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Recounts attended sessions for the provision on the active lesson plan row and rewrites its
    ''' attendance text; the row that opened the dialog must still be active, because the result
    ''' goes to that row.
    ''' </summary>
    Private Sub AttendanceUpdated(ByVal tblPupilAttendanceList As List(Of DataObject.Models.tblPupilAttendance))

        Dim registers As List(Of DataObject.dtoRegisterKeyLookup)

        Using ds As New RegisterKey(Tortenix.CoreV4.Common.ConnectionKey)
            registers = ds.RegisterKeyLookup(True)
        End Using

        Dim tblPupilProvision As DataObject.Models.tblPupilProvision = DirectCast(dgLessonPlanDetail.ActiveRow.ListObject, DataObject.Models.tblPupilProvision)

        Dim SessionsAttended As Integer = 0

        For Each tblPupilAttendance As DataObject.Models.tblPupilAttendance In tblPupilAttendanceList
            If lessonThatTookPlace(tblPupilAttendance, tblPupilAttendanceList) Then
                ' An attendance counts when it has no register key or its key is in the fetched
                ' register list.
                If tblPupilAttendance.RegisterKey Is Nothing OrElse registers.Any(Function(c) c.Id = tblPupilAttendance.RegisterKey) Then
                    SessionsAttended += 1
                End If
            End If
        Next

        tblPupilProvision.SessionsAttended = SessionsAttended

        Dim attendance As Decimal = 0

        If tblPupilProvision.SessionCount > 0 Then
            ' The percentage is rounded to two places: 2 of 3 gives 66.67, shown as "2 of 3
            ' (66.67%)"; when SessionCount is zero the division is skipped and 0 is shown.
            attendance = Math.Round(tblPupilProvision.SessionsAttended / tblPupilProvision.SessionCount * 100, 2)
        End If

        dgLessonPlanDetail.ActiveRow.Cells("attendance").Value = String.Format("{0} of {1} ({2}%)", tblPupilProvision.SessionsAttended, tblPupilProvision.SessionCount, attendance)

    End Sub

    ''' <summary>
    ''' For each provision data row that the filter keeps, the handlers are detached and attached
    ''' again.
    ''' </summary>
    Private Sub dgLessonPlanDetail_FilterRow(sender As Object, e As UltraWinGrid.FilterRowEventArgs) Handles dgLessonPlanDetail.FilterRow
        If e.RowFilteredOut = False Then
            If e.Row.Band.Key = "tblPupilProvision" AndAlso e.Row.IsGroupByRow = False Then
                Call removehandlers()
                Call addhandlers()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the BillingIndicator icon and tooltip of the given row from the first detail of the
    ''' active tuition, not from the row's own data, so every row refreshed in one pass gets the
    ''' same icon.
    ''' </summary>
    Private Sub refreshPupilProvisionRowSummaries(row As UltraWinGrid.UltraGridRow)

        If dgTuition.ActiveRow IsNot Nothing AndAlso dgTuition.ActiveRow.IsDataRow Then

            Dim tblPupilTuition As DataObject.Models.tblPupilTuition = dgTuition.ActiveRow.ListObject

            ' The count converts to Boolean, so any nonzero number of details is True.
            If tblPupilTuition.tblPupilTuitionDetails.Count Then

                Dim tblPupilTuitionDetail As DataObject.Models.tblPupilTuitionDetail = tblPupilTuition.tblPupilTuitionDetails(0)

                'billing Indicator
                If tblPupilTuitionDetail.tblPupilProvisions.Count > 0 AndAlso tblPupilTuitionDetail.StartDate > tblPupilTuitionDetail.tblPupilProvisions(0).FromDate AndAlso tblPupilTuitionDetail.TransferredFrom IsNot Nothing AndAlso tblPupilTuitionDetail.TransferredFrom <> Guid.Empty Then
                    'Guid? means this pupil tuition/activity is a continuing activity that used to be in a different venue
                    If tblPupilTuitionDetail.ParentalBilled Then
                        row.Cells("BillingIndicator").Value = My.Resources.ProgressPupil16
                        row.Cells("BillingIndicator").ToolTipText = "Parent Billed Lesson"
                    Else
                        row.Cells("BillingIndicator").Value = My.Resources.ExtractSchool16
                        row.Cells("BillingIndicator").ToolTipText = "School Billed Lesson"
                    End If
                Else
                    'Guid is empty means...normal
                    If tblPupilTuitionDetail.ParentalBilled Then
                        row.Cells("BillingIndicator").Value = My.Resources.PupilPayerIndividual16
                        row.Cells("BillingIndicator").ToolTipText = "Parent Billed Lesson"
                    Else
                        row.Cells("BillingIndicator").Value = My.Resources.School16
                        row.Cells("BillingIndicator").ToolTipText = "School Billed Lesson"
                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Applies the two view flags to the active tuition: m_ShowPupilBIlling swaps the lesson plan
    ''' grid for the billing grid and hides four teaching columns, and m_ShowPupilTuitionDetail
    ''' collapses or shows the lower panel and its ribbon group. Each flag also sets its tool's
    ''' caption.
    ''' </summary>
    Private Sub refreshTuitionDisplayMode()

        If dgTuition.ActiveRow IsNot Nothing AndAlso dgTuition.ActiveRow.IsDataRow Then

            Dim tblPupilTuition As DataObject.Models.tblPupilTuition = dgTuition.ActiveRow.ListObject

            ' Reloads the billing period lookup into the combo each time the mode is refreshed.
            ComboLookup.LookupBillingPeriod(cbxBillingPeriod)

            dgLessonPlanDetail.Visible = m_ShowPupilBIlling = False
            dgPupilBillingPeriod.Visible = m_ShowPupilBIlling

            SplitContainer1.Panel2Collapsed = m_ShowPupilTuitionDetail = False
            ContainerToolBarManager.Ribbon.Tabs("Tuition").Groups("Tuition_LessonPlanDetail").Visible = m_ShowPupilTuitionDetail

            If m_ShowPupilTuitionDetail Then
                ContainerToolBarManager.Tools("Tuition_ShowTuitionDetail").SharedProps.Caption = "Hide Tuition Detail"
            Else
                ContainerToolBarManager.Tools("Tuition_ShowTuitionDetail").SharedProps.Caption = "Show Tuition Detail"
            End If

            dgLessonPlanDetail.DisplayLayout.Bands(0).Columns("LatestTeachers").Hidden = m_ShowPupilBIlling
            dgLessonPlanDetail.DisplayLayout.Bands(0).Columns("Subject").Hidden = m_ShowPupilBIlling
            dgLessonPlanDetail.DisplayLayout.Bands(0).Columns("TeachingGroup").Hidden = m_ShowPupilBIlling
            dgLessonPlanDetail.DisplayLayout.Bands(0).Columns("Assessment").Hidden = m_ShowPupilBIlling

            If m_ShowPupilBIlling Then
                ContainerToolBarManager.Tools("Tuition_ShowBilling").SharedProps.Caption = "Show Detail"
            Else
                ContainerToolBarManager.Tools("Tuition_ShowBilling").SharedProps.Caption = "Show Billing"
            End If


        End If

        ' Runs even with no active data row; in that case the summary refresh writes nothing to
        ' the rows.
        removehandlers()

        ' Only rows that the filter keeps are refreshed, and these writes happen while the
        ' handlers are detached.
        For Each rowProvision As UltraGridRow In dgPupilBillingPeriod.Rows.GetFilteredInNonGroupByRows

            refreshPupilProvisionRowSummaries(rowProvision)

        Next

        addhandlers()

    End Sub

    ''' <summary>
    ''' Only these four tuition columns mark the record modified; edits to other columns are not
    ''' reported.
    ''' </summary>
    Private Sub dgTuition_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)

        Select Case e.Cell.Column.Key

            Case "StartDate", "Notes", "StartAssessment", "LeaveReason"
                Call modified()

        End Select

    End Sub

    ''' <summary>
    ''' Shows exactly one of the Remove and Enter Finish Date tools, depending on whether the
    ''' tuition has a finish date, then rebinds the child grids.
    ''' </summary>
    Private Sub dgTuition_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgTuition.AfterRowActivate

        Try


            If dgTuition.ActiveRow.IsDataRow Then

                Dim tblPupilTuition As DataObject.Models.tblPupilTuition = dgTuition.ActiveRow.ListObject
                If tblPupilTuition.FinishDate IsNot Nothing Then
                    ContainerToolBarManager.Tools("Tuition_RemoveFinishDate").SharedProps.Visible = True
                    ContainerToolBarManager.Tools("Tuition_EnterFinishDate").SharedProps.Visible = False
                Else
                    ContainerToolBarManager.Tools("Tuition_RemoveFinishDate").SharedProps.Visible = False
                    ContainerToolBarManager.Tools("Tuition_EnterFinishDate").SharedProps.Visible = True
                End If

                Call refreshPupilTuition()

            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Shows the provisions and billing periods of the active tuition row.
    ''' </summary>
    Private Sub refreshPupilTuition()
        ' Group-by rows carry no tblPupilTuition, so they leave the current bindings unchanged.
        If Me.dgTuition.ActiveRow Is Nothing OrElse Not TypeOf Me.dgTuition.ActiveRow.ListObject Is DataObject.Models.tblPupilTuition Then Exit Sub
        Dim tblPupilTuition As DataObject.Models.tblPupilTuition = DirectCast(Me.dgTuition.ActiveRow.ListObject, DataObject.Models.tblPupilTuition)
        ' Provisions of all details are flattened and sorted by FromDate into a new list, so the
        ' lesson grid shows one date-ordered sequence across details.
        Me.bsPupilProvision.DataSource = tblPupilTuition.tblPupilTuitionDetails.SelectMany(Function(O) O.tblPupilProvisions).OrderBy(Function(O) O.FromDate).ToList
        Me.bsPupilBillingPeriod.DataSource = tblPupilTuition.tblPupilBillingPeriods
    End Sub

    ''' <summary>
    ''' Has no Handles clause; every cell edit in the billing period grid marks the record modified.
    ''' </summary>
    Private Sub dgPupilBillingPeriod_AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        Call modified()
    End Sub

End Class
