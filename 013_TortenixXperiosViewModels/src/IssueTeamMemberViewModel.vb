' Wraps one issue team member record for data-bound screens, exposing three Guid keys that are
' read from the loaded model or, before a fetch, from a lookup view model. Writing a key stores it
' in the model and flags the model, this item and, when attached, the parent collection as
' modified, then calls a change hook. Each field and each linked user detail has companion _Label,
' _Visible and _ToolTip properties: user code can override text and visibility first, and
' otherwise language strings and view-mode defaults apply. User details come from a list of user
' lookups, which is taken from the parent collection when there is one and otherwise filled by
' LoadLookupsAsync. GetItemAsync fetches the record through the data proxy after an update check
' and a lookup load. SaveDataAsync runs before-update user code, the server update, after-update
' user code and a sync call in that order, stopping at the first failed reply.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class IssueTeamMemberViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Model Access"
    ''' <summary>
    ''' Typed view of ParentListCollection. CType passes Nothing through for a standalone item and
    ''' throws InvalidCastException if the base field holds a different collection type.
    ''' RootViewModel and UserLK test it for Nothing first, while the setters reach it only when
    ''' Attached is True.
    ''' </summary>
    Public Overloads ReadOnly Property ParentCollection As IssueTeamMemberViewModelCollection
        Get
            Return CType(ParentListCollection, IssueTeamMemberViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over ItemModelBase. Nothing means no record has been fetched or assigned yet,
    ''' and EnsureItemLoadedAsync, the key getters and the key setters all branch on that.
    ''' </summary>
    Public Overloads Property ItemModel As IssueTeamMemberModel
        Get
            Return CType(ItemModelBase, IssueTeamMemberModel)
        End Get
        Set(value As IssueTeamMemberModel)
            ItemModelBase = value
        End Set
    End Property

    '#############################################################################################
    '# Table Based Properties
    '#############################################################################################
#Region "IssueTeamMember Table Properties"

#Region "Property: IssueTeam"
    ''' <summary>
    ''' Gets the Issue Team based behind the Issue Team View Model
    ''' </summary>
    <VSEditor("tblIssueTeamMember", "IssueTeam")>
    Public Property IssueTeam() As Guid
        Get
            'Do not load if in design mode due to View designer in Visual Studio
            'Do not call InDesign as it's property based and will crash infinitely
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' A loaded model takes precedence. Before a fetch, the value comes from the lookup
            ' view model's "IssueTeam" field. With neither available, Return Nothing yields the
            ' Guid type's default value rather than a null reference, because Guid is a structure.
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueTeam
            ElseIf LKIssueTeamMemberViewModel IsNot Nothing Then
                Return LKIssueTeamMemberViewModel.GetValue(Of Guid)("IssueTeam")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            ' With no model loaded, the whole setter is skipped: nothing is stored, flagged or
            ' raised. Assign keys only after GetItemAsync has run or after ItemModel has been set.
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.IssueTeam
                ' OldValue is read before this call so the hook at the end receives the prior
                ' value. Only a reported change raises notifications, and besides IssueTeam it
                ' also raises IssueTeam_IssueTeamLK so bindings keyed to that name refresh with
                ' the new key.
                If ChangePropertyValue(ItemModel.IssueTeam, value, "IssueTeam") Then
                    RaisePropertyChanged("IssueTeam")

                    RaisePropertyChanged("IssueTeam_IssueTeamLK")
                End If

                ' The flags below are set whether or not ChangePropertyValue reported a change.
                ' Assigning the same value again still marks the model, this item and an attached
                ' parent collection as modified.
                ItemModel.MarkAsModified()

                ' Only an attached item, one the constructor added to the parent's VmList, passes
                ' the modified flag up to the collection. A detached item leaves the collection's
                ' flag as it was.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                ' The change hook gets the field name, the value held before this assignment and
                ' True. It runs even when the value did not change.
                PropertyModified(Of Guid)("IssueTeam", OldValue, True)
            End If
        End Set
    End Property

#Region "Property Meta Data : IssueTeam"
    ''' <summary>
    ''' UserGetLabelDsc fills LabelDescription and returns True when user code supplies a label. On
    ''' False, the language string keyed "IssueTeam" is used, with "Issue Team" as its default text.
    ''' </summary>
    Public ReadOnly Property IssueTeam_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("IssueTeam", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
            End If
            Return LabelDescription
        End Get
    End Property

    ''' <summary>
    ''' User code decides first: Hide gives False and Show gives True. When user code returns
    ''' Notspecified, the field is shown in add, display, edit and any other view mode. Any other
    ''' CheckVisibilityEnum value reaches the final Return False.
    ''' </summary>
    Public ReadOnly Property IssueTeam_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeam")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.DisplayPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A non-empty user-defined tip wins. Because the VB = operator treats Nothing the same as "",
    ''' a Nothing result also falls back to the language string keyed "IssueTeam_ToolTip".
    ''' </summary>
    Public ReadOnly Property IssueTeam_ToolTip As String
        Get
            Dim TooTipDescription As String = UserDefinedToolTip("IssueTeam")
            If TooTipDescription = "" Then
                TooTipDescription = XperiosLanguage.GetLanguageString("IssueTeam_ToolTip", "Enter Issue Team")
            End If
            Return TooTipDescription
        End Get
    End Property
#End Region

#End Region

#Region "Property: IssueTeamMember"
    ''' <summary>
    ''' Gets the Issue Team Member based behind the Issue Team Member View Model
    ''' </summary>
    <VSEditor("tblIssueTeamMember", "IssueTeamMember")>
    Public Property IssueTeamMember() As Guid
        Get
            'Do not load if in design mode due to View designer in Visual Studio
            'Do not call InDesign as it's property based and will crash infinitely
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Unlike the other two keys, the fallback here reads the lookup's "ID" field rather
            ' than a field of the same name. This is the value GetItemAsync uses when called
            ' without an explicit ID on an item that has not been fetched yet.
            If ItemModel IsNot Nothing Then
                Return ItemModel.IssueTeamMember
            ElseIf LKIssueTeamMemberViewModel IsNot Nothing Then
                Return LKIssueTeamMemberViewModel.GetValue(Of Guid)("ID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.IssueTeamMember
                ' Only IssueTeamMember itself is raised on a change. No companion lookup name is
                ' notified, unlike the IssueTeam and UserID setters.
                If ChangePropertyValue(ItemModel.IssueTeamMember, value, "IssueTeamMember") Then
                    RaisePropertyChanged("IssueTeamMember")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(Of Guid)("IssueTeamMember", OldValue, True)
            End If
        End Set
    End Property

#Region "Property Meta Data : IssueTeamMember"
    ''' <summary>
    ''' Same override-then-language order as the other labels, with the user key and the language
    ''' key both "IssueTeamMember".
    ''' </summary>
    Public ReadOnly Property IssueTeamMember_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("IssueTeamMember", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("IssueTeamMember", "Issue Team Member")
            End If
            Return LabelDescription
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide or a value outside the three handled
    ''' cases.
    ''' </summary>
    Public ReadOnly Property IssueTeamMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("IssueTeamMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.DisplayPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the language key "IssueTeamMember_ToolTip" when user code returns an empty or
    ''' Nothing tip.
    ''' </summary>
    Public ReadOnly Property IssueTeamMember_ToolTip As String
        Get
            Dim TooTipDescription As String = UserDefinedToolTip("IssueTeamMember")
            If TooTipDescription = "" Then
                TooTipDescription = XperiosLanguage.GetLanguageString("IssueTeamMember_ToolTip", "Enter Issue Team Member")
            End If
            Return TooTipDescription
        End Get
    End Property
#End Region

#End Region

#Region "Property: UserID"
    ''' <summary>
    ''' Gets the User ID based behind the UserID View Model
    ''' </summary>
    <VSEditor("tblIssueTeamMember", "UserID")>
    Public Property UserID() As Guid
        Get
            'Do not load if in design mode due to View designer in Visual Studio
            'Do not call InDesign as it's property based and will crash infinitely
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' Before a fetch, the user key comes from the lookup's "UserID" field. Otherwise it
            ' follows the same model-first order as IssueTeam.
            If ItemModel IsNot Nothing Then
                Return ItemModel.UserID
            ElseIf LKIssueTeamMemberViewModel IsNot Nothing Then
                Return LKIssueTeamMemberViewModel.GetValue(Of Guid)("UserID")
            End If
            Return Nothing
        End Get
        Set(value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.UserID
                ' A change raises UserID and UserID_UserIDLK only. The UserID_* detail properties
                ' further down, such as UserID_FirstName, are not raised here, so their bindings
                ' refresh only when something else notifies them.
                If ChangePropertyValue(ItemModel.UserID, value, "UserID") Then
                    RaisePropertyChanged("UserID")

                    RaisePropertyChanged("UserID_UserIDLK")
                End If

                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True

                PropertyModified(Of Guid)("UserID", OldValue, True)
            End If
        End Set
    End Property

#Region "Property Meta Data : User ID"
    ''' <summary>
    ''' The user override key and the language key are both "UserID", with "User ID" as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property UserID_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return LabelDescription
        End Get
    End Property

    ''' <summary>
    ''' No view mode hides the key field by default, so only a Hide from user code, or an unhandled
    ''' enum value, makes it invisible.
    ''' </summary>
    Public ReadOnly Property UserID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.DisplayPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses "UserID_ToolTip" as the language key, with "Enter User ID" as the default text, when no
    ''' user tip is supplied.
    ''' </summary>
    Public ReadOnly Property UserID_ToolTip As String
        Get
            Dim TooTipDescription As String = UserDefinedToolTip("UserID")
            If TooTipDescription = "" Then
                TooTipDescription = XperiosLanguage.GetLanguageString("UserID_ToolTip", "Enter User ID")
            End If
            Return TooTipDescription
        End Get
    End Property
#End Region

#End Region

#End Region

#End Region

#Region "Lookup Model Access"

#Region "Lookup Model : LKIssueTeamMemberViewModel"
    ''' <summary>
    ''' Typed view of LKViewModel, which the constructor sets and InitLookupViewModel can replace.
    ''' Nothing when no lookup view model was supplied, and the key getters check for that before
    ''' reading from it.
    ''' </summary>
    Public ReadOnly Property LKIssueTeamMemberViewModel() As LKIssueTeamMemberViewModel
        Get
            Return CType(LKViewModel, LKIssueTeamMemberViewModel)
        End Get
    End Property
#End Region

#Region "Root ViewModel"
    ''' <summary>
    ''' Walks up through the parent collection. A standalone item, built without a collection,
    ''' reports no root view model.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property
#End Region

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Every field is assigned before the optional VmList add and InitialiseViewModel, so whatever
    ''' InitialiseViewModel triggers sees a complete item. Attach True requires a non-null
    ''' ParentCollection, because the add dereferences it. ParentViewModel is copied from the
    ''' collection, so a standalone item has none.
    ''' </summary>
    Public Sub New(ParentCollection As IssueTeamMemberViewModelCollection, Attach As Boolean, ItemModel As IBaseModel, Optional LKViewModel As ILKBaseViewModel = Nothing, Optional ComplexViewModel As Boolean = False)
        Me.ParentListCollection = ParentCollection
        Me.ParentViewModel = If(ParentCollection Is Nothing, Nothing, ParentCollection.ParentViewModel)
        Me.ItemModelBase = ItemModel
        Me.LKViewModel = LKViewModel
        Me.Attached = Attach
        Me.ComplexViewModel = ComplexViewModel

        If Attach Then
            Me.ParentCollection.VmList.Add(Me)
        End If

        ' ItemTypeDsc is set after the VmList add but still before InitialiseViewModel runs.
        ItemTypeDsc = "IssueTeamMembers"

        InitialiseViewModel()
    End Sub
#End Region

#Region "Init Lookup Type derived ViewModel"
    ''' <summary>
    ''' Replaces any lookup view model passed to the constructor with a new one over an empty
    ''' LKIssueTeamMemberModel. From then on, the key getters' fallback reads from that new lookup
    ''' model.
    ''' </summary>
    Protected Overrides Sub InitLookupViewModel()
        Dim IssueTeamMemberVM As LKIssueTeamMemberViewModel = New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = New LKIssueTeamMemberModel}
        Me.LKViewModel = IssueTeamMemberVM
    End Sub
#End Region


#Region "Cascade Lookup Methods/Properties"

#Region "Cascade Lookup : User ID"

#Region "Lookup List(s)"

#Region "Lookup List : UserLK"
    ''' <summary>
    ''' Items in the same collection share the collection's list, so user lookups need loading only
    ''' once per collection. A standalone item uses its own field, which LoadLookupsAsync fills. The
    ''' setter writes only m_UserLK and raises "User", so while a parent collection exists the
    ''' getter keeps returning the parent's list.
    ''' </summary>
    Public Property UserLK As List(Of LKUserViewModel)
        Get
            If ParentCollection IsNot Nothing Then
                Return ParentCollection.UserLK
            End If
            Return m_UserLK
        End Get
        Set(value As List(Of LKUserViewModel))
            If ChangePropertyValue(m_UserLK, value, "") Then
                RaisePropertyChanged("User")
            End If
        End Set
    End Property

    Private m_UserLK As List(Of LKUserViewModel)

    Private m_UserID_UserLK As LKUserViewModel

    ''' <summary>
    ''' A non-null result from GetAvailableLK takes precedence and is copied with ToList, so callers
    ''' get a separate list. Otherwise the whole UserLK list goes through FilterLookup under the
    ''' name "User". With no list at all, the result is Nothing. LoadLookupsAsync raises this name
    ''' after it fills UserLK.
    ''' </summary>
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)
        Get
            Dim AvailableLK = GetAvailableLK(Of LKUserViewModel)()
            If AvailableLK IsNot Nothing Then
                Return AvailableLK.ToList
            End If

            If UserLK IsNot Nothing Then
                Return FilterLookup("User", UserLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#End Region

#Region "Lookup Related Properties : User ID"

#Region "Lookup Property : UserID_EmailSignature"
    ''' <summary>
    ''' Every read-only UserID_* value follows this pattern: a placeholder text in the designer,
    ''' Nothing when UserID_UserLK yields no entry, and otherwise the matching field of that
    ''' LKUserViewModel.
    ''' </summary>
    <VSEditor("tblUser", "EmailSignature", MaxLength:=10000)>
    Public ReadOnly Property UserID_EmailSignature As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(EmailSignature Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.EmailSignature
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_EmailSignature"
    ''' <summary>
    ''' The user override is keyed "UserID_EmailSignature", but the language fallback uses the bare
    ''' column key "EmailSignature" with "Email Signature" as its default.
    ''' </summary>
    Public ReadOnly Property UserID_EmailSignature_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_EmailSignature", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("EmailSignature", "Email Signature")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_EmailSignature_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_EmailSignature")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' On display pages an empty signature hides the row. Because VB string
                            ' = treats Nothing like "", a missing user lookup hides it too, while
                            ' add and edit pages keep it visible regardless of value.
                            If UserID_EmailSignature = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_LicenceAllocated"
    <VSEditor("tblUser", "LicenceAllocated")>
    Public ReadOnly Property UserID_LicenceAllocated As Boolean
        Get
            ' Returning Nothing from a Boolean property yields False, so both the designer and a
            ' missing lookup show the licence as not allocated.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.LicenceAllocated
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_LicenceAllocated"
    Public ReadOnly Property UserID_LicenceAllocated_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_LicenceAllocated", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("LicenceAllocated", "Licence Allocated")
            End If
            Return LabelDescription
        End Get
    End Property

    ''' <summary>
    ''' A Boolean always has a value, so there is no empty check on display pages, and the row stays
    ''' visible in every mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property UserID_LicenceAllocated_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LicenceAllocated")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            Return True
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_Theme"
    ''' <summary>
    ''' Same lookup pattern, with "(Theme Value)" shown in the designer.
    ''' </summary>
    <VSEditor("tblUser", "Theme", MaxLength:=50)>
    Public ReadOnly Property UserID_Theme As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Theme Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.Theme
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_Theme"
    ''' <summary>
    ''' The language fallback key is "Theme", the same as its default text.
    ''' </summary>
    Public ReadOnly Property UserID_Theme_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_Theme", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("Theme", "Theme")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_Theme_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Theme")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Display pages hide the row when the theme is empty or the lookup is
                            ' missing; add and edit pages always show it.
                            If UserID_Theme = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_WorkEmail"
    ''' <summary>
    ''' The attribute names tblContact, but the value is still read from the user lookup entry, the
    ''' same as the tblUser-based properties above.
    ''' </summary>
    <VSEditor("tblContact", "WorkEmail", MaxLength:=100)>
    Public ReadOnly Property UserID_WorkEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WorkEmail Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.WorkEmail
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_WorkEmail"
    Public ReadOnly Property UserID_WorkEmail_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_WorkEmail", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_WorkEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_WorkEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' The display page hides an empty or missing work email; the other
                            ' modes show it.
                            If UserID_WorkEmail = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_Email"
    ''' <summary>
    ''' Same lookup pattern for the contact's Email field, with a placeholder in the designer.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property UserID_Email As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.Email
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_Email"
    Public ReadOnly Property UserID_Email_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_Email", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Email")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Display pages hide the row when Email is empty or no user entry is
                            ' found.
                            If UserID_Email = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_Title"
    ''' <summary>
    ''' Title follows the same lookup pattern, returning Nothing with no user entry.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property UserID_Title As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.Title
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_Title"
    Public ReadOnly Property UserID_Title_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_Title", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Title")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Hidden on display pages when there is no title text.
                            If UserID_Title = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_FirstName"
    ''' <summary>
    ''' FirstName is also one of the two parts that IssueTeamMemberName joins.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property UserID_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.FirstName
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_FirstName"
    Public ReadOnly Property UserID_FirstName_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_FirstName", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_FirstName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Display pages hide an empty first name; add and edit pages show it
                            ' regardless.
                            If UserID_FirstName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_LastName"
    ''' <summary>
    ''' LastName is the second part of IssueTeamMemberName.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property UserID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.LastName
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_LastName"
    Public ReadOnly Property UserID_LastName_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_LastName", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_LastName")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Display pages hide an empty last name.
                            If UserID_LastName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_Mobile1"
    ''' <summary>
    ''' Same lookup pattern for Mobile1, with a placeholder text in the designer.
    ''' </summary>
    <VSEditor("tblContact", "Mobile1", MaxLength:=20)>
    Public ReadOnly Property UserID_Mobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.Mobile1
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_Mobile1"
    Public ReadOnly Property UserID_Mobile1_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_Mobile1", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Mobile1")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Display pages hide an empty or missing mobile number.
                            If UserID_Mobile1 = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_ZendevioContactID"
    ''' <summary>
    ''' Because the type is a Nullable Guid, a missing lookup returns a null value rather than a
    ''' default Guid. The Is Nothing test in UserID_ZendevioContactID_Visible relies on that, while
    ''' the designer gets a fixed parsed Guid instead.
    ''' </summary>
    <VSEditor("tblContact", "ZendevioContactID")>
    Public ReadOnly Property UserID_ZendevioContactID As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.ZendevioContactID
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_ZendevioContactID"
    Public ReadOnly Property UserID_ZendevioContactID_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_ZendevioContactID", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return LabelDescription
        End Get
    End Property

    Public ReadOnly Property UserID_ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_ZendevioContactID")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            ' Display pages hide the row both when the lookup entry is missing and
                            ' when its contact ID is null.
                            If UserID_ZendevioContactID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_BlockAllCommunication"
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property UserID_BlockAllCommunication As Boolean
        Get
            ' As with LicenceAllocated, Nothing on a Boolean means False, so the designer and a
            ' missing lookup both report communication as not blocked.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            Else
                Dim CurrentLK As LKUserViewModel = UserID_UserLK
                If CurrentLK Is Nothing Then Return Nothing
                Return CurrentLK.BlockAllCommunication
            End If
        End Get
    End Property

#Region "Property Meta Data : UserID_BlockAllCommunication"
    Public ReadOnly Property UserID_BlockAllCommunication_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_BlockAllCommunication", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return LabelDescription
        End Get
    End Property

    ''' <summary>
    ''' Visible in every mode unless user code returns Hide, because a Boolean value is never empty.
    ''' </summary>
    Public ReadOnly Property UserID_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_BlockAllCommunication")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayPage
                            Return True
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#Region "Lookup Property : UserID_Archive"

#Region "Property Meta Data : UserID_Archive"
    ''' <summary>
    ''' The language fallback key is "Archive", the same as its default text.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Label As String
        Get
            Dim LabelDescription As String = ""
            If UserGetLabelDsc("UserID_Archive", LabelDescription) = False Then
                LabelDescription = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDescription
        End Get
    End Property

    ''' <summary>
    ''' No value check is made here, so the row shows in every view mode unless user code says
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property UserID_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("UserID_Archive")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.AddPage
                            Return True
                        Case ViewModeEnum.DisplayPage
                            Return True
                        Case ViewModeEnum.EditPage
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#End Region

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Joins the lookup's first and last names with one space, for example "Ann" and "Lee" give
    ''' "Ann Lee". VB &amp; treats Nothing as empty, so with no user entry the result is a single
    ''' space.
    ''' </summary>
    Public ReadOnly Property IssueTeamMemberName As String
        Get
            Return UserID_FirstName & " " & UserID_LastName
        End Get
    End Property

#Region "Get Item Async"
    ''' <summary>
    ''' Fetches only when no model is held yet. Otherwise it returns a new ServerReplyContext
    ''' without contacting the server, so repeated calls do not reload the record.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        End If

        Return New ServerReplyContext()
    End Function

    Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) _
                     As Task(Of ServerReplyContext)
        ' Reloads by the current IssueTeamMember key, which comes from ItemModel when one is
        ' loaded and otherwise from the lookup's "ID" field.
        Return Await GetItemAsync(IssueTeamMember, IncludeDependantsMask)
    End Function

    Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) _
        As Task(Of ServerReplyContext)
        'Reset Dependants Mask
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Update Required
        If Await UpdateRequiredAsync() = False Then
            ' When UpdateRequiredAsync returns False, a new reply is returned and neither the
            ' lookups nor the model are touched.
            Return New ServerReplyContext
        End If

        'Load Lookup Cache
        If ParentCollection Is Nothing Then
            ' Items inside a collection skip this step because UserLK reads the collection's
            ' shared list. LoadLookupsAsync returns True on every path, so after this line
            ' LookupsLoaded is True.
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        'Load Main Record
        BeforeGetItem()
        ' BeforeGetItem runs just before this call. The proxy is built with UseMaster and False,
        ' and its reply carries Success together with the fetched model.
        Dim ServerReply As ServerModelReplyContext(Of IssueTeamMemberModel) = Await New DataProxy.IssueTeamMemberProxy(UseMaster, False).GetIssueTeamMemberModelAsync(ID)
        If ServerReply.Success Then
            ' A successful call that returns no model is turned into a failure here. The result
            ' text is cleared and an ErrorContext with a message naming the requested ID is
            ' attached before the reply is converted and returned.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext($"IssueTeamMember with ID {ID} not found", "", "")
                Return ServerReply.ToServerReplyContext
            Else
                ' ItemModel is replaced only when the fetch succeeds with a model, so a failed
                ' call keeps any earlier model. The reply returned is the fetch reply, whatever
                ' the linked-table and after-get steps report, and Modified is cleared once both
                ' have been awaited.
                ItemModel = ServerReply.Model

                'Load Linked Tables
                Dim ServerReplyLink As ServerReplyContext = Await LoadLinkedTablesAsync()
                'Handle Post Get Item Code
                Dim ServerReplyAfterGet As ServerReplyContext = Await AfterGetItemAsync()

                'Mark Model as as not modified (if finished all ok)
                Modified = False
            End If
        End If

        Return ServerReply.ToServerReplyContext
    End Function

#Region "Load Linked Tables"
    ''' <summary>
    ''' Completes at once with a new ServerReplyContext; no linked tables are read for this record
    ''' type.
    ''' </summary>
    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' GetItemAsync awaits this after setting ItemModel. It completes immediately with a new reply,
    ''' because this record type has no linked tables to load.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#End Region

#Region "Save Async"

#Region "Save Async Data"
    Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Steps run in order, and each later step runs only if the previous reply succeeded. The
        ' reply returned is the first failing one, or the after-update reply when every step
        ' passes.
        Dim ServerReplyContext As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If ServerReplyContext.Success Then
            'Save Data to Server
            Dim IssueTeamMemberProxy As New DataProxy.IssueTeamMemberProxy(UseMaster, False)
            ' The same proxy instance handles this update and is then passed to UpdateLKDataAsync
            ' for the sync call.
            ServerReplyContext = Await IssueTeamMemberProxy.UpdateIssueTeamMemberModelAsync(ItemModel)
            If ServerReplyContext.Success Then
                ServerReplyContext = Await AfterUpdateUserCodeAsync()
                ' Modified is cleared only after the after-update code succeeds. A failure at any
                ' earlier step leaves the item marked as modified.
                If ServerReplyContext.Success Then
                    'Modification Saved, so mark as not modified
                    Modified = False

                    'Update LK Data
                    Await UpdateLKDataAsync(IssueTeamMemberProxy)
                End If
            End If
        End If
        Return ServerReplyContext
    End Function

    ''' <summary>
    ''' WasAddedOrModified is checked before WasDeleted, so a model reporting both is synced as an
    ''' update, and with neither flag nothing is sent. The update carries a new model holding only
    ''' the three keys read through the getters, not the full ItemModel. ItemModel must be non-null,
    ''' because both checks dereference it.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(IssueTeamMemberProxy As DataProxy.IssueTeamMemberProxy) As Task

        If ItemModel.WasAddedOrModified Then
            Await IssueTeamMemberProxy.UpdateIssueTeamMemberToSyncAsync(True, New IssueTeamMemberModel With {.IssueTeamMember = IssueTeamMember, .IssueTeam = IssueTeam, .UserID = UserID})
        ElseIf ItemModel.WasDeleted Then
            Await IssueTeamMemberProxy.DeleteIssueTeamMemberToSyncAsync(True, IssueTeamMember)
        End If

    End Function

#End Region

#End Region

#Region "Load Lookups Async"
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Async Load Lookup Data
        'UserLK
        If LookupsLoaded = False Then
            ' The flag is set before the await, so a second call made while the load is running
            ' skips straight to LoadLookupsCompletedAsync. Nothing here resets it, so a failed
            ' load is not attempted again by later calls.
            LookupsLoaded = True
            ' ConfigureAwait(False) lets the rest of this method continue without returning to the
            ' caller's synchronization context. UserLK may therefore be assigned, and the
            ' notifications raised, on a thread-pool thread.
            Dim UserLKList As Core.ServerLKModelListReplyContext(Of Models.LKUserModel) = Await New DataProxy.UserProxy(UseMaster, False).UserLookupAsync("").ConfigureAwait(False)
            Dim TempUserLKViewModel As New List(Of LKUserViewModel)
            If UserLKList.Success Then
                ' Each returned lookup model is wrapped in its own LKUserViewModel, keeping the
                ' server's order.
                For Each UserModel In UserLKList.ModelList
                    TempUserLKViewModel.Add(New LKUserViewModel With {.LKUserModel = UserModel})
                Next
                ' Assigning through the UserLK setter stores the list in m_UserLK and raises
                ' "User" when the list changed.
                UserLK = TempUserLKViewModel
            Else
                'On an Error Set to Empty List so the Screen has some idea of no Records
                UserLK = New List(Of LKUserViewModel)
            End If
            ' These names are raised after both success and failure, so bound lists re-read
            ' AvailableUserLK either way.
            RaisePropertyChanged("AvailableUserLK")
            RaisePropertyChanged("UserID_DisplayName")
        End If

        ' Runs on every call, including calls where the lookups had already been loaded.
        Await LoadLookupsCompletedAsync()

        ' The result is True whether the server call succeeded or failed, which is why
        ' GetItemAsync's assignment always leaves LookupsLoaded True.
        Return True
    End Function

#End Region

End Class
