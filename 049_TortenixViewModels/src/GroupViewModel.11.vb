' Adds to the partial GroupViewModel the read-only fields of the linked activity section and
' activity level, media and member-list bindings, tab and toolbar rules, and a designer instance.
' Field values come from lookup view models. Labels come from UserGetLabelDsc or a text-string
' fallback, and visibility from UserCodeCheckVisibility together with ViewMode.
' InitialiseViewModel creates the FinanceManager and the member collection, which the filter,
' toolbar and communication members then consult. Most toolbar and filter decisions depend on
' SelectedTabIndex, where tab 0 handles record add and edit and tab 1 handles the member
' collection.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

Partial Public Class GroupViewModel
    Inherits RecordCardBaseViewModel(Of GroupModel)

#Region "View Model Properties..."

#Region " Activity Section / Activity Level "

    ''' <summary>
    ''' In design mode a fixed placeholder is returned, so the designer shows text without resolving
    ''' a lookup. At run time the null-conditional yields Nothing when no activity section lookup is
    ''' resolved.
    ''' </summary>
    <VSEditor("tblActivitySection", "ActivitySectionDsc", MaxLength:=255)>
    Public ReadOnly Property ActivitySection_ActivitySectionDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivitySectionDsc Value)"
            Else
                Return ActivitySection_ActivitySectionLK?.ActivitySectionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Label As String
        Get
            Dim FormattedValue As String = ""
            ' This class's UserGetLabelDsc only answers "CentreID_Label" and returns False for
            ' this key, so the label comes from GetTextString with "ActivitySectionDsc" as key and
            ' "Activity Section" as default text.
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionDsc", FormattedValue) Then FormattedValue = EnsembleViewModel.GetTextString("ActivitySectionDsc", "Activity Section")
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionDsc_Visible As Boolean
        Get
            ' Hidden and Visible from the user hook win outright. UseDefault hides the field only
            ' in View mode when it is empty. In VB a Nothing string compares equal to "", so a
            ' missing lookup also hides it. In edit modes the field always shows.
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivitySection_ActivitySectionDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivitySection", "ActivitySectionNarrative", MaxLength:=1024)>
    Public ReadOnly Property ActivitySection_ActivitySectionNarrative As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivitySectionNarrative Value)"
            Else
                ' Returns Nothing when ActivitySection_ActivitySectionLK is Nothing, which the
                ' matching _Visible property treats as empty in View mode.
                Return ActivitySection_ActivitySectionLK?.ActivitySectionNarrative
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ActivitySection_ActivitySectionNarrative", FormattedValue) Then FormattedValue = EnsembleViewModel.GetTextString("ActivitySectionNarrative", "Activity Section Narrative")
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ActivitySectionNarrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ActivitySectionNarrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivitySection_ActivitySectionNarrative = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivitySection", "ImageExists")>
    Public ReadOnly Property ActivitySection_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' The null-conditional gives a Nullable Boolean that is Nothing when there is no
                ' lookup, and If(..., False) turns that into False.
                Return If(ActivitySection_ActivitySectionLK?.ImageExists, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ImageExists_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ActivitySection_ImageExists", FormattedValue) Then FormattedValue = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivitySection_ImageExists_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_ImageExists")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A Boolean has no empty state, so under UseDefault this field is visible in
                    ' every view mode. Only the user hook can hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivitySection", "Archive")>
    Public ReadOnly Property ActivitySection_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' Same fallback as ImageExists: with no resolved section the archive flag reads
                ' False.
                Return If(ActivitySection_ActivitySectionLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Archive_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ActivitySection_Archive", FormattedValue) Then FormattedValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivitySection_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivitySection_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
        Get
            ' ActivityLevel is nullable. With no level set the lookup resolves to Nothing, and the
            ' cached field is neither read nor cleared.
            If ActivityLevel.HasValue Then
                ' If the lookup list is not loaded yet, Nothing is returned without touching the
                ' cache, so a later read can still resolve once the list exists.
                If ActivityLevelLK Is Nothing Then Return Nothing
                ' The cached entry is reused while its ID still matches ActivityLevel, and the
                ' list is only scanned again when the level changes. If no entry matches, the
                ' field stays Nothing.
                If m_ActivityLevel_ActivityLevelLK Is Nothing OrElse m_ActivityLevel_ActivityLevelLK.ID <> ActivityLevel Then
                    m_ActivityLevel_ActivityLevelLK = Nothing
                    For Each lk As LKActivityLevelViewModel In ActivityLevelLK
                        If lk.ID = ActivityLevel Then
                            m_ActivityLevel_ActivityLevelLK = lk
                            Exit For
                        End If
                    Next
                End If
                Return m_ActivityLevel_ActivityLevelLK
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKActivityLevelViewModel)
            ' The cache is replaced first. Assigning Nothing only clears the cache and leaves
            ' ActivityLevel as it was.
            m_ActivityLevel_ActivityLevelLK = value
            ' The explicit Is Nothing test is needed because comparing a Nothing nullable gives
            ' Nothing, which If treats as False. For example, with ActivityLevel 3 and a lookup of
            ' ID 5, ActivityLevel becomes 5 and the record is marked Modified. With a lookup of ID
            ' 3 nothing changes.
            If m_ActivityLevel_ActivityLevelLK IsNot Nothing AndAlso (ActivityLevel <> m_ActivityLevel_ActivityLevelLK.ID OrElse ActivityLevel Is Nothing) Then
                ActivityLevel = m_ActivityLevel_ActivityLevelLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityLevel_DisplayName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(DisplayName)"
            Else
                ' DisplayName follows whatever entry the getter above resolves, so it is Nothing
                ' when ActivityLevel is unset or matches no entry.
                Return ActivityLevel_ActivityLevelLK?.DisplayName
            End If
        End Get
    End Property

    <VSEditor("tblActivityLevel", "ActivityLevelDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityLevel_ActivityLevelDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ActivityLevelDsc Value)"
            Else
                Return ActivityLevel_ActivityLevelLK?.ActivityLevelDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ActivityLevel_ActivityLevelDsc", FormattedValue) Then FormattedValue = EnsembleViewModel.GetTextString("ActivityLevelDsc", "Activity Level")
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_ActivityLevelDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_ActivityLevelDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty-or-Nothing hides the level description in View mode, same rule as
                        ' the section description.
                        If ActivityLevel_ActivityLevelDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblActivityLevel", "Archive")>
    Public ReadOnly Property ActivityLevel_Archive As Boolean
        Get
            If Bootstrapper.isDesignMode Then
                Return False
            Else
                ' With no resolved level entry the archive flag reads False.
                Return If(ActivityLevel_ActivityLevelLK?.Archive, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Archive_Label As String
        Get
            Dim FormattedValue As String = ""
            If Not UserGetLabelDsc("ActivityLevel_Archive", FormattedValue) Then FormattedValue = EnsembleViewModel.GetTextString("Archive", "Archive")
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property ActivityLevel_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityLevel_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region " Multiple Media "

    Public Property MediaData() As Byte()
        Get
            Return m_MediaData
        End Get
        Set(ByVal value As Byte())
            ' Only a real change does anything. Then Modified and MediaHasChanged are set, and
            ' ImageExists follows whether the new data is Nothing, so clearing the bytes also
            ' clears ImageExists.
            If ChangePropertyValue(m_MediaData, value) Then
                RaisePropertyChanged("MediaData")
                Modified = True
                MediaHasChanged = True
                If value Is Nothing Then
                    ImageExists = False
                Else
                    ImageExists = True
                End If
            End If
        End Set
    End Property

    Public Property ContentType() As String
        Get
            Return m_ContentType
        End Get
        Set(ByVal value As String)
            ' Unlike MediaData, a content type change raises the notification but does not set
            ' Modified.
            If ChangePropertyValue(m_ContentType, value) Then RaisePropertyChanged("ContentType")
        End Set
    End Property

    Private Property MediaHasChanged As Boolean

    Public ReadOnly Property LinkURL As String
        Get
            ' Composed from the portal address for the live or test setting and the customer
            ' prefix, then the customer number, then GroupID as the query value. It changes
            ' whenever GroupID or the current customer does.
            Return String.Format("{0}/Registration/Booking/{1}?c={2}&v=4", WebPortalAddress(ProxyHelper.LiveOrTest, EnsembleViewModel.CurrentCustomer.CustomerPrefix), EnsembleViewModel.CurrentCustomer.CustomerNo, GroupID.ToString)
        End Get
    End Property

#End Region


''' <summary>
''' FilterOn lives on the member collection rather than on this view model, so it has meaning only
''' after InitialiseViewModel has created that collection.
''' </summary>
Public Property FilterOn As Boolean
    Get
        If GroupMemberViewModelCollection Is Nothing = False Then
            Return GroupMemberViewModelCollection.FilterOn
        Else
            ' For a Boolean property, Nothing converts to False, so with no collection the filter
            ' reads as off.
            Return Nothing
        End If
    End Get
    Set(value As Boolean)
        If GroupMemberViewModelCollection Is Nothing = False Then
            ' The value is written to the collection's own flag. Only on a real change are
            ' bindings notified and the toolbar refreshed, so the filter on and off buttons swap.
            If ChangePropertyValue(GroupMemberViewModelCollection.FilterOn, value) Then
                RaisePropertyChanged("FilterOn")
                RefreshToolBar()
            End If
        End If
    End Set
End Property

Public Property GroupMemberViewModelCollection As GroupMemberViewModelCollection
    Get
        Return m_GroupMemberViewModelCollection
    End Get
    Set(value As GroupMemberViewModelCollection)
        ' Replacing the collection notifies bindings, but FilterOn is not re-raised, so its
        ' binding updates only on its own next change.
        If ChangePropertyValue(m_GroupMemberViewModelCollection, value) Then RaisePropertyChanged("GroupMemberViewModelCollection")
    End Set
End Property

#End Region

#Region " Current Presented Control Properties.. "

    Public ReadOnly Property DragMembers_Label As String
        Get
            ' GetLanguageString returns a localised text for the key, with the second argument as
            ' the default wording.
            Return GetLanguageString("DragMembers_Label", "Drag members to one of these Groups")
        End Get
    End Property

    Public ReadOnly Property DragMembers_ToolTip As String
        Get
            Return GetLanguageString("DragMembers_ToolTip", "Drag any Members drop on to one of these Studies")
        End Get
    End Property

    Public ReadOnly Property Date_Label As String
        Get
            Return GetLanguageString("Date_Label", "     Date : ")
        End Get
    End Property

    Public ReadOnly Property Pupil_Header As String
        Get
            Return GetLanguageString("Pupil_Header", "Pupil Details")
        End Get
    End Property

    Public ReadOnly Property Booker_Header As String
        Get
            Return GetLanguageString("Booker_Header", "Booker")
        End Get
    End Property

    Public ReadOnly Property Membership_Header As String
        Get
            Return GetLanguageString("Membership_Header", "Membership")
        End Get
    End Property

    Public ReadOnly Property Information_Header As String
        Get
            Return GetLanguageString("Information_Header", "Information")
        End Get
    End Property

    Public ReadOnly Property Billing_Header As String
        Get
            Return GetLanguageString("Billing_Header", "Billing")
        End Get
    End Property

    Public ReadOnly Property TabDetail_Label As String
        Get
            Return GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabMembers_Label As String
        Get
            Return GetLanguageString("TabMembers_Label", "Members")
        End Get
    End Property

    Public ReadOnly Property TabInstructions_Label As String
        Get
            Return GetLanguageString("TabInstructions_Label", "Instructions")
        End Get
    End Property

    Public ReadOnly Property TabCatalogue_Label As String
        Get
            Return GetLanguageString("TabCatalogue_Label", "Catalogue")
        End Get
    End Property

#End Region


#Region " Public Methods "

Public Overrides Sub InitialiseViewModel()

    ' Both objects are created here, and DefineMenuToolBar and ShowToolBarTool dereference them
    ' without null checks, so this must run before the toolbar is built.
    FinanceManager = New FinanceManager(Me, ParentContainerViewModel)

    GroupMemberViewModelCollection = New GroupMemberViewModelCollection(Me, ParentContainerViewModel, Me, True) With {
        .ShowActivityDscInGrid = False,
        .ShowFinanceInGrid = True,
        .ShowPupilDetailsInGrid = True,
        .ShowPupil = True,
        .ShowDebtor = True,
        .AllowAddPupil = True,
        .AllowWithdrawalAction =
            Function()
                ' The lambda is evaluated each time the collection asks, not once here. Withdrawal
                ' is allowed only while the current member's status is "A".
                If GroupMemberViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso GroupMemberViewModelCollection.CurrentGroupMemberViewModel.Status = "A" Then
                    Return True
                Else
                    Return False
                End If
            End Function
    }

End Sub


''' <summary>
''' FormattedValue is a ByRef output. It is written only when True is returned, and on False callers
''' keep their own fallback text.
''' </summary>
Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case PropertyName
        Case "CentreID_Label"
            FormattedValue = GetLanguageString("CentreID_Label", "Centre")
            Return True
        Case Else
    End Select

    Return False

End Function


Public Overrides Sub ViewModeChanged()

    ' The member collection gets the same view mode, so its grid switches between view and edit
    ' together with the record.
    If GroupMemberViewModelCollection Is Nothing = False Then
        GroupMemberViewModelCollection.ViewMode = ViewMode
    End If

End Sub

Public Overrides Function UserGetFormWidth() As Integer

    Return 1200

End Function

Public Overrides Function GetTabVisible(parameter As Object) As Boolean

    ' The parameter is an Object compared with strings. The Catalogue tab follows
    ' ActivitySection_IsChecked, the Applicants and Statistics tabs appear only in View mode, and
    ' any other tab name is always visible.
    Select Case parameter

        Case "Catalogue"

            If ActivitySection_IsChecked = True Then
                Return True
            Else
                Return False
            End If
        Case "Applicants", "Statistics"
            If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                Return True
            Else
                Return False
            End If
        Case Else

            Return True

    End Select

End Function


Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)

    ' The base handling runs first, and then dependent bindings are refreshed.
    MyBase.PropertyModified(Of T)(PropertyName, OldValue, SetModified)

    Select Case PropertyName

        Case "ActivitySection_IsChecked"

            ' GetTabVisible and the ActivityLevel visibility both read ActivitySection_IsChecked,
            ' so toggling it must re-raise these to show or hide the Catalogue tab and the level
            ' field.
            RaisePropertyChanged("TabVisible")
            RaisePropertyChanged("ActivityLevel_Visible")

        Case Else

    End Select

End Sub

Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
    Select Case PropertyName
        Case "ActivityLevel"
            ' ActivityLevel is forced visible or hidden purely by ActivitySection_IsChecked,
            ' regardless of ViewMode. Every other name gets UseDefault, which sends the _Visible
            ' properties above to their default branch.
            If ActivitySection_IsChecked Then Return TortenixCoreEnums.CheckVisibilityEnum.Visible Else Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
        Case Else
    End Select

    Return TortenixCoreEnums.CheckVisibilityEnum.UseDefault

End Function


Public Overrides Function SetDefaults() As Boolean

    ' The defaults are applied in order and the method stops at the first missing prerequisite.
    ' Values already assigned, such as StartDateOption and LedgerCode, stay set even when a later
    ' check returns False.
    StartDateOption = 1

    If AvailableLedgerCodeLK.Count = 0 Then
        BaseViewModel.DisplayErrorMessage("Add New Group", "Before adding new Groups you must first create at least one Ledger Code")
        Return False
    Else
        LedgerCode = AvailableLedgerCodeLK(0).ID
    End If

    ' Only service types in the GroupMembership category count. The first such type in list order
    ' becomes the default, matching what OKToSave later demands.
    If AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.GroupMembership).Count = 0 Then
        BaseViewModel.DisplayErrorMessage("Add New Group", "Before adding new Groups you must first create at least one Service Type with an Group Category")
        Return False
    Else
        ServiceType = AvailableServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.GroupMembership).FirstOrDefault().ID
    End If

    If AvailableVATCodeLK.Count = 0 Then
        BaseViewModel.DisplayErrorMessage("Add New Group", "Before adding new Groups you must first create at least one VAT Code")
        Return False
    Else
        ' The first VAT code in list order becomes the default. The Count check above guarantees
        ' FirstOrDefault is not Nothing here.
        VATCode = AvailableVATCodeLK.FirstOrDefault.ID
    End If

    Return True

End Function

Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)

    ' Only service type lists are narrowed, to categories whose enum value is above GroupCategory.
    ' Any other list type, or a missing ServiceTypeLK, gives Nothing.
    If GetType(ListType) Is GetType(LKServiceTypeViewModel) AndAlso ServiceTypeLK IsNot Nothing Then
        Return ServiceTypeLK.Where(Function(lk) lk.ServiceTypeCategory > ServiceTypeCategoryEnum.GroupCategory)
    End If

    Return Nothing

End Function


Protected Overrides Function OKToSave() As ServerReplyContext

    Dim context As New ServerReplyContext

    ' Both checks always run on the same context, so a nameless group with a wrong service type
    ' reaches SetError twice.
    If GroupDsc = "" Then context.SetError("Save Group", "Please assign the Group a name")

    ' This mirrors SetDefaults, so a group can only be saved with a GroupMembership service type.
    If ServiceType_ServiceTypeCategory <> ServiceTypeCategoryEnum.GroupMembership Then context.SetError("Save Group", "Please select a Service Type with an Group Category Type")

    Return context

End Function


Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

    ' The base call fills ToolBarItems and its return value is not used. The member collection's
    ' buttons, the finance buttons and the communication tools are then appended after the base
    ' items, in that order.
    MyBase.DefineMenuToolBar()

    Dim buttons = CType(GroupMemberViewModelCollection, PupilActivityViewModelCollection).DefineMenuToolBar()
    ToolBarItems.Append(buttons)

    ' ShowToolBarTool is passed as a callback, so the finance buttons' visibility goes through
    ' this class's own rules below.
    Dim buttons2 = FinanceManager.DefineMenuToolBar(AddressOf ShowToolBarTool)
    ToolBarItems.Append(buttons2)

    DefineCommunicationTools()

    Return ToolBarItems

End Function

Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

    ' Add and Edit of the group record apply only on the detail tab (index 0). On any other tab
    ' they are hidden before anything else is asked.
    If ToolBarItemKey = "AddRecord" Or ToolBarItemKey = "EditRecord" Then
        If SelectedTabIndex <> 0 Then Return False
    End If

    Dim Show As Boolean? = False

    Show = MyBase.ShowToolBarTool(ToolBarItemKey)

    ' While the member collection shows anything other than Summary or its zero value, only
    ' BackScreen and Popout keep the base answer. Everything else becomes False, which also skips
    ' the delegation below.
    If GroupMemberViewModelCollection.PupilActivityViewMode <> IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary AndAlso GroupMemberViewModelCollection.PupilActivityViewMode <> 0 Then
        Select Case ToolBarItemKey
            Case "BackScreen", "Popout"
            Case Else
                Show = False
        End Select
    End If

    ' Nothing means no decision has been made yet. Delegation then happens only on the members tab
    ' (index 1): first to the collection, and if it also returns Nothing, to FinanceManager using
    ' the current member's invoice collection. For example, a key that the base and the collection
    ' both leave open falls through to FinanceManager on tab 1, but on tab 0 it returns False.
    If Show Is Nothing Then
        If SelectedTabIndex <> 1 Then Return False
        Show = CType(GroupMemberViewModelCollection, PupilActivityViewModelCollection).ShowToolBarTool(ToolBarItemKey)
        If Show Is Nothing Then
            If GroupMemberViewModelCollection.CurrentGroupMemberViewModel Is Nothing = False AndAlso GroupMemberViewModelCollection.CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection Is Nothing = False Then
                Show = FinanceManager.ShowToolBarTool(ToolBarItemKey, GroupMemberViewModelCollection.CurrentGroupMemberViewModel.GroupMemberBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, FocusedViewModel)
            End If
        End If

    End If

    ' The result can still be Nothing when no member or billing collection is present, leaving the
    ' final decision to the caller.
    Return Show

End Function

Public Overrides Function ShowCommunicationTools() As Boolean

    ' Communication tools need the members tab and at least one selected member. An empty or
    ' missing selection list hides them.
    If SelectedTabIndex = 1 Then
        If GroupMemberViewModelCollection Is Nothing = False AndAlso GroupMemberViewModelCollection.SelectedViewModelList Is Nothing = False AndAlso GroupMemberViewModelCollection.SelectedViewModelList.Count > 0 Then
            Return True
        End If
    End If

    Return False

End Function

Public Overrides Function ShowFilterOnTool() As Boolean
    ' The filter-on and filter-off tools depend on opposite values of FilterOn, so on the members
    ' tab exactly one of them shows once the collection exists.
    If FilterOn = False AndAlso SelectedTabIndex = 1 Then
        If GroupMemberViewModelCollection Is Nothing = False Then Return True
    End If
    Return False
End Function

Public Overrides Function ShowFilterOffTool() As Boolean
    If FilterOn = True AndAlso SelectedTabIndex = 1 Then
        If GroupMemberViewModelCollection Is Nothing = False Then Return True
    End If
    Return False
End Function

Public Overrides Function ShowSelectCheckBoxTool() As Boolean
    ' The select-checkbox tool needs the members tab and a current list item in the collection.
    If SelectedTabIndex = 1 AndAlso GroupMemberViewModelCollection Is Nothing = False Then
        If GroupMemberViewModelCollection.CurrentListViewModel Is Nothing = False Then
            Return True
        End If
    End If
    Return False
End Function

Public Overrides Sub SetFilter(Value As Boolean)
    FilterOn = Value
End Sub

Public Overrides Sub SelectCheckBox()
    ' Each call flips the checkbox column, so the same tool both shows and hides it.
    GroupMemberViewModelCollection.ShowSelectCheckBox = Not GroupMemberViewModelCollection.ShowSelectCheckBox
End Sub


#End Region


#Region " Static Design  "


''' <summary>
''' Each read builds a fresh instance with empty group and lookup models, so designers can bind to
''' it without loading data.
''' </summary>
Public Shared ReadOnly Property GroupViewModel_DesignMode() As GroupViewModel
    Get
        Dim VM As New GroupViewModel
        Dim M As New GroupModel
        VM.ItemModel = M
        Dim LKModel As New LKGroupModel
        Dim LKVM As New LKGroupViewModel
        LKVM.LKGroupModel = LKModel
        VM.LKViewModel = LKVM
        Return VM
    End Get
End Property

#End Region


End Class
