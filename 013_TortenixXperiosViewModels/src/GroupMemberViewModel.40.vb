' Adds the group member's bindable properties to its view model, along with the calls that load it
' and send commands to the server. Read-only values come first from the member's lookup
' (LKGroupMemberViewModel), its activity lookup or its service type lookup, and fall back to the
' owning GroupViewModel's values when the lookup is Nothing. Settable flags go through
' ChangePropertyValue and raise PropertyChanged only when that call reports a change. Invitations,
' start date, diary rescheduling and recalculation are all delegated to the member lookup. Loads
' go through LoadLKActivityItemAsync, which fetches the record only when none is held and can then
' refresh the member's diary entries.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            ' The member's own service type lookup takes precedence. When LKServiceTypeViewModel
            ' is Nothing, the ?. yields Nothing and If() returns the group's setting instead. The
            ' label and formatted value below follow the same fallback.
            Return If(LKServiceTypeViewModel?.InvoiceFrequency_Visible, GroupViewModel.ServiceType_InvoiceFrequency_Visible)
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Return If(LKServiceTypeViewModel?.InvoiceFrequency_Label, GroupViewModel.ServiceType_InvoiceFrequency_Label)
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Return If(LKServiceTypeViewModel?.InvoiceFrequency_Formatted, GroupViewModel.ServiceType_InvoiceFrequency_Formatted)
        End Get
    End Property

    Public Property GroupViewModel As GroupViewModel
        Get
            Return m_GroupViewModel
        End Get
        Set(value As GroupViewModel)
            ' The property name is raised only when ChangePropertyValue returns True, so assigning
            ' the current value again notifies no binding. The other settable properties here work
            ' the same way.
            If ChangePropertyValue(Of GroupViewModel)(m_GroupViewModel, value) Then
                RaisePropertyChanged("GroupViewModel")
            End If
        End Set
    End Property

    Public Property MembershipIsExpanded As Boolean
        Get
            Return m_MembershipIsExpanded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_MembershipIsExpanded, value) Then
                RaisePropertyChanged("MembershipIsExpanded")
            End If
        End Set
    End Property

    Public ReadOnly Property WarningMessageVisible As Boolean
        Get
            ' The warning needs both a group activity rate and at least one visible reduction
            ' field. For example, a rate with only Bursary2_Visible true shows it, while no rate
            ' at all hides it whatever the flags are.
            Return GroupID_ActivityRate.HasValue AndAlso (Remission_Visible OrElse Bursary1_Visible OrElse Bursary2_Visible)
        End Get
    End Property

    Public Property TransferRequired As Boolean
        Get
            Return m_TransferRequired
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_TransferRequired, value) Then
                RaisePropertyChanged("TransferRequired")
            End If
        End Set
    End Property

    Public Property Alumni As Boolean
        Get
            Return m_Alumni
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_Alumni, value) Then
                RaisePropertyChanged("Alumni")
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ServiceType_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ServiceType_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property
    Public ReadOnly Property ServiceType_ServiceTypeDsc As String
        Get
            ' Design mode returns fixed text so the designer needs no loaded data. Otherwise the
            ' activity lookup is preferred, then the group lookup's description, and the result is
            ' Nothing when both are absent.
            If Bootstrapper.IsDesignMode Then
                Return "(Service Type)"
            Else
                If LKPupilActivityViewModel IsNot Nothing Then
                    Return LKPupilActivityViewModel.GetValue(Of String)("ServiceTypeDsc")
                Else
                    Return GroupID_GroupLK?.ServiceTypeDsc
                End If
            End If
        End Get
    End Property


    Public ReadOnly Property Group_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Group", "Group")
        End Get
    End Property

    Public ReadOnly Property Group_Visible As Boolean
        Get
            ' This is a reference comparison: the group field is hidden only when the root view
            ' model is the very GroupViewModel instance held here. It is also hidden when both are
            ' Nothing.
            Return RootViewModel IsNot GroupViewModel
        End Get
    End Property

    Public ReadOnly Property Area As Guid?
        Get
            Return LKGroupMemberViewModel?.Area
        End Get
    End Property

    Private m_ShowAddDetail As Boolean
    Public Property ShowAddDetail As Boolean
        Get
            Return m_ShowAddDetail
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowAddDetail, value) Then
                RaisePropertyChanged(NameOf(ShowAddDetail))
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProgressedTo As Guid?
        Get
            Return LKGroupMemberViewModel?.ProgressedTo
        End Get
    End Property


    Public Overrides Property ServiceType As Guid
        Get
            ' Precedence is design mode first, then the group's service type when no activity
            ' lookup is loaded, then the activity lookup's stored value. Assigning this property
            ' always throws.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Empty
            ElseIf LKPupilActivityViewModel Is Nothing Then
                Return GroupID_ServiceType
            Else
                Return LKPupilActivityViewModel.GetValue(Of Guid)(NameOf(ServiceType))
            End If
        End Get
        Set(value As Guid)
            Throw New Exception("Setting ServiceType Not Implemented")
        End Set
    End Property

    Public Overrides ReadOnly Property ActivityDsc As String
        Get
            ' The description comes from the member lookup's GroupDsc when a lookup is loaded,
            ' otherwise from the group's own description.
            Return If(LKGroupMemberViewModel Is Nothing, GroupID_GroupDsc, LKGroupMemberViewModel.GroupDsc)
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString(NameOf(Name_Label), "Name")
        End Get
    End Property

    Public ReadOnly Property Venue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Venue", "Venue")
        End Get
    End Property

    Public ReadOnly Property PupilDetailsHeader_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Yields Nothing when no member lookup is loaded.
                Return LKGroupMemberViewModel?.GetValue(Of Guid?)(NameOf(TransferedTo))
            End If
        End Get
    End Property

    Private m_TransferedToGroupMemberViewModel As GroupMemberViewModel
    ''' <summary>
    ''' This flag makes the search below run once per instance, even when it finds nothing. Later
    ''' reads return the cached result without searching again.
    ''' </summary>
    Private LookedForTransferedTo As Boolean
    Public ReadOnly Property TransferedToGroupMemberViewModel As GroupMemberViewModel
        Get
            If Not LookedForTransferedTo Then
                LookedForTransferedTo = True
                ' ActivityID is compared with a nullable value. When TransferedTo is Nothing the
                ' comparison yields Nothing, which Where treats as False, so no member matches and
                ' the result stays Nothing.
                m_TransferedToGroupMemberViewModel = ParentCollection.VmList.Where(Function(x) x.ActivityID = TransferedTo).FirstOrDefault

                If m_TransferedToGroupMemberViewModel Is Nothing Then
                    If ParentCollection.FilterBy <> PupilActivityViewModelCollection.FilterByEnum.FilterByDebtor AndAlso ParentCollection.FilterBy <> PupilActivityViewModelCollection.FilterByEnum.FilterByPupil Then
                        Task.Run(Async Function()
                                     Await Task.Yield
                                 End Function)
                    End If
                Else
                    ' When a match is found, the getter raises its own change notification so
                    ' bindings read the cached member.
                    RaisePropertyChanged("TransferedToGroupMemberViewModel")
                End If
            End If
            Return m_TransferedToGroupMemberViewModel
        End Get
    End Property

    Public ReadOnly Property TransferToLabel As String
        Get
            Return "Transfered To"
        End Get
    End Property
    Public ReadOnly Property TransferFromLabel As String
        Get
            Return "Transfered From"
        End Get
    End Property


    Public Overrides Property LedgerCode As Guid?
        Get
            ' Reads the member lookup without a Nothing check, so it requires
            ' LKGroupMemberViewModel to be loaded.
            Return LKGroupMemberViewModel.LedgerCode

        End Get
        Set(value As Guid?)
        End Set
    End Property

    Public Overrides ReadOnly Property LedgerCode_Visible As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property LedgerCode_Label As String
        Get
            Return "Ledger Code"
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc As String
        Get
            ' With no member lookup, the description and reference below both return an empty
            ' string.
            If LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.LedgerCodeDsc
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeDsc_Visible As Boolean
        Get
            If LKGroupMemberViewModel IsNot Nothing Then
                ' The description and reference become visible together, and only when the member
                ' lookup holds a ledger code.
                Return LKGroupMemberViewModel.LedgerCode.HasValue
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef As String
        Get
            If LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.LedgerCodeRef
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property LedgerCode_LedgerCodeRef_Visible As Boolean
        Get
            If LKGroupMemberViewModel IsNot Nothing Then
                Return LKGroupMemberViewModel.LedgerCode.HasValue
            Else
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property LedgerCode_LedgerCodeRef_Label As String
        Get
            Return "Ledger Code Ref"
        End Get
    End Property

    Public ReadOnly Property Pupil_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property Membership_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Membership_Header", "Membership")
        End Get
    End Property

    Public ReadOnly Property Billing_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Billing_Header", "Billing")
        End Get
    End Property

    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(ByVal LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case NameOf(ActivityRate)
                ' Keeps rates that are not archived and have type "G". A rate with charge basis
                ' "Y" is kept only when the service type lookup exists and its InvoiceFrequency is
                ' "Y". For example, a "Y" basis rate is dropped when LKServiceTypeViewModel is
                ' Nothing. A Nothing list yields Nothing.
                Return LKList?.Where(Function(x) x.Archive = False AndAlso DirectCast(x, ILKActivityRateViewModel).ActivityRateType = "G" AndAlso
                    (DirectCast(x, ILKActivityRateViewModel).ActivityRateChargeBasis <> "Y" OrElse (LKServiceTypeViewModel IsNot Nothing AndAlso LKServiceTypeViewModel.InvoiceFrequency = "Y"))).ToList

            Case NameOf(Remission)
                ' A bitwise And keeps remissions whose ServiceTypeCategoryGroup includes the
                ' GroupMembership flag. This branch expects LKList to be a list, because it has no
                ' ?. guard.
                Return LKList.Where(Function(x) x.Archive = False AndAlso (CType(x, ILKRemissionViewModel).ServiceTypeCategoryGroup And RemissionModel.ServiceTypeCategoryGroupEnum.GroupMembership) <> 0).ToList
            Case Else
                ' Every other lookup name is filtered by the base class.
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function

    Public Overrides Async Function TabIndexChangedAsync(NewTabIndex As Integer) As Task

        ' In AddActivity display mode tab changes trigger no load. In other modes the base class
        ' handles each tab.
        If DisplayMode = IPupilActivityViewModel.DisplayModeEnum.AddActivity Then
            'Do nothing
        Else
            Select Case NewTabIndex
                Case 1 'Pupil's datail
                    Await MyBase.TabIndexChangedAsync(NewTabIndex) 'Ensures activty result is loaded
                Case Else
                    Await MyBase.TabIndexChangedAsync(NewTabIndex) 'Ensures activty result is loaded, and activity metrics if required
            End Select
        End If
    End Function

    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        ' Returns False for every property and leaves FormattedValue as it was passed in.
        Return False
    End Function

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' Always returns a successful reply without checking anything.
        Return New ServerReplyContext(True)
    End Function

    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
        ' The mask is set after the base call so that 1 is the value that remains. With 1,
        ' LoadLKActivityItemAsync fetches only the record and skips the diary refresh.
        IncludeDependantsMask = 1
    End Sub

    Public Overrides Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
        ' BeforeGetItem must run first, because the load reads Me.IncludeDependantsMask as its
        ' default mask.
        BeforeGetItem()
        Return Await LoadLKActivityItemAsync(NameOf(LKGroupMemberViewModel))
    End Function

    ''' <summary>
    ''' Send the member a reinvite email, define a new inviation date and set the members status to RI
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Public Async Function ReInviteAsync(ByVal ServiceType_ServiceTypeLK As LKServiceTypeModel, ByVal GroupDsc As String) As Task(Of ServerReplyContext)

        ' The member lookup, the group and the pupil must all be present. Otherwise an
        ' unsuccessful reply is returned and no server command is sent.
        If LKGroupMemberViewModel IsNot Nothing AndAlso GroupViewModel IsNot Nothing AndAlso PupilViewModel IsNot Nothing Then
            Return Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_SendGroupInvitation, ServiceType_ServiceTypeLK, GroupDsc)

        End If
        Return New ServerReplyContext(False)

    End Function

    Public Overloads Async Function LoadLookupGroupEvidenceAsync() As Task(Of ServerReplyContext)

        ' ReloadVm is an Async Sub and cannot be awaited. The TaskCompletionSource lets this
        ' method await its result, or receive its exception.
        Dim tcs As New TaskCompletionSource(Of ServerReplyContext)()

        ReloadVm("LUGroupEvidenceList", tcs)

        Return Await tcs.Task

    End Function

    ''' <summary>
    ''' Send the member an Audition email, that prompts for a boolean success response
    ''' </summary>
    ''' <returns>ServerReplyContext</returns>
    Protected Friend Async Function SendAuditionInviteEmailAsync(AuditionDsc As String) As Task(Of ServerReplyContext)
        ' Uses the same three preconditions as ReInviteAsync. If any is missing, no email command
        ' is sent.
        If LKGroupMemberViewModel IsNot Nothing AndAlso GroupViewModel IsNot Nothing AndAlso PupilViewModel IsNot Nothing Then
            Return Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_SendGroupAuditionInvitation, AuditionDsc)
        End If
        Return New ServerReplyContext(False)
    End Function


#Region "Audition Exceptions"

#End Region

#Region "Calculation Engine"

    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))


        ' The member lookup must be loaded, because the calculation is delegated to it. Its fee
        ' reaches the card as the hire's, study's and tuition's do (CalculationOutput).
        Dim Reply = Await LKGroupMemberViewModel.Recalculate(AcademicYearTerm)
        ' CalculationOutput is replaced only on success, so a failed recalculation keeps the
        ' previous output.
        If Reply.Success Then CalculationOutput = Reply.ReplyObject
        Return Reply

    End Function

#End Region

#Region "Start Date"

    Public Async Function DefineEditStartDateAsync() As Task(Of ServerReplyContext)

        Dim result = Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_DefineStartDate)
        ' On failure the server's reply is returned unchanged. On success a fresh success reply is
        ' returned in its place.
        If result.Success Then

        Else
            Return result
        End If


        Return New ServerReplyContext(True)
    End Function


#End Region

#Region "Diary"

    Public Async Function LoadPupilDiaryAsync() As Task(Of ServerReplyContext)
        ' The mask 1 + 2 + 4 + 8 = 15 asks for the record plus all three dependant bits. Any bit
        ' above 1 makes LoadLKActivityItemAsync refresh the diary.
        Return Await LoadLKActivityItemAsync(NameOf(LKGroupMemberViewModel), 1 + 2 + 4 + 8)
    End Function

    Public Async Function ReschedulePupilDiaryAsync() As Task(Of ServerReplyContext)
        Dim loadResult As ServerReplyContext = Await LoadPupilDiaryAsync()

        ' Rescheduling is sent only when the diary load succeeded. Otherwise the load's failure
        ' reply is passed back to the caller.
        If loadResult.Success Then
            Return Await LKGroupMemberViewModel.ExecuteGlobalCommandAsync(LK_GroupMemberCommand_ReschedulePupilDiary)
        Else
            Return loadResult
        End If

    End Function

    ''' <summary>
    ''' Loads the activity's record for the lookup of that name (by the lookup's ID) when none is held,
    ''' with the dependants the mask asks (IncludeDependantsMask, as BeforeGetItem leaves it, when
    ''' none is given). The record is bit 1; any bit above it reads the pupil's diary again, the
    ''' member's own entries of its list's diary (PupilDiaryViewModels).
    ''' </summary>
    Private Async Function LoadLKActivityItemAsync(LKName As String, Optional IncludeDependantsMask As Integer? = Nothing) As Task(Of ServerReplyContext)
        ' A mask passed by the caller overrides the instance's IncludeDependantsMask.
        Dim Mask As Integer = If(IncludeDependantsMask, Me.IncludeDependantsMask)
        Dim Reply As New ServerReplyContext
        If ItemModel Is Nothing Then
            ' Late-bound read of the property named by LKName, for example
            ' "LKGroupMemberViewModel". Its ID identifies the record, so that property must not be
            ' Nothing here.
            Dim LK As ILKBaseViewModel = CallByName(Me, LKName, CallType.Get)
            Reply = Await GetItemAsync(LK.ID, Mask)
            If Not Reply.Success Then Return Reply
        End If
        ' Worked example: with mask 1, (1 And Not 1) = 0, so the method returns right after the
        ' record. With mask 15, the result is 14, so the diary is refreshed, but only if the
        ' parent collection has a diary collection.
        If (Mask And Not 1) = 0 OrElse ParentCollection?.DiaryViewModelCollection Is Nothing Then Return Reply

        Dim Diary = ParentCollection.DiaryViewModelCollection
        ' ToList takes a snapshot first, so removing entries does not alter the sequence being
        ' enumerated. Clearing this member's entries before fetching keeps them from appearing
        ' twice.
        For Each Entry In Diary.VmList.Where(Function(x) x.Owner = ActivityID).ToList()
            Diary.VmList.Remove(Entry)
        Next
        Dim DiaryReply = Await Diary.GetItemsByOwnerAsync(ActivityID)
        ' On a diary failure the converted diary reply is returned and IsPupilDiaryLoaded is left
        ' unchanged.
        If Not DiaryReply.Success Then Return DiaryReply.ToServerReplyContext
        IsPupilDiaryLoaded = True
        RaisePropertyChanged(NameOf(PupilDiaryViewModels))
        ' Returns the record's reply. When ItemModel was already held, this is the newly
        ' constructed reply, because no record fetch ran.
        Return Reply
    End Function

    ''' <summary>
    ''' Reads the member's list of that name again and completes Reloaded with the reply: the
    ''' LUGroupEvidenceList is its group evidence.
    ''' </summary>
    Private Async Sub ReloadVm(VmName As String, Reloaded As TaskCompletionSource(Of ServerReplyContext))
        Try
            Select Case VmName
                Case "LUGroupEvidenceList"
                    ' The evidence collection is created on first use, with the root view model
                    ' and this member as its owners.
                    If GroupEvidenceViewModelCollection Is Nothing Then GroupEvidenceViewModelCollection = New GroupEvidenceViewModelCollection(RootViewModel, Me)
                    Reloaded.SetResult(Await GroupEvidenceViewModelCollection.GetItemsByGroupMemberIDAsync(GroupMemberID, True))
                Case Else
                    ' An unknown list name throws inside the Try. Together with fetch failures, it
                    ' ends up in the catch, so the awaiting caller always gets either a result or
                    ' an exception.
                    Throw New ArgumentOutOfRangeException(NameOf(VmName), VmName, "No list of that name")
            End Select
        Catch ex As Exception
            Reloaded.SetException(ex)
        End Try
    End Sub

#End Region

#Region "Temporary ServiceType"

    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            ' The service type lookup is ServiceType_ServiceTypeLK. It feeds the invoice frequency
            ' fallbacks and the ActivityRate filter above.
            Return ServiceType_ServiceTypeLK
        End Get
    End Property

    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            ' Group members always report the GroupMember service type category.
            Return ServiceTypeModel.ServiceTypeCategoryEnum.GroupMember
        End Get
    End Property

#End Region

End Class
