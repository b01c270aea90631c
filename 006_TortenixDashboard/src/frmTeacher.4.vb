' Handles the teacher record card's ribbon commands, its lazily loaded tabs and its save path.
' Ribbon clicks go first to the embedded controls, and only then to the card's own cases for
' activities, pay scales, qualifications, contact lists and timesheets. Every edit sets Modified,
' and the edited rows stay in tblTeacher's child collections until UpdateOK saves them. The
' Displayed flags record which tabs were loaded, and UpdateOK saves only those tabs' controls.
' m_tblContactlistmembers holds the result of AddMember until UpdateOK passes it to
' UpdateContactLists.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Models


Partial Public Class frmTeacher
    Inherits frmRecordCardBase

    ''' <summary>
    ''' Returns True when some handler here or in a child control has taken the click, and False for
    ''' keys nobody handles. It also returns False when an add or a timesheet request is aborted.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean


        ' Child controls are asked in a fixed order, and the first one to return True ends the
        ' search. The schedule, correspondence and payment controls can be Nothing, so they are
        ' checked before they are called.
        If TortenixSchedule1 IsNot Nothing Then
            If TortenixSchedule1.RibbonToolClick(e, False) Then
                Return True
            End If
        End If
        If Me.TortenixEvents1.RibbonToolClick(e) Then
            Return True
        End If

        ' TortenixContactActivity is created only by ShowCorrespondence, so it stays Nothing until
        ' the Correspondence tab has been shown.
        If Me.TortenixContactActivity IsNot Nothing Then
            If Me.TortenixContactActivity.RibbonToolClick(e) Then
                Return True
            End If
        End If

        If Me.TortenixRichTextEditor1.RibbonToolClick(e) Then Return True
        If Me.htmlBio.RibbonToolClick(e) Then Return True

        If Me.TortenixResourceHireLoan1.RibbonToolClick(e) Then Return True

        If Me.TortenixUserAccess.RibbonToolClick(e) Then Return True

        If Me.TortenixTeacherPayment IsNot Nothing Then
            If Me.TortenixTeacherPayment.RibbonToolClick(e) Then Return True
        End If

        Select Case e.Tool.Key
            Case "Activity_AddActivity"
                Dim curActivity As Guid = Guid.Empty


                ' Activities is cloned, so reading from the copy leaves the card's own list
                ' untouched.
                If Activities Is Nothing Then
                    CoreFunctions.ShowErrorMessage("No Activitiy types available ", "No activity types defined.")
                    Return False
                End If
                Dim avail = DirectCast(Activities.Clone(), ArrayList)


                ' A new activity always takes the first available type; an empty list means every
                ' type is in use and the add is refused.
                If avail.Count <> 0 Then
                    curActivity = CType(avail(0), Guid)

                    Dim sh As tblTeacherActivity = New tblTeacherActivity()

                    sh.Activity = curActivity
                    ' The next sequence number is one more than the highest in the collection,
                    ' deleted rows included. For sequences 1, 2, 3 the new row gets 4; with no
                    ' rows it gets 1.
                    Dim nextsequence As Integer = 0
                    For Each s As tblTeacherActivity In tblTeacher.tblTeacherActivities
                        If s.SequenceNo > nextsequence Then
                            nextsequence = s.SequenceNo
                        End If
                    Next
                    sh.SequenceNo = CShort(nextsequence + 1)
                    ' Both assessment bounds default to the first entry of the lookup, so the
                    ' lookup must return at least one row.
                    Using tAssessment As New Assessment(CoreV4.Common.ConnectionKey)
                        sh.FromAssessment = tAssessment.AssessmentLookup(False)(0).ID
                        sh.ToAssessment = tAssessment.AssessmentLookup(False)(0).ID
                    End Using

                    tblTeacher.tblTeacherActivities.Add(sh)
                    Modified = True
                    ' The binding source and grid are re-pointed at the collection so the added
                    ' row appears.
                    bsTeacherActivities.DataSource = tblTeacher.tblTeacherActivities
                    dgActivities.DataSource = bsTeacherActivities
                    dgActivities.DataBind()

                Else
                    CoreFunctions.ShowErrorMessage("All Activities types have been assigned, activities creation aborted.  ", "All Activities have been assigned")
                    Return False
                End If

                Return True


            Case "Activity_RemoveActivity"
                If dgActivities.ActiveRow IsNot Nothing Then
                    Dim prevActivity As Guid = Guid.Empty

                    ' A nonzero selected-row count converts to True here.
                    If dgActivities.Selected.Rows.Count Then
                        prevActivity = CType(dgActivities.Selected.Rows(0).Cells("TeacherActivity").Value, Guid)
                    ElseIf dgActivities.ActiveCell IsNot Nothing Then
                        prevActivity = CType(dgActivities.ActiveCell.Row.Cells("TeacherActivity").Value, Guid)
                    ElseIf dgActivities.ActiveRow IsNot Nothing Then
                        prevActivity = CType(dgActivities.ActiveRow.Cells("TeacherActivity").Value, Guid)
                    End If

                    ' The row is marked deleted, not removed, so it stays in
                    ' tblTeacher.tblTeacherActivities for the save to process.
                    Dim activity As tblTeacherActivity = CType(dgActivities.ActiveRow.ListObject, tblTeacherActivity)
                    activity.MarkAllAsDeleted()

                    bsTeacherActivities.DataSource = tblTeacher.tblTeacherActivities


                    dgActivities.DataSource = bsTeacherActivities
                    dgActivities.DataBind()
                    ' Rows after the removed one close the gap. Removing sequence 2 from 1, 2, 3,
                    ' 4 turns 3 into 2 and 4 into 3; the deleted row keeps its own number.
                    For Each activity1 As tblTeacherActivity In tblTeacher.tblTeacherActivities
                        If activity1.SequenceNo > activity.SequenceNo Then
                            activity1.SequenceNo -= 1S
                        End If
                    Next

                    Modified = True

                    Return True

                Else
                    Return True
                End If
            Case "Activity_MoveUp"
                ' With one row or none there is nothing to reorder, and the click is still treated
                ' as handled.
                If dgActivities.Rows.Count > 1 Then
                    Dim curSkill As Guid = Guid.Empty

                    If dgActivities.ActiveCell IsNot Nothing Then
                        curSkill = CType(dgActivities.ActiveCell.Row.Cells("TeacherActivity").Value, Guid)
                    ElseIf dgActivities.ActiveRow IsNot Nothing Then
                        curSkill = CType(dgActivities.ActiveRow.Cells("TeacherActivity").Value, Guid)
                    End If

                    If curSkill <> Guid.Empty Then
                        Dim curact As tblTeacherActivity = New tblTeacherActivity()

                        Dim bl As List(Of tblTeacherActivity) = New List(Of tblTeacherActivity)
                        Dim num As Integer = 1

                        ' Builds bl in ascending SequenceNo order by asking, for each number from
                        ' 1 to the row count, which rows carry it. Rows numbered 0 or above the
                        ' count are left out, and rows sharing a number are all added.
                        For Each skl As tblTeacherActivity In m_tblTeacher.tblTeacherActivities
                            For Each skl1 As tblTeacherActivity In m_tblTeacher.tblTeacherActivities
                                If skl1.SequenceNo = num Then
                                    bl.Add(skl1)
                                End If
                            Next
                            num = num + 1
                        Next

                        Dim nm As Integer = 0
                        For Each skl As tblTeacherActivity In bl
                            ' The row is swapped with its predecessor in bl unless its SequenceNo
                            ' is 1. For A1, B2, C3, moving C finds it at index 2 and gives A, C,
                            ' B.
                            If skl.TeacherActivity = curSkill And skl.SequenceNo <> 1 Then
                                curact = bl(nm - 1)

                                bl(nm - 1) = bl(nm)
                                bl(nm) = curact
                                Exit For
                            End If
                            nm = nm + 1
                        Next

                        ' Renumbering bl from 1 writes the new order back into the rows and also
                        ' closes any gaps. After the swap above, C becomes 2 and B becomes 3.
                        Dim index As Integer = 1
                        For Each sl As tblTeacherActivity In bl
                            sl.SequenceNo = CShort(index)
                            index = index + 1

                        Next


                        ' The grid is bound to the reordered list bl, not to the teacher's
                        ' collection, so it shows rows in their new order.
                        bsTeacherActivities.DataSource = bl
                        dgActivities.DataSource = bsTeacherActivities

                    End If
                    ' The rebind and Modified run even when no current row was found.
                    dgActivities.DataBind()
                    Modified = True


                    Return True

                Else
                    Return True
                End If

            Case "Activity_MoveDown"
                If dgActivities.Rows.Count > 1 Then
                    Dim wez As Guid = Guid.Empty

                    If dgActivities.ActiveCell IsNot Nothing Then
                        wez = CType(dgActivities.ActiveCell.Row.Cells("TeacherActivity").Value, Guid)
                    ElseIf dgActivities.ActiveRow IsNot Nothing Then
                        wez = CType(dgActivities.ActiveRow.Cells("TeacherActivity").Value, Guid)
                    End If

                    Dim curQ As tblTeacherActivity = New tblTeacherActivity()

                    Dim gl As List(Of tblTeacherActivity) = New List(Of tblTeacherActivity)
                    Dim nm As Integer = 1


                    ' Builds gl in sequence order, the same way as the move-up case.
                    For Each qz As tblTeacherActivity In m_tblTeacher.tblTeacherActivities
                        For Each qz1 As tblTeacherActivity In m_tblTeacher.tblTeacherActivities
                            If qz1.SequenceNo = nm Then
                                gl.Add(qz1)
                            End If
                        Next
                        nm = nm + 1
                    Next

                    Dim nc As Integer = 0
                    For Each q As tblTeacherActivity In gl
                        ' The row swaps with the next one only if it is not already last. Moving A
                        ' in A, B, C gives B, A, C, which renumbers to B1, A2.
                        If q.TeacherActivity = wez AndAlso nc < gl.Count - 1 AndAlso gl.Count > 1 Then
                            curQ = gl(nc + 1)
                            gl(nc + 1) = gl(nc)
                            gl(nc) = curQ
                            Exit For
                        End If
                        nc += 1
                    Next

                    ' Renumbering runs even when nothing moved, so the sequences are still
                    ' compacted to 1..gl.Count.
                    Dim index As Integer = 1
                    For Each sl As tblTeacherActivity In gl
                        sl.SequenceNo = CShort(index)
                        index += 1
                    Next

                    bsTeacherActivities.DataSource = gl

                    dgActivities.DataSource = bsTeacherActivities
                    dgActivities.DataBind()
                    Modified = True


                    Return True

                Else
                    Return True
                End If


            Case "PayScale_AddPayScale"

                ' first check to see if there is a grade for this effective date.  there can only be one for each effective date.


                For Each ps As tblTeacherPayScale In tblTeacher.tblTeacherPayScales
                    ' Rows already marked deleted don't block a new pay scale on their date.
                    If ps.ChangeTracker.State <> ObjectState.Deleted Then
                        If ps.EffectiveDate = dtpPayScaleEffectiveDate.Value Then
                            CoreFunctions.ShowInformation("A PayScale for this date already exists", "Add New Pay Scale")
                            ' A duplicate date still counts as handled, so True is returned after
                            ' the message.
                            Return True
                        End If
                    End If
                Next

                Dim pay As New tblTeacherPayScale()
                pay.TeacherID = tblTeacher.TeacherID
                pay.EffectiveDate = dtpPayScaleEffectiveDate.Value
                ' The new row defaults to the pay scale in the combo's first row and point 0, so
                ' the combo must hold at least one row.
                pay.PayScale = CType(cbxPayScale.Rows(0).ListObject.ID, Guid)
                pay.PayScalePoint = 0
                tblTeacher.tblTeacherPayScales.Add(pay)

                dgPayScales.DataBind()

                ' Makes the last grid row active, which is where the appended row is expected to
                ' appear.
                dgPayScales.ActiveRow = dgPayScales.Rows(dgPayScales.Rows.Count - 1)


                Modified = True
                Return True

            Case "PayScale_RemovePayScale"

                ' With no active row the click changes nothing but still returns True.
                If dgPayScales.ActiveRow IsNot Nothing Then
                    Dim pay As tblTeacherPayScale = CType(dgPayScales.ActiveRow.ListObject, tblTeacherPayScale)
                    pay.MarkAllAsDeleted()
                    dgPayScales.DataBind()

                    Modified = True
                End If
                Return True

            Case "Qualification_AddQualification"

                Dim pay As New tblTeacherQualification()
                pay.TeacherID = tblTeacher.TeacherID
                pay.QualificationDsc = pay.QualificationDsc
                tblTeacher.tblTeacherQualifications.Add(pay)

                dgQualification.DataBind()


                Modified = True
                Return True

            Case "Qualification_RemoveQualification"


                ' With no active row, the first row is used. Removing a qualification without
                ' selecting one therefore deletes the first row.
                If dgQualification.ActiveRow Is Nothing Then
                    If dgQualification.Rows.Count Then
                        dgQualification.ActiveRow = dgQualification.Rows(0)
                    End If
                End If

                If dgQualification.ActiveRow IsNot Nothing Then
                    Dim pay As tblTeacherQualification = CType(dgQualification.ActiveRow.ListObject, tblTeacherQualification)
                    pay.MarkAsDeleted()

                    dgQualification.DataBind()

                    Modified = True
                End If

                Return True

            Case "ContactLists_Add to Contact List"
                ' The value AddMember returns is kept for UpdateContactLists in UpdateOK.
                m_tblContactlistmembers = Me.TortenixContactListMembership1.AddMember()
                Me.TortenixContactListMembership1.dgContactList.DataBind()
                Modified = True
                Return True


            Case "ContactLists_Remove from Contact List"
                TortenixContactListMembership1.RemoveMember()
                Me.TortenixContactListMembership1.dgContactList.DataBind()
                Modified = True
                Return True

            Case "Timesheets_EnterTimesheets"
                ' Unsaved changes must be saved before the timesheet dialog opens. If
                ' RequestUpdate fails, False is returned and the dialog is not shown.
                If Modified Then
                    If RequestUpdate() Then
                        Modified = False
                        Dim sh As New frmEnterTimesheets(tblTeacher.TeacherID)
                        sh.ShowDialog()
                        Return True
                    End If
                    Return False
                Else
                    Dim sh As New frmEnterTimesheets(tblTeacher.TeacherID)
                    sh.ShowDialog()
                    Return True
                End If

        End Select

        Return False

    End Function

    Private Sub showHireDetails()
        If TortenixResourceHireLoan1 Is Nothing Then Exit Sub

        ' HireDetailsDisplayed makes the load happen once per card and tells UpdateOK whether hire
        ' details need saving.
        If HireDetailsDisplayed = False Then
            TortenixResourceHireLoan1.Display(m_FunctionKey, tblTeacher.tblContact, "T")
            HireDetailsDisplayed = True
        Else
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' display the Schedule.
    ''' </summary>
    Private Sub showSchedule()
        If TortenixSchedule1 Is Nothing Then Exit Sub

        ' only load this once
        If ScheduleDisplayed = False Then
            ' The schedule gets the teacher's name as "FirstName LastName" plus callbacks into
            ' this card. Those callbacks include requestSaveCallBack and ModifiedCallback, which
            ' let the schedule ask for a save and report edits.
            TortenixSchedule1.Display(m_FunctionKey, tblTeacher.TeacherID, String.Format("{0} {1}", tblTeacher.tblContact.FirstName, tblTeacher.tblContact.LastName), New dRequestSaveCallBack(AddressOf requestSaveCallBack), New dModifiedCallBack(AddressOf ModifiedCallback), New dShowPopupMenu(AddressOf ShowPopupMenu), New dDisplayActionInProgress(AddressOf DisplayActionInProgress))
            ScheduleDisplayed = True
        Else
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Reads the rights for the teacher activity tab into m_TeacherActivityUserAccess.
    ''' </summary>
    Private Sub SetUserAccess()
        Using usr As New User(CoreV4.Common.ConnectionKey)
            m_TeacherActivityUserAccess = usr.AccessRights("TeacherActivityTab")
        End Using

        ' Only bit 1 of the rights matters here. Rights of 5 leave the activities tab enabled,
        ' while 6 gives 6 And 1 = 0 and disables it.
        If (m_TeacherActivityUserAccess And 1) <> 0 Then

        Else
            tabActivities.Enabled = False
        End If
    End Sub

    Private Sub ShowCorrespondence()

        If CorrespondenceDisplayed = False Then
            ' The correspondence control is built on first use: it is added to the tab and its
            ' tools are built onto the "Correspondence" ribbon tab. Its NoteAddedOrChanged event
            ' is wired here, once.
            If Me.TortenixContactActivity Is Nothing Then
                Me.TortenixContactActivity = New TortenixContactActivity
                TabCorrespondence.Controls.Add(Me.TortenixContactActivity)
                Dim R As Infragistics.Win.UltraWinToolbars.RibbonTab = Me.tbRecordCardBaseToolBarManager.Ribbon.Tabs.Item("Correspondence")
                Me.TortenixContactActivity.BuildRibbon(R)
                AddHandler TortenixContactActivity.NoteAddedOrChanged, AddressOf TortenixCustomerNotes1_NoteAddedOrChanged
            End If

            ' CorrespondenceDisplayed makes UpdateOK call UpdateContactActivity.
            Me.TortenixContactActivity.Display(m_FunctionKey, tblTeacher.TeacherID, New dShowPopupMenu(AddressOf ShowPopupMenu))
            CorrespondenceDisplayed = True
        Else
            Exit Sub
        End If
    End Sub


    Private Sub FormChanged()
        Modified = True
    End Sub

    Private Sub FormDataChanged(sender As Object, e As System.EventArgs)
        ' For an UltraCombo, a change counts only when its value matches an item in the list. Any
        ' other sender always marks the card modified.
        If TypeOf (sender) Is Infragistics.Win.UltraWinGrid.UltraCombo Then
            If DirectCast(sender, Infragistics.Win.UltraWinGrid.UltraCombo).IsItemInList() Then
                Modified = True
            End If
        Else
            Modified = True
        End If
    End Sub

    Public Overrides Function RequestUpdate() As Boolean

        ' Pending edits in the allocated-documents grid are committed to its data first, so the
        ' base save includes them.
        TortenixUserPublishProfile1.dgAllocatedDocuments.UpdateData()

        Return MyBase.RequestUpdate()
    End Function

    Public Overrides Function ValidateData() As String
        Using pEmp As New Teacher(CoreV4.Common.ConnectionKey)
            ' Validation also needs the employment status option and the line-manager checkbox,
            ' which are passed beside tblTeacher. The returned string goes back to the caller
            ' unchanged.
            Return pEmp.ValidateTeacher(tblTeacher, optEmploymentStatus.Value, chkLineManager.Checked)
        End Using
    End Function

    ''' <summary>
    ''' Saves the teacher, then each loaded tab's control, then raises UpdateContact. Returns False
    ''' on a failed hire-details save or any exception, and in both cases Modified stays True.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        Me.BeginUpdate()
        Try
            Dim t As dtoTeacherLookup

            ' The lookup entry is refreshed only on a card opened over the console's list, for a
            ' record that is not deleted. Exists decides between updating the current entry and
            ' adding one.
            If CurDisplayType = formDisplayType.Properties Then
                If Not tblTeacher.ChangeTracker.State = ObjectState.Deleted Then
                    If Exists Then
                        t = CType(LKbm.Current, dtoTeacherLookup)
                    Else
                        t = New dtoTeacherLookup
                        LKView.add(t)
                    End If
                    t.ID = tblTeacher.TeacherID
                    t.LastName = tblTeacher.tblContact.LastName
                    t.FirstName = tblTeacher.tblContact.FirstName
                    t.Email = tblTeacher.tblContact.Email
                    t.AddressLine1 = tblTeacher.tblContact.AddressLine1
                    t.AddressLine2 = tblTeacher.tblContact.AddressLine2
                    t.Town = tblTeacher.tblContact.Town
                    t.County = tblTeacher.tblContact.County
                    t.PostCode = tblTeacher.tblContact.PostCode
                    t.Mobile1 = tblTeacher.tblContact.Mobile1
                    ' Moving the position away and back makes the binding re-read the edited
                    ' lookup entry. Restoring LKpos afterwards leaves the list where it was.
                    Dim LKpos As Integer = LKbm.Position
                    LKbm.Position += 1
                    LKbm.Position -= 1
                    LKbm.Position = LKpos

                End If
            End If


            ' The teacher record and its child collections are saved before any tab control, so
            ' they are already stored even if a later step fails.
            Using tStudent As New Teacher(CoreV4.Common.ConnectionKey)
                tStudent.UpdateTeacher(UpdateContext, tblTeacher)
            End Using
            ' Only tabs that were loaded have anything to save, so each is gated by its Displayed
            ' flag.
            If ScheduleDisplayed Then TortenixSchedule1.UpdateSchedule()
            If CorrespondenceDisplayed Then
                TortenixContactActivity.UpdateContactActivity()
            End If

            If HireDetailsDisplayed Then
                If TortenixResourceHireLoan1.HasChanges Then
                    ' Hire details are saved only when they have changes, and a failed save stops
                    ' UpdateOK at this point.
                    If Not TortenixResourceHireLoan1.UpdateOK() Then Return False
                End If
            End If

            ' The publish profile is saved every time, whether or not its tab was shown.
            TortenixUserPublishProfile1.UpdateProfile()
            If AccessDisplayed Then
                Me.TortenixUserAccess.UpdateOK()
                ' The flag is cleared once access rights are saved.
                AccessDisplayed = False
            End If

            ' Contact-list membership is always saved, using the members returned by the last
            ' AddMember call.
            TortenixContactListMembership1.UpdateContactLists(m_tblContactlistmembers)

            If PaymentsDisplayed Then
                TortenixTeacherPayment.UpdateOk()

            End If


            ' UpdateContact is raised only after every save above has finished.
            RaiseEvent UpdateContact()



            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "update error")
            Return False
        End Try
    End Function

End Class
