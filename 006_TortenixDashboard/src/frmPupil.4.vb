' Partial form code for a pupil record card. It switches the visible ribbon tabs to match the
' selected page and fills each page's panel from the pupil record the first time that page is
' opened. It routes ribbon tool clicks to the school list or to the panels, and shows the two
' parent slots. It also rejects bad phone and email input before focus can leave those boxes. The
' form-wide load flags, the Modified flag and tblPupil are shared by these handlers, and Modified
' is first set when the form loads.
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Zendevio.Models

Partial Public Class frmPupil
    Inherits Dashboard.frmRecordCardBase

    Private Sub TabControl1_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) _
        Handles TabControl1.SelectedTabChanged

        ' Each branch follows the same pattern: if the page's panel has not yet been loaded, load
        ' it and set its flag, then hide the other pages' ribbon tabs and show its own. The flag
        ' is set only after Display returns, so if Display throws, the next selection of the page
        ' tries again.
        Select Case e.Tab.Key
            ' The Schools page is edited through this form's own toolbar keys (see ToolBarClick),
            ' so every page ribbon tab is hidden and none is shown.
            Case "Schools" 'Pupil Schools
                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
            ' Unlike most branches, the WaitingList and Application ribbon tabs are not hidden
            ' here, so they keep whatever state the previous page left them in.
            Case "Tuition" 'Pupil Tuition
                If Not TuitionLoaded Then
                    ' The tuition panel gets the whole pupil record, not just its ID, plus
                    ' callbacks so it can flag the form as modified and open popup menus.
                    TortenixPupilTuition1.Display(m_FunctionKey, tblPupil,
                                                 New dModifiedCallBack(AddressOf ModifiedCallBack),
                                                 New dShowPopupMenu(AddressOf ShowPopupMenu))
                    TuitionLoaded = True
                End If

                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("Tuition", True)
            ' The Tuition ribbon tab is hidden here but, as with Tuition, WaitingList and
            ' Application are not touched.
            Case "Events" 'Pupil Events
                If Not EventsLoaded Then

                    TortenixEvents1.DisplayForPupil(m_FunctionKey, tblPupil.PupilID,
                                                   New dModifiedCallBack(AddressOf ModifiedCallBack),
                                                   New dShowPopupMenu(AddressOf ShowPopupMenu))
                    EventsLoaded = True
                End If

                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("Events", True)
            Case "Groups"
                If Not GroupsLoaded Then                    'Pupil Groups
                    TortenixPupilGroup2.Display(tblPupil.PupilID, New dShowPopupMenu(AddressOf ShowPopupMenu))
                    GroupsLoaded = True
                End If

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("Groups", True)
            ' The hire/loan panel is loaded through showHireDetails, which has its own null check
            ' and load flag.
            Case "HireLoan"
                showHireDetails()

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("HireLoan", True)
            Case "Exams"

                ' The exam board lookup runs on every selection of this page, before the load flag
                ' is checked. A board must exist before the exam panel is shown at all.
                Dim ListofExamBoard As New List(Of Tortenix.DataObject.dtoExamBoardLookup)
                ' The lookup object is disposed as soon as the list is read, so no connection is
                ' held while the panel is displayed.
                Using ExamsBoardLookup As New ExamBoard(CoreV4.Common.ConnectionKey)
                    ListofExamBoard = ExamsBoardLookup.ExamBoardLookup(True)
                End Using

                If Not ListofExamBoard.Count = 0 Then
                    If Not ExamsLoaded Then
                        TortenixExam1.Display(m_FunctionKey,
                                             tblPupil.PupilID,
                                             New dModifiedCallBack(AddressOf ModifiedCallBack),
                                             New dShowPopupMenu(AddressOf ShowPopupMenu))

                        ExamsLoaded = True
                    End If
                    HideRibbonTab("WaitingList", "Home")
                    HideRibbonTab("Application", "Home")
                    HideRibbonTab("Tuition", "Home")
                    HideRibbonTab("Groups", "Home")
                    HideRibbonTab("HireLoan", "Home")
                    HideRibbonTab("Correspondence", "Home")
                    HideRibbonTab("Notes", "Home")
                    HideRibbonTab("Events", "Home")
                    HideRibbonTab("Reports", "Home")
                    ShowRibbonTab("Exams", True)
                Else
                    ShowErrorMessage("You need to create an Exam Board before you can create an exam.", "Exam Board")
                End If

            Case "Correspondence" 'Pupil Communication String
                If Not CorrespondenceLoaded Then
                    TortenixCorrespondence1.Display(m_FunctionKey, tblPupil.PupilID,
                                                   New dShowPopupMenu(AddressOf ShowPopupMenu))
                    CorrespondenceLoaded = True
                End If

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("Correspondence", True)
            ' Notes has no lazy load here: the notes box is part of the form, and only the ribbon
            ' is switched.
            Case "Notes"
                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")

                ShowRibbonTab("Notes", True)
            ' Medical and Dietary show no ribbon tab of their own. Notes is left out of the hide
            ' list, so a Notes ribbon tab that was showing stays visible.
            Case "Medical"
                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Reports", "Home")
            Case "Dietary"
                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")

            Case "Application" 'Pupil Application
                If Not ApplicationsLoaded Then
                    TortenixPupilApplication1.Display(m_FunctionKey, tblPupil.PupilID,
                                       New dModifiedCallBack(AddressOf ModifiedCallBack))
                    ApplicationsLoaded = True
                End If

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("Application", True)
            Case "WaitingList" 'Pupil WaitingList
                If Not WaitingListLoaded Then
                    TortenixPupilWaitingList2.Display(m_FunctionKey,
                                                     tblPupil.PupilID,
                                                     New dModifiedCallBack(AddressOf ModifiedCallBack))
                    WaitingListLoaded = True
                End If
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Reports", "Home")
                ShowRibbonTab("WaitingList", True)
            ' Subscriptions and PupilPayers load their panels but show no ribbon tab. The panels
            ' receive only the pupil ID, and the payer list gets no callbacks at all.
            Case "Subscriptions" 'Pupil Subscriptions
                If Not SubscriptionsLoaded Then
                    TortenixPupilSubscription2.Display(tblPupil.PupilID, New dShowPopupMenu(AddressOf ShowPopupMenu))
                    SubscriptionsLoaded = True
                End If

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Reports", "Home")
            Case "PupilPayers"
                If Not PupilPayersLoaded Then
                    TortenixPupilPayerList2.Display(tblPupil.PupilID)
                    PupilPayersLoaded = True
                End If

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Reports", "Home")
            Case "Reports"
                If Not ReportsLoaded Then
                    TortenixPupilReport1.Display(m_FunctionKey, tblPupil.PupilID,
                                                New dModifiedCallBack(AddressOf ModifiedCallBack),
                                                New dShowPopupMenu(AddressOf ShowPopupMenu))
                    ReportsLoaded = True
                End If

                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Events", "Home")
                ShowRibbonTab("Reports", True)
            ' Profile changes no ribbon tabs, so the ribbon keeps the state of the page shown
            ' before it.
            Case "Profile"
                ShowProfile()
            ' Any other page key hides all ten page ribbon tabs.
            Case Else
                HideRibbonTab("WaitingList", "Home")
                HideRibbonTab("Application", "Home")
                HideRibbonTab("Tuition", "Home")
                HideRibbonTab("Groups", "Home")
                HideRibbonTab("HireLoan", "Home")
                HideRibbonTab("Exams", "Home")
                HideRibbonTab("Correspondence", "Home")
                HideRibbonTab("Events", "Home")
                HideRibbonTab("Notes", "Home")
                HideRibbonTab("Reports", "Home")
        End Select

    End Sub

    ''' <summary>
    ''' Fills both parent slots from the pupil record. A slot with a parent ID shows the contact's
    ''' name, an Edit icon on its first button, and enables its second button and relationship
    ''' combo. An empty slot clears the name, shows the MakeUp icon and disables the second button
    ''' and combo. It reads the parent's contact through the navigation property, so that related
    ''' record must be loaded whenever the ID has a value.
    ''' </summary>
    Private Sub DisplayParentNameAndButton()
        If tblPupil.Parent1ContactID.HasValue Then
            txtParent1Name.Text = tblPupil.tblParentByParent1ContactID.tblContact.Name
            txtParent1Name.ButtonsRight(0).Appearance.Image = My.Resources.Edit16
            txtParent1Name.ButtonsRight(1).Enabled = True
            cbxParent1RelationshipType.Enabled = True
        Else
            txtParent1Name.Text = ""
            txtParent1Name.ButtonsRight(0).Appearance.Image = My.Resources.MakeUp16
            txtParent1Name.ButtonsRight(1).Enabled = False
            cbxParent1RelationshipType.Enabled = False
        End If

        If tblPupil.Parent2ContactID.HasValue Then
            txtParent2Name.Text = tblPupil.tblParentByParent2ContactID.tblContact.Name
            txtParent2Name.ButtonsRight(0).Appearance.Image = My.Resources.Edit16
            txtParent2Name.ButtonsRight(1).Enabled = True
            cbxParent2RelationshipType.Enabled = True
        Else
            txtParent2Name.Text = ""
            txtParent2Name.ButtonsRight(0).Appearance.Image = My.Resources.MakeUp16
            txtParent2Name.ButtonsRight(1).Enabled = False
            cbxParent2RelationshipType.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Loads the hire/loan panel once, passing the pupil's contact record with the type code "P".
    ''' If the panel control is Nothing, it does nothing and the flag stays unset.
    ''' </summary>
    Private Sub showHireDetails()
        If Not TortenixResourceHireLoan1 Is Nothing Then
            If Not ResourceHiresLoaded Then
                TortenixResourceHireLoan1.Display(m_FunctionKey, tblPupil.tblContact, "P")
                ResourceHiresLoaded = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same once-only pattern as showHireDetails, for the profile panel keyed by type "P" and the
    ''' pupil ID.
    ''' </summary>
    Private Sub ShowProfile()
        If Not TortenixUserPublishProfile1 Is Nothing Then
            If Not ProfileDisplayed Then
                TortenixUserPublishProfile1.Display(m_FunctionKey, "P", tblPupil.PupilID)
                ProfileDisplayed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the click was handled here or by a panel, and False otherwise so the
    ''' caller can deal with it. Both school keys return True even when they change nothing.
    ''' </summary>
    Public Overrides Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "School_NewSchool"
                ' With no schools in the combo's data source, no record is added, yet the click
                ' still counts as handled.
                If (cbxSchool.DataSource.Count) = 0 Then

                Else
                    ' A new school entry starts today and defaults to the first school in the
                    ' combo. It is added to the pupil's collection before end dates are adjusted,
                    ' so it takes part in the pass below.
                    Dim PupilSchool As Tortenix.DataObject.Models.tblPupilSchool = New Tortenix.DataObject.Models.tblPupilSchool
                    PupilSchool.StartDate = Now.Date
                    PupilSchool.PupilID = tblPupil.PupilID
                    PupilSchool.SchoolID = DataProxyFunctions.GetFirstID(cbxSchool.DataSource)

                    tblPupil.tblPupilSchools.Add(PupilSchool)

                    'check end dates against the next school's start date
                    Dim LastDate As Date
                    Dim tblPupilSchool As Tortenix.DataObject.Models.tblPupilSchool
                    If tblPupil.tblPupilSchools.Count > 0 Then
                        ' For each entry, the inner loop finds the "next" school: the one with the
                        ' earliest start date strictly later than this entry's start. LastDate
                        ' starts as Nothing (the minimum Date), which marks "no candidate yet".
                        ' Example: A starts on day 10 with an end date, B starts on day 40, and
                        ' the new C starts on day 70. A's next is B, so A ends on day 39. B's next
                        ' is C, so B ends on day 69 if it has an end date. C has no later entry
                        ' and is unchanged.
                        For Each notLast In tblPupil.tblPupilSchools
                            tblPupilSchool = Nothing
                            LastDate = Nothing

                            For Each school In tblPupil.tblPupilSchools
                                ' Strict comparisons mean an entry with the same start date as
                                ' notLast is never chosen as its next school.
                                If (LastDate = Nothing AndAlso school.StartDate > notLast.StartDate) OrElse (school.StartDate > notLast.StartDate AndAlso school.StartDate < LastDate) Then
                                    LastDate = school.StartDate
                                    tblPupilSchool = school
                                End If
                            Next

                            ' Only entries that already have an end date are changed. An open
                            ' entry (EndDate Nothing) stays open even when a later school follows
                            ' it.
                            If Not notLast.EndDate Is Nothing AndAlso Not tblPupilSchool Is Nothing Then
                                notLast.EndDate = DateAdd(DateInterval.Day, -1, tblPupilSchool.StartDate)
                            End If
                        Next
                    End If

                    ' Setting Modified before refreshing lets the form treat the record as
                    ' unsaved, and the grid then shows the new row and any changed end dates.
                    Modified = True
                    RefreshSchoolGrid()
                End If

                Return True
            Case "School_RemoveSchool"
                If Not dgSchools.ActiveRow Is Nothing Then
                    ' The row's bound object is the tblPupilSchool itself. It is marked deleted
                    ' rather than removed from the collection, so the deletion happens when the
                    ' record is saved.
                    Dim PupilSchool As Tortenix.DataObject.Models.tblPupilSchool = dgSchools.ActiveRow.ListObject
                    PupilSchool.MarkAsDeleted()
                    Modified = True
                    RefreshSchoolGrid()
                End If

                Return True

            Case Else
                ' The tuition panel sees tool clicks only while its page is selected. If it
                ' declines the click, the click still falls through to the other panels.
                If TabControl1.SelectedTab.Key = "Tuition" Then
                    If TortenixPupilTuition1.RibbonToolClick(e) Then
                        Return True
                    End If
                End If

                ' The other panels are asked in this fixed order whatever page is showing, and the
                ' first to return True claims the click. If two panels use the same tool key, the
                ' earlier one here wins.
                If TortenixPupilWaitingList2.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixCorrespondence1.RibbonToolClick(e) Then
                    Return True
                ElseIf txtNotes.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixExam1.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixPupilGroup2.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixPupilSubscription2.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixResourceHireLoan1.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixEvents1.RibbonToolClick(e) Then
                    Return True
                ElseIf TortenixPupilReport1.RibbonToolClick(e) Then
                    Return True
                End If

                Return False
        End Select
    End Function

    ''' <summary>
    ''' Setup runs first. Modified is then set from ConvertFromContact, so a pupil being converted
    ''' from a contact starts out flagged as modified.
    ''' </summary>
    Private Sub frmPupil_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
        Modified = ConvertFromContact
    End Sub

    ''' <summary>
    ''' Each lookup creates a new external lookup form in the frmExternalPupilLookup field,
    ''' replacing any earlier one. It is handed the pupil record and the typed name and date of
    ''' birth.
    ''' </summary>
    Private Sub txtPupilName_ExternalLookup(FirstName As String, LastName As String, PupilDOB As Date) Handles txtPupilName.ExternalLookup

        frmExternalPupilLookup = New frmExternalPupilLookup
        frmExternalPupilLookup.Display(tblPupil, FirstName, LastName, PupilDOB)

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to the home phone box. Setting Cancel keeps focus in
    ''' the box until the number passes the check.
    ''' </summary>
    Private Sub txtLandLine1_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtHomePhone.Validating
        If ValidHomeTelNoCheck(txtHomePhone.Text) = False Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the pupil's mobile number: invalid text blocks focus from leaving the box.
    ''' </summary>
    Private Sub txtMobTelNo_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtPupilMobile.Validating
        If ValidMobTelNoCheck(txtPupilMobile.Text) = False Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the emergency contact number.
    ''' </summary>
    Private Sub txtEmergencyContactNo_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtEmergencyContactNo.Validating
        If ValidEmergencyNoCheck(txtEmergencyContactNo.Text) = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the pupil's email address.
    ''' </summary>
    Private Sub txtPupilEmail_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtPupilEmail.Validating
        If ValidEmailCheck(txtPupilEmail.Text) = False Then
            e.Cancel = True
        End If
    End Sub

End Class
