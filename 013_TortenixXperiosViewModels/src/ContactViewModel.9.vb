' Decides whether each contact-record toolbar button is shown by mapping a button key to a
' Boolean? answer, where Nothing means no decision yet. The base class answers first, then a
' Select on the key either returns at once or adjusts that answer using the selected tab, the
' sub-tab models, menu write rights and the contact's display mode. Whatever is still Nothing is
' passed down a fixed chain: the sub-tab view model, then the activity and ledger collections in
' view-only mode, then the communication tools.
#Region " Imports "

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Partial Public Class ContactViewModel
    Implements IActivityServiceViewModel

#Region " Tortenix.Xperios.ViewModels.RecordCardBaseViewModel "

#Region " Tool Bar "

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' Only the RestoreRecord and DeleteRecord cases read this tab, and both check it and its
        ' ItemModelBase for Nothing before use.
        Dim oCurrentTab As IRecordCardBaseViewModel = CurrentTabViewModel()
        ' The base answer is the starting value. Cases that only assign or leave blnShowTool keep
        ' it and can still reach the delegation chain below; cases that Return skip all later
        ' steps.
        Dim blnShowTool As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        Select Case ToolBarItemKey

            ' Navigation and record buttons keep the base answer unless an activity plan is being
            ' edited or the contact is in associate mode.
            Case "Popout", "BackScreen", "ExitWindow",
                "UndoRecord", "SaveAndCloseRecord", "ViewRecord"

                'Not available when an Activity Plan is in edit mode.
                Select Case Me.ActivityPlanViewModelCollection.ActivityPlanMode
                    ' Nothing here converts to the enum's zero value, so a mode of zero also
                    ' counts as viewing. This branch is empty on purpose and keeps the current
                    ' value.
                    Case ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode, Nothing
                    Case Else
                        blnShowTool = False
                End Select

                If Me.ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode Then blnShowTool = False

            ' Same two restrictions as the group above, kept as a separate case for the save
            ' button.
            Case "SaveRecord"

                'Not available when an Activity Plan is in edit mode.
                Select Case Me.ActivityPlanViewModelCollection.ActivityPlanMode
                    Case ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode, Nothing
                    Case Else
                        blnShowTool = False
                End Select

                If Me.ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode Then blnShowTool = False

            Case "ExtractData", "RunQuery"


                ' Data extraction and queries work only on the main contact tab, and never while
                ' an association is being picked.
                Return (Me.SelectedTabIndex = 0) AndAlso (Not Me.ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode)

            Case "EditRecord"

                ' Empty branches keep the base answer and allow delegation to the sub-tab model.
                ' Numbered branches veto editing on sub-tabs that cannot be edited.
                Select Case Me.SelectedTabIndex
                    Case 0
                    Case 1  'Staff
                        Select Case Me.UserViewModel.SelectedTabIndex
                            Case 0 To 2
                            Case Else
                                Return False
                        End Select
                    Case 2  'Debtor
                        Select Case Me.DebtorViewModel.SelectedTabIndex
                            Case 0
                            Case Else
                                Return False
                        End Select
                    Case 3  'School
                        Select Case Me.SchoolViewModel.SelectedTabIndex
                            Case 0
                            Case 1 'Search
                                Return False
                            Case 2 'Add
                                Return False
                            Case 3, 4, 5
                            Case 6
                                Return False
                            Case 7
                            Case Else
                                Return False
                        End Select
                    Case 4  'Centre
                        Select Case Me.CentreViewModel.SelectedTabIndex
                            Case 0, 3, 4
                            Case Else
                                Return False
                        End Select
                    Case 5  'Teacher
                        Select Case Me.TeacherViewModel.SelectedTabIndex
                            Case 1, 4, 5, 6
                            Case Else
                                Return False
                        End Select
                    Case 6  'Client
                        Return False
                    Case 7  'Pupil
                        ' Unlike the other tabs, the pupil tab blocks only sub-tab 1. Every other
                        ' pupil sub-tab falls through and keeps the base answer.
                        Select Case Me.PupilViewModel.SelectedTabIndex
                            Case 1
                                Return False
                        End Select
                    Case 8  'Communication
                        Return False
                    Case 9
                        Return False
                    Case 10
                    Case Else
                        Return False
                End Select

            Case "AddRecord"

                ' New records can be added only from the main contact tab.
                Select Case Me.SelectedTabIndex
                    Case 0
                    Case Else
                        Return False
                End Select

            Case "RestoreRecord"

                ' Administrators need no write right except on tab 9. For example, an
                ' administrator without write rights on tab 9 gets False, while the same user on
                ' tab 0 passes.
                If ((Me.SelectedTabIndex <> 9 AndAlso MenuManager.UserIsAnAdministrator) OrElse
                        MenuManager.CanWrite(Me.MenuItem)) AndAlso
                        (oCurrentTab IsNot Nothing AndAlso oCurrentTab.ItemModelBase IsNot Nothing) Then

                    ' Restore applies only to a saved, archived record in edit mode. A record that
                    ' is new (IsAdded) has nothing to restore.
                    Return (Not oCurrentTab.ItemModelBase.IsAdded) AndAlso oCurrentTab.Archive AndAlso
                            Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode

                Else
                    Return False

                End If

            Case "DeleteRecord"

                If (MenuManager.UserIsAnAdministrator OrElse MenuManager.CanWrite(Me.MenuItem)) AndAlso
                        ((oCurrentTab IsNot Nothing) AndAlso (oCurrentTab.ItemModelBase IsNot Nothing)) Then

                    ' The reverse of restore: the record must be saved, not archived, and in edit
                    ' mode. A False here skips the tab checks and is returned unchanged at the
                    ' end, because it is not Nothing.
                    blnShowTool = (Not oCurrentTab.ItemModelBase.IsAdded) AndAlso (Not oCurrentTab.Archive) AndAlso
                            Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode

                Else
                    Return False

                End If

                If blnShowTool Then

                    ' A True result is narrowed further for each tab. The debtor tab (2) and tabs
                    ' not listed keep True and return it without delegation.
                    Select Case Me.SelectedTabIndex
                        Case 0  'Personal
                            Return Me.ContactDisplayMode <> ContactDisplayModeEnum.AssociateContactMode
                        Case 1  'Staff
                            Return Me.UserViewModel.SelectedTabIndex = 0
                        Case 2  'Debtor
                        Case 3  'School
                            Return Me.SchoolViewModel.SelectedTabIndex = 0
                        Case 4  'Centre
                            Return Me.CentreViewModel.SelectedTabIndex = 0
                        Case 5  'Teacher
                            Return Me.TeacherViewModel.SelectedTabIndex = 1
                    End Select

                End If

            Case "SplitPupil"

                ' AndAlso binds tighter than OrElse, so this reads as tab 0, or pupil tab 7 on
                ' sub-tab 0, or debtor tab 2 on sub-tab 0. Each case also requires edit mode and a
                ' contact that is both debtor and pupil.
                Return (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode) AndAlso
                        Me.IsDebtor = True AndAlso Me.IsPupil = True AndAlso
                        (Me.SelectedTabIndex = 0 OrElse Me.SelectedTabIndex = 7 AndAlso Me.PupilViewModel.SelectedTabIndex = 0 OrElse
                        Me.SelectedTabIndex = 2 AndAlso Me.DebtorViewModel.SelectedTabIndex = 0)

            Case "SwapDebtor"

                'Used visualise or set the second debtor on residence tab of pupil sub tabs.
                Return (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode) AndAlso
                Me.IsPupil = True AndAlso
                Me.PupilViewModel.Contact1ID.HasValue AndAlso
                Me.SelectedTabIndex = 7 AndAlso
                Me.PupilViewModel.SelectedTabIndex = 0

            Case "MakeUser"

                ' All Make* buttons need the main tab, menu write rights and edit display mode.
                ' MakeUser also requires personal sub-tab 0.
                If Me.SelectedTabIndex <> 0 OrElse
                        Me.SelectedSubTabIndex <> 0 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else

                    'Enable if the contact is not a user, and if they are an individual, a last name has been entered.

                    blnShowTool = ((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.User) = 0) AndAlso (Me.Individual) AndAlso
                            (Me.ItemModel IsNot Nothing) AndAlso (Not (Me.ItemModel.IsAdded AndAlso Me.LastName = ""))

                End If

            Case "MakeDebtor"

                ' Unlike the other Make* cases, MakeDebtor does not check SelectedSubTabIndex.
                If Me.SelectedTabIndex <> 0 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else

                    'Enable if the Contact is not a debtor, is an individual or a school, and a name has been entered.

                    blnShowTool = (((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.Debtor) = 0) AndAlso
                            (Me.Individual OrElse ((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.School) <> 0))) AndAlso
                            Me.ItemModel IsNot Nothing AndAlso
                            (Not (Me.ItemModel.IsAdded AndAlso
                                Not ((Me.Individual AndAlso Me.LastName <> "") OrElse ((Not Me.Individual) AndAlso Me.ContactName <> ""))))

                End If

            Case "MakePupil"

                If Me.SelectedTabIndex <> 0 OrElse
                        Me.SelectedSubTabIndex <> 0 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else
                    'Enable if the Contact is not a pupil, and if they are an individual, a last name has been entered.

                    blnShowTool = (((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.Pupil) = 0) AndAlso
                        (Me.Individual) AndAlso
                        (Me.ItemModel IsNot Nothing) AndAlso
                        (Not (Me.ItemModel.IsAdded AndAlso Me.LastName = "")))

                End If

            Case "MakeTeacher"

                If Me.SelectedTabIndex <> 0 OrElse
                        Me.SelectedSubTabIndex <> 0 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else
                    'Enable if the Contact is not a teacher, and if they are an individual, a last name has been entered.

                    blnShowTool = (((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.Teacher) = 0) AndAlso
                        (Me.Individual) AndAlso
                        (Me.ItemModel IsNot Nothing) AndAlso
                        (Not (Me.ItemModel.IsAdded AndAlso Me.LastName = "")))

                End If

            Case "MakeRepairer"

                If Me.SelectedTabIndex <> 0 OrElse
                        Me.SelectedSubTabIndex <> 0 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else
                    'Enable if the Contact is not a Repairer, and a name has been entered.

                    blnShowTool = (((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.Repairer) = 0) AndAlso
                        (Me.ItemModel IsNot Nothing) AndAlso
                        (Not (Me.ItemModel.IsAdded AndAlso
                            Not ((Me.Individual AndAlso Me.LastName <> "") OrElse ((Not Me.Individual) AndAlso Me.ContactName <> "")))))

                End If

            Case "MakeSchool"

                If Me.SelectedTabIndex <> 0 OrElse
                        Me.SelectedSubTabIndex <> 0 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else

                    ' Only non-individuals can become a school, and a new one needs a ContactName.
                    blnShowTool = (((Me.ContactCategory And TortenixCoreEnums.ContactTypeEnum.School) = 0) AndAlso
                            Me.Individual = False AndAlso
                            (Me.ItemModel IsNot Nothing) AndAlso
                            (Not (Me.ItemModel.IsAdded AndAlso Me.ContactName = "")))

                End If

            Case "MakeCentre"

                'Only available if is not already a Centre, and a Contact Type that meets the criteria that it is allowed to be a Centre. (Business or Organisation)

                If Me.SelectedTabIndex <> 0 OrElse Me.SelectedSubTabIndex <> 0 OrElse
                    (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                    (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then
                    Return False

                Else

                    ' ContactCategory must be exactly zero, so no category bit may be set at all.
                    ' A contact that is already a debtor, for example, fails even though it is not
                    ' a centre.
                    blnShowTool = (Me.ContactCategory = 0) AndAlso Me.Individual = False AndAlso
                        (Me.ItemModel IsNot Nothing) AndAlso
                        (Not (Me.ItemModel.IsAdded AndAlso Me.ContactName = ""))

                End If

            Case "AssociateContact"

                ' Association starts only from personal sub-tab 3 in edit display mode. The later
                ' ReturnToEdit and AddAssociation cases require associate mode instead.
                If Me.SelectedTabIndex <> 0 OrElse
                        Me.SelectedSubTabIndex <> 3 OrElse
                        (Not MenuManager.CanWrite(Me.MenuItem)) OrElse
                        (Me.ContactDisplayMode <> ContactDisplayModeEnum.EditMode) Then

                    Return False

                Else

                    Return True

                End If

            Case "ReturnToEdit"

                ' Shown only while in associate mode, to leave it.
                Return (Me.SelectedTabIndex = 0) AndAlso
                        (Me.ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode)

            Case "AddAssociation"

                'This button shows on the sub-tab "Personal.Other Contacts"
                'It works when you already know the ID of the record you want to associate the Parent contact with. 

                If (Me.SelectedTabIndex = 0) AndAlso (Me.ContactDisplayMode = ContactDisplayModeEnum.AssociateContactMode AndAlso
                        Me.ContactAssociationViewModel IsNot Nothing) Then


                    'If the Parent contact is presenting as an individual (a Mum or Dad for example)
                    If Me.Individual = True Then

                        ' For an individual parent, the association model's ContactID must be set.
                        ' For other parents, ChildContactID must be set instead.
                        Return (Me.ContactAssociationViewModel.ContactID <> Nothing)

                    Else
                        'If the parent contact is a businesss or a school etc.
                        Return (Not (Me.ContactAssociationViewModel.ChildContactID = Nothing))

                    End If

                Else

                    Return False

                End If


            ' Requires a selected row in the association list on sub-tab 3. It is hidden while in
            ' associate mode.
            Case "DeleteAssociation"

                'This button only shows on the sub-tab "Personal.Other Contacts".
                If (Me.SelectedTabIndex = 0) AndAlso (Me.ContactAssociationViewModelCollection IsNot Nothing) AndAlso
                        (Me.ContactAssociationViewModelCollection.CurrentListViewModel IsNot Nothing) AndAlso
                        (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Me.SelectedSubTabIndex = 3) Then

                    Return (Not Me.ContactDisplayMode = Tortenix.Xperios.ViewModels.ContactViewModel.ContactDisplayModeEnum.AssociateContactMode)

                Else

                    Return False

                End If

            Case Else

                ' Unknown keys on tab 9 go to the Zendevio access model, which overrides the
                ' current answer only when it returns a value.
                If (Me.SelectedTabIndex = 9) AndAlso (Me.ZendevioAccessViewModel IsNot Nothing) Then

                    Dim blnShow As Boolean? = Me.ZendevioAccessViewModel.ShowToolBarTool(ToolBarItemKey)
                    If blnShow IsNot Nothing Then blnShowTool = blnShow

                End If

        End Select

        ' The sub-tab view model gets its turn only when nothing above gave an answer. Tabs 2, 5
        ' and 7 assign directly, tabs 3 and 4 assign only a non-Nothing result, and tab 6 adds
        ' nothing.
        If blnShowTool Is Nothing Then

            Select Case Me.SelectedTabIndex
                Case 2
                    blnShowTool = Me.DebtorViewModel.ShowToolBarTool(ToolBarItemKey)
                Case 3
                    Dim blnShow As Boolean? = Me.SchoolViewModel.ShowToolBarTool(ToolBarItemKey)
                    If blnShow IsNot Nothing Then blnShowTool = blnShow
                Case 4
                    Dim blnShow As Boolean? = Me.CentreViewModel.ShowToolBarTool(ToolBarItemKey)
                    If blnShow IsNot Nothing Then blnShowTool = blnShow
                Case 5
                    blnShowTool = Me.TeacherViewModel.ShowToolBarTool(ToolBarItemKey)
                Case 6
                Case 7
                    blnShowTool = Me.PupilViewModel.ShowToolBarTool(ToolBarItemKey)
            End Select

        End If

        ' In view-only mode, the activity collection answers first for tabs 2, 3, 4, 5 and 7. The
        ' ledger collection is consulted only if that still leaves Nothing.
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewOnlyMode AndAlso blnShowTool Is Nothing Then

            Select Case Me.SelectedTabIndex

                Case 2, 3, 4, 5, 7

                    blnShowTool = Me.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    If (blnShowTool Is Nothing) Then blnShowTool = Me.ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)

            End Select

        End If

        ' Communication tools are the last resort, reached only while every earlier step left the
        ' answer as Nothing.
        If blnShowTool Is Nothing AndAlso blnShowTool Is Nothing Then

            blnShowTool = ShowCommunicationTools(ToolBarItemKey)

        End If

        ' Nothing can still be returned, leaving the final choice to the caller.
        Return blnShowTool

    End Function

#End Region

#End Region

End Class
