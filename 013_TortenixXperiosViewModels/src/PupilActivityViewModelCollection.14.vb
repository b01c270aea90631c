' Builds and drives the toolbar for a list of pupil activities, and tracks pending saves.
' DefinePupilActivityMenuToolBar fills ToolBarItems in display order. Each item holds a lambda
' that later calls ShowToolBarTool or SetToolBarToolTip, so visibility is worked out from the
' current row and view mode each time the toolbar is queried, not when it is built.
' ShowCommunicationTools handles the mail, SMS, message and journal keys separately from the
' activity keys. IncrementUpdatePupilActivityStages raises the root's UpdateStages count only when
' rows hold unsaved model changes, and LoadExcel replaces ExtractTables with a fixed parent table
' and three child tables.
Imports System.Collections.ObjectModel
Imports System.Reflection

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection,
    IActivityClientViewModel,
    IExcelViewModel

    ''' <summary>
    ''' Per-instance display and filter defaults: the list starts in Summary mode for the Pupil
    ''' category set, sorted by application date, with type, description and status columns shown.
    ''' Summary mode matters because most keys in ShowToolBarTool require it.
    ''' </summary>
    Private m_FilterBy As FilterByEnum = FilterByEnum.None
    Private m_FilterServiceTypeCategorySet As Models.ServiceTypeModel.ServiceTypeCategorySetEnum = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil
    Private m_ApplicationSortOrder As ApplicationSortOrderEnum = ApplicationSortOrderEnum.ApplicationDate
    Private m_PupilActivityViewMode As IPupilActivityViewModelCollection.PupilActivityViewModeEnum = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
    Private m_ShowLoadingProgress As Boolean = True
    ''' <summary>
    ''' Now is read when the instance is created, so the default date is the construction time, not
    ''' the time of first use.
    ''' </summary>
    Private m_ProvidedSelectedDate As Date = Now
    Private m_ShowActivityGrid As Boolean = False
    Private m_ShowDebtorContactNameInGrid As Boolean = False
    Private m_ShowPupilDetailsInGrid As Boolean = False
    Private m_ShowTeacherDetailsInGrid As Boolean = False
    Private m_ShowActivityTypeInGrid As Boolean = True
    Private m_ShowActivityDscInGrid As Boolean = True
    Private m_ShowStatusInGrid As Boolean = True
    Private m_ShowDebtor As Boolean = False
    Private m_ShowFinance As Boolean = True
    Private m_ShowBooker As Boolean = True
    Private m_Filter As String = DefaultFilter

    ''' <summary>
    ''' Rebuilds the toolbar from scratch and returns the same ToolBarItems list it filled. Calling
    ''' it again (for example after a mode change) clears and re-adds everything, so items never
    ''' pile up. ServiceTypeCategorySet chooses the category-specific groups below: Pupil receives
    ''' every group, and any other value receives only its own group plus the common items.
    ''' IncludeCommunications appends the communication tools after a separator.
    ''' </summary>
    Function DefinePupilActivityMenuToolBar(ByVal ServiceTypeCategorySet As Models.ServiceTypeModel.ServiceTypeCategorySetEnum, IncludeCommunications As Boolean) As List(Of ToolBarItem)
        Me.ToolBarItems.Clear()

        ' The base entries go in first, after the clear, so they stay at the front of the toolbar.
        MyBase.DefineMenuToolBar()

        ' This is an exact type test, so a root whose type derives from DesktopTasksViewModel
        ' still gets the separator. Only a root that is exactly DesktopTasksViewModel has it left
        ' out.
        If Me.RootViewModel.GetType IsNot GetType(DesktopTasksViewModel) Then Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1A", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' The withdrawal-request task gets only exit, withdrawal, terminate-hire and reject, plus
        ' the optional communication tools. It returns early, so none of the items below appear in
        ' that mode.
        If PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest Then
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitWithdrawalRequestWindow", "Exit Withdrawal Request Authorise without confirming"), .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Exit")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Withdrawal", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Withdrawal", "Withdrawal this person"), .ButtonPath = "Withdrawal", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Withdrawal")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "WithdrawalHire", .ToolBarToolTip = XperiosLanguage.GetLanguageString("TerminateHire", "Terminate Hire"), .ButtonPath = "Withdrawal", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("WithdrawalHire")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RejectWithdrawal", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RejectWithdrawal", "Reject Withdrawal Request"), .ButtonPath = "RejectWithdrawal", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RejectWithdrawal")})
            If IncludeCommunications Then
                Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1B", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
                DefineCommunicationTools()
            End If
            Return Me.ToolBarItems
        End If

        ' The items from here to RejectSubsidy are added for every category set. Whether each one
        ' shows is still decided per row by ShowToolBarTool, through its lambda.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewPupil", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewPupil", "View details"), .ButtonPath = "ViewRecord", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ViewPupil")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddActivity", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddActivity", "Add New Pupil"), .ButtonPath = "ActivityAdd", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AddActivity")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SavePupil", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SavePupil", "Save Pupil"), .ButtonPath = "ActivitySave", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SavePupil")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Withdrawal", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Withdrawal", "Withdrawal this person"), .ButtonPath = "Withdrawal", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Withdrawal")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RejectWithdrawal", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RejectWithdrawal", "Reject Withdrawal Request"), .ButtonPath = "RejectWithdrawal", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RejectWithdrawal")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "WithdrawalHire", .ToolBarToolTip = XperiosLanguage.GetLanguageString("TerminateHire", "Terminate Hire"), .ButtonPath = "Withdrawal", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("WithdrawalHire")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditDetail", .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditDetail", "Edit details"), .ButtonPath = "EditRecord", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("EditDetail")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditStartDate", .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditStartDate", "Edit Start Date"), .ButtonPath = "EditStartDate", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("EditStartDate")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "UpdateStartDate", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveStartDate", "Update Start Date"), .ButtonPath = "UpdateStartDate", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("UpdateStartDate")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CancelApplication", .ToolBarToolTip = XperiosLanguage.GetLanguageString("CancelApplication", "Cancel Application"), .ButtonPath = "CancelApplication", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("CancelApplication")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CancelProgression", .ToolBarToolTip = XperiosLanguage.GetLanguageString("CancelProgression", "Cancel Progression"), .ButtonPath = "CancelProgression", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("CancelProgression")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ConsiderApplication", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Consider", "Consider Application"), .ButtonPath = "ConsiderApplication", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ConsiderApplication")})
        ' These three items also take a tooltip lambda, so their tooltip text can change with the
        ' row through SetToolBarToolTip. The static ToolBarToolTip is the starting text.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ApproveRemissionSubsidy", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ApproveRemissionSubsidy", "Approve Remission And Subsidy - Keeps any associated Remission And Subsidy And transfers the Application To the waiting list"), .ButtonPath = "ApproveRemissionSubsidy", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ApproveRemissionSubsidy"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("ApproveRemissionSubsidy")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RejectRemission", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RejectRemission", "Reject Remission - Clears the attached remission And Then transfers the Application To the waiting list"), .ButtonPath = "RejectRemission", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RejectRemission"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("RejectRemission")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RejectSubsidy", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RejectSubsidy", "Reject Subsidy - Clears the attached subsidy And Then transfers the Application To the waiting list"), .ButtonPath = "RejectAdjustment", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RejectSubsidy"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("RejectSubsidy")})

        If ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil OrElse ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Provision Then Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "SaveTuition", .ToolBarToolTip = XperiosLanguage.GetLanguageString("SaveTuition", "Save Tuition"), .ButtonPath = "SaveRecord", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("SaveHire")})
        If ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil OrElse ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Contact Then
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ReInvite", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReInvite", "Re-Invite from Waiting List"), .ButtonPath = "ReInvite", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ReInvite")})
        End If
        If ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil OrElse ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Group Then
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "TransferToGroup", .ToolBarToolTip = XperiosLanguage.GetLanguageString("TransferToGroup", "Add this person To a Group"), .ButtonPath = "Group", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("TransferToGroup")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "TransferToStudy", .ToolBarToolTip = XperiosLanguage.GetLanguageString("TransferToStudy", "Add this person To a Study"), .ButtonPath = "Study", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("TransferToStudy")})
        End If
        ' For Pupil, AcceptMember is added here in the Audition group.
        If ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil OrElse ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Audition Then
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "InviteAudition", .ToolBarToolTip = XperiosLanguage.GetLanguageString("InviteAudition", "Invite this person To an Audition"), .ButtonPath = "Audition", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("InviteAudition")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AcceptMember", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AcceptMember", "Accept Member"), .ButtonPath = "AcceptContact", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AcceptMember")})
        End If

        If ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil OrElse ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Study Then
            ' The Pupil check stops a second AcceptMember entry for Pupil, which already received
            ' one in the Audition group above. Study on its own gets it here instead.
            If ServiceTypeCategorySet <> Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil Then Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AcceptMember", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AcceptMember", "Accept Member"), .ButtonPath = "AcceptContact", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AcceptMember")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditStudyDetail", .ToolBarToolTip = "Edit Study Detail", .ButtonPath = "EditRecord", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("EditStudyDetail")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "PublishStudy", .ToolBarToolTip = "Publish Study Offer", .ButtonPath = "Publish", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("PublishStudy")})
        End If

        If ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Pupil OrElse ServiceTypeCategorySet = Models.ServiceTypeModel.ServiceTypeCategorySetEnum.Resource Then
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddHire", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddHire", "Add Resource Hire"), .ButtonPath = "HireAdd", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("AddHire")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceAssign", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceAssign", "Assign Resource"), .ButtonPath = "ResourceAssign", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ResourceAssign")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceProvide", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceProvide", "Provide Resource"), .ButtonPath = "ResourceProvide", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ResourceProvide")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ResourceReturn", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResourceReturn", "Return Resource"), .ButtonPath = "ResourceReturn", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ResourceReturn")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "LinkHire", .ToolBarToolTip = XperiosLanguage.GetLanguageString("LinkHire", "Link Hire"), .ButtonPath = "LinkHire", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("LinkHire")})
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "UnLinkHire", .ToolBarToolTip = XperiosLanguage.GetLanguageString("UnLinkHire", "Un Link Hire"), .ButtonPath = "UnLinkHire", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("UnLinkHire")})
        End If


        ' The transfer, offer, progress and invoice items below come after every category group,
        ' for all category sets.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "TransferActivity", .ToolBarToolTip = XperiosLanguage.GetLanguageString("TransferActivity", "Transfer To another activity"), .ButtonPath = "Transfer", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("TransferActivity")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CancelTransferActivity", .ToolBarToolTip = XperiosLanguage.GetLanguageString("CancelTransferActivity", "Cancel Transfer To another activity"), .ButtonPath = "CancelTransfer", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("CancelTransferActivity")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Offer", .ButtonPath = "Offer", .ToolBarToolTip = "Make an Offer", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Offer"), .ToolBarItemToolTipAction = Function() Me.SetToolBarToolTip("Offer")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RevokeItem", .ToolBarToolTip = "Revoke this persons offer", .ButtonPath = "RevokeItem", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RevokeItem")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ReOffer", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReOffer", "Resend the offer"), .ButtonPath = "ReOffer", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("ReOffer")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RequestAcceptance", .ToolBarToolTip = "Request Acceptance", .ButtonPath = "ReOffer", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RequestAcceptance")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "RestoreItem", .ToolBarToolTip = "Restore this activity", .ButtonPath = "RestoreItem", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("RestoreItem")})

        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Progress", .ToolBarToolTip = XperiosLanguage.GetLanguageString("Progress", "Progress To Next Year"), .ButtonPath = "Progress", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Progress")})
        ' This uses the same exact-type test as the first separator, so the desktop tasks root has
        ' no separator before CreateInvoice.
        If Me.RootViewModel.GetType IsNot GetType(DesktopTasksViewModel) Then Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1B", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CreateInvoice", .ToolBarToolTip = XperiosLanguage.GetLanguageString("CreateInvoice", "Create Invoice"), .ButtonPath = "CreateInvoice", .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("CreateInvoice")})

        If IncludeCommunications Then
            Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1B", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
            DefineCommunicationTools()
        End If

        Return Me.ToolBarItems
    End Function
    ''' <summary>
    ''' Applies to the four communication keys only. Each one is offered when the collection from
    ''' the PupilActivityViewModelCollection property exists and has at least one selected row. For
    ''' example, with two rows selected SendSMS returns True, and with an empty or missing
    ''' SelectedList it returns False. Any other key returns Nothing rather than False, so the
    ''' result means "not mine".
    ''' </summary>
    Overrides Function ShowCommunicationTools(ByVal ToolBarItemKey As String) As Boolean?
        Select Case ToolBarItemKey
            Case "SendMail"
                If Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList.Any Then Return True Else Return False
            Case "SendSMS"
                If Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList.Any Then Return True Else Return False
            Case "SecureMessage"
                If Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList.Any Then Return True Else Return False
            Case "AddJournalEntry"
                If Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.SelectedList.Any Then Return True Else Return False
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The pupil activity keys of DefinePupilActivityMenuToolBar: each shows where its handler
    ''' (ProcessCommandAsync) can act, in the list's mode on its current row. Any other key is the
    ''' base's, which hides (Nothing) one it does not know: the keys no handler takes, and
    ''' CancelProgression and RestoreItem, whose handlers stand out of the build (.12.Other).
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The current row is read once, so every key below is judged against the same row. Row is
        ' Nothing when nothing is current, and each case guards against that before reading its
        ' members.
        Dim Row = CurrentListViewModel
        Dim Summary = PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
        ' A withdrawal is made, or its request rejected, from the list or from the withdrawal task.
        Dim Withdrawing = Row IsNot Nothing AndAlso (Summary OrElse PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.WithdrawalRequest)
        ' Example: in ChangeStartTuition mode Summary and Withdrawing are both False, so every
        ' row-based key returns False. UpdateStartDate can still show, because it looks at the
        ' selection and not the current row.
        Select Case ToolBarItemKey
            Case "Exit"
                ' Exit shows only when a close callback has been supplied to the list.
                Return CloseAction IsNot Nothing
            Case "Withdrawal"
                ' Withdrawal and WithdrawalHire split on IsHireType, so for a given row at most
                ' one of them can show. Both also need the row's own AllowWithdrawal check to
                ' pass.
                Return Withdrawing AndAlso Not Row.IsHireType AndAlso Row.AllowWithdrawal()
            Case "WithdrawalHire"
                Return Withdrawing AndAlso Row.IsHireType AndAlso Row.AllowWithdrawal()
            Case "RejectWithdrawal"
                ' A row holding a withdrawal request, as the withdrawal task lists them.
                Return Withdrawing AndAlso Row.Status = "R"
            Case "EditDetail"
                ' Editing is offered only while the row is showing its detail or diary tab.
                Return Summary AndAlso Row IsNot Nothing AndAlso (Row.OnDetailTab OrElse Row.OnDiaryTab)
            Case "EditStartDate"
                Return Summary AndAlso Row IsNot Nothing AndAlso (Row.IsTuitionApplicantType OrElse Row.IsHireType OrElse Row.IsGroupMemberType)
            Case "UpdateStartDate"
                ' The Any test is required because All returns True on an empty sequence. Without
                ' it, the button would show with nothing selected. With three selected rows, one
                ' of which is not a tuition applicant, it returns False.
                Return PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ChangeStartTuition AndAlso SelectedViewModelList.Any AndAlso SelectedViewModelList.All(Function(x) x.IsTuitionApplicantType)
            Case "CancelApplication", "RevokeItem", "ApproveRemissionSubsidy"
                Return Summary AndAlso Row IsNot Nothing
            Case "RejectRemission"
                ' The null-conditional makes a missing row give Nothing, and Nothing IsNot Nothing
                ' is False, so no separate row check is needed. RejectSubsidy below works the same
                ' way.
                Return Summary AndAlso Row?.Remission IsNot Nothing
            Case "RejectSubsidy"
                Return Summary AndAlso Row?.Subsidy IsNot Nothing
            Case "ResourceReturn"
                Return Summary AndAlso Row IsNot Nothing AndAlso Row.IsHireType
            Case "ReOffer", "ReInvite"
                ' This is an exact type comparison, so a row whose type derives from
                ' EventDelegateViewModel does not match.
                Return Summary AndAlso Row IsNot Nothing AndAlso Row.GetType Is GetType(EventDelegateViewModel)
            Case "RequestAcceptance"
                Return Summary AndAlso Row IsNot Nothing AndAlso Row.IsResourceHireServiceType
            Case Else
                ' Keys not listed here, including the category-group keys such as AddHire or
                ' TransferToGroup, fall through to the base for their visibility.
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

    ''' <summary>
    ''' The order matters: the root and parent are assigned before InitialiseViewModel runs, so
    ''' initialisation can use them. IsDependancyViewModel defaults to True when the caller does not
    ''' pass it.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Counts this list toward the root's save stages. Child collections are updated first. Then
    ''' the root's UpdateStages goes up by exactly one if any row's model is added, modified or
    ''' deleted, however many rows changed. For example, with five rows and two modified the root
    ''' goes up by one; with none modified it is unchanged.
    ''' </summary>
    Public Sub IncrementUpdatePupilActivityStages()
        If Me.RootViewModel IsNot Nothing Then
            'sort out any children
            Me.ContactActivityViewModelCollection?.IncrementUpdateStages()
            IncrementAdditionalUpdateStages()
        End If

        ' Rows whose ItemModelBase is Nothing are skipped, so they never count as changes. With no
        ' root, control reaches the Else branch, but the inner check there stops any update.
        If Me.RootViewModel IsNot Nothing AndAlso Me.VmList.Where(Function(x As IPupilActivityViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then
            'do nothing - no changes requiring saving!
        Else
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    Public Property ExtractTables As ObservableCollection(Of ExtractTable)
        Get
            Return m_ExtractTables
        End Get
        Set(value As ObservableCollection(Of ExtractTable))
            ' ChangePropertyValue both stores the new value and reports whether it changed. The
            ' notification is raised only when it did, so assigning the same collection raises no
            ' event.
            If Me.ChangePropertyValue(m_ExtractTables, value, "") Then
                RaisePropertyChanged("ExtractTables")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the extract definition: a "Pupil Activity" parent and three child tables. The parent
    ''' refers to its children by ViewModelID, so the children must be created before the parent.
    ''' Assigning a new collection through the property raises ExtractTables change notification,
    ''' and the parent is added first so it leads the list.
    ''' </summary>
    Public Sub LoadExcel()
        ' The editor-name list this returns is not stored, so this call does not affect the tables
        ' built below.
        LoadExtractTables()
        ExtractTables = New ObservableCollection(Of ExtractTable)
        Dim EventTable As New ExtractTable With {.TableName = "tblEvent", .TableDsc = "tblEvent"}
        Dim GroupTable As New ExtractTable With {.TableName = "tblGroup", .TableDsc = "tblGroup"}
        Dim Table3 As New ExtractTable With {.TableName = "tblTable3", .TableDsc = "tblTable3"}
        Dim PupilActivityTable As ExtractTable = New ExtractTable With {.TableName = "Pupil Activity", .TableDsc = "List of Pupil Activities", .ChildTables = New List(Of Guid)({EventTable.ViewModelID, GroupTable.ViewModelID, Table3.ViewModelID})}
        ExtractTables.Add(PupilActivityTable)
        ExtractTables.Add(EventTable)
        ExtractTables.Add(GroupTable)
        ExtractTables.Add(Table3)
    End Sub

    ''' <summary>
    ''' Uses reflection to gather the editor names declared on PupilActivityViewModel's public
    ''' properties. For each property it takes the first VSEditor attribute and reads that
    ''' attribute's first constructor argument as the name, skipping names already collected. The
    ''' result is distinct names in order of first appearance. This requires every VSEditor usage to
    ''' pass at least one constructor argument; otherwise indexing ConstructorArguments(0) fails.
    ''' </summary>
    Private Function LoadExtractTables() As List(Of String)
        Dim EditorNames As New List(Of String)
        For Each prop As PropertyInfo In GetType(PupilActivityViewModel).GetProperties()
            Dim Editor As CustomAttributeData = prop.CustomAttributes.Where(Function(x As CustomAttributeData) x.AttributeType = GetType(Core.VSEditor)).FirstOrDefault
            If Editor IsNot Nothing Then
                Dim EditorName As Object = Editor.ConstructorArguments(0).Value
                If Not EditorNames.Contains(CStr(EditorName)) Then
                    EditorNames.Add(CStr(EditorName))
                End If
            End If
        Next
        Return EditorNames
    End Function

    ''' <summary>
    ''' Overridable hook that returns False here, so the new-pupil save is not shown unless a
    ''' derived class overrides it.
    ''' </summary>
    Protected Friend Overridable Function OKTOShowNewPupilSave() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Overridable flag that is True here, so hires are visible unless a derived class overrides
    ''' it.
    ''' </summary>
    Public Overridable ReadOnly Property HiresVisible As Boolean
        Get
            Return True
        End Get
    End Property
End Class
