Option Explicit On
Option Strict On

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Collection of contact association view models. In dependency mode it takes its lookups from
''' the parent view model; otherwise it loads them itself.
''' </summary>
Public Class ContactAssociationViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactAssociationViewModel)

    ''' <summary>
    ''' ParentViewModel and IsDependancyViewModel are set before InitialiseViewModel runs. In
    ''' dependency mode the lookup properties read through ParentViewModel, so it must not be
    ''' Nothing. IsDependancyViewModel defaults to True.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        ' DO NOT REMOVE THIS LINE OF CODE  -  IMPORTANT
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region ":: User Store Column Labels: "
    ''' <summary>
    ''' UserGetLabelDsc supplies the user store label when it returns True. Otherwise the
    ''' language string keyed by the column name is used, with the English text as the default.
    ''' The labels below follow the same pattern.
    ''' </summary>
    Public ReadOnly Property ChildContactID_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ChildContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ChildContactID", "Child Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ConfirmDiary_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ConfirmDiary", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ConfirmDiary", "Confirm Diary")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactAssociation_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactAssociation", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactAssociation", "Contact Association")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ContactID_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("ContactID", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Email_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Email", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Email", "Email")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property IsPrimaryContact_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("IsPrimaryContact", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("IsPrimaryContact", "Is Primary Contact")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property JobRole_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("JobRole", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property JobTitle_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("JobTitle", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("JobTitle", "Job Title")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Persona_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Persona", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Persona", "Persona")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property PortalAccess_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("PortalAccess", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("PortalAccess", "Portal Access")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property SignSLAs_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("SignSLAs", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("SignSLAs", "Sign SLAs")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Tags_ColLabel As String
        Get
            'This is the string that has been allocated to the LanguageStringID returned from the UserStoreModelColumn table
            Dim LabelDsc As String = ""
            If Not UserGetLabelDsc("Tags", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return LabelDsc
        End Get
    End Property
#End Region

#Region ":: Increment Update Stages: "
    ''' <summary>
    ''' Adds one stage for the whole collection, not one per item, when any item is added,
    ''' modified or deleted. This pairs with the single UpdateProgress step in UpdateListAsync.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            'Increment Parent Progress Bar:
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#Region ":: LK Collections: "
    Public Property JobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If IsDependancyViewModel Then
                ' The setter always stores locally. In dependency mode the getter ignores that
                ' store and reads the parent's member named JobRoleLK, so the parent must
                ' expose a member with this exact name.
                Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKJobRoleViewModel))("JobRoleLK")
            Else
                Return m_JobRoleLK
            End If
        End Get
        Set(value As List(Of LKJobRoleViewModel))
            m_JobRoleLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If IsDependancyViewModel Then
                Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKJobRoleViewModel))("AvailableJobRoleLK")
            Else
                Return Me.FilterLookup(Of LKJobRoleViewModel)("JobRole", JobRoleLK)
            End If
        End Get
    End Property
    Dim m_JobRoleLK As List(Of LKJobRoleViewModel)

    Public Property PersonaLK As List(Of LKPersonaViewModel)
        Get
            If IsDependancyViewModel Then
                ' As with JobRoleLK, dependency mode reads the parent's PersonaLK by name and
                ' ignores the local store.
                Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKPersonaViewModel))("PersonaLK")
            Else
                Return m_PersonaLK
            End If
        End Get
        Set(value As List(Of LKPersonaViewModel))
            m_PersonaLK = value
        End Set
    End Property

    Public ReadOnly Property AvailablePersonaLK As List(Of LKPersonaViewModel)
        Get
            If IsDependancyViewModel Then
                Return DirectCast(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKPersonaViewModel))("AvailablePersonaLK")
            Else
                Return Me.FilterLookup(Of LKPersonaViewModel)("Persona", PersonaLK)
            End If
        End Get
    End Property
    Dim m_PersonaLK As List(Of LKPersonaViewModel)
#End Region

#Region ":: Collection Properties: "
    Enum ContactAssociationTypeEnum
        Parent
        Child
    End Enum

    ''' <summary>
    ''' Under the default Parent type the search is for an individual, and under Child it is for
    ''' an organisation.
    ''' </summary>
    ReadOnly Property Heading As String
        Get
            If ContactAssociationType <> ContactAssociationTypeEnum.Parent Then
                Return "Search for the Organisation you wish to Associate"

            Else
                Return "Search for the Individual you wish to Associate"

            End If

        End Get
    End Property

    Property ContactAssociationType As ContactAssociationTypeEnum
        Get
            Return m_ContactAssociationType
        End Get
        Set(value As ContactAssociationTypeEnum)
            ' Change notification is raised only when ChangePropertyValue reports that the
            ' value changed.
            If ChangePropertyValue(m_ContactAssociationType, value, "") Then
                RaisePropertyChanged("ContactAssociationType")
            End If
        End Set
    End Property
    Dim m_ContactAssociationType As ContactAssociationTypeEnum = ContactAssociationTypeEnum.Parent

    Property GettingParentContactAssociations As Boolean
        Get
            Return m_GettingParentContactAssociations
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_GettingParentContactAssociations, value, "") Then
                RaisePropertyChanged("GettingParentContactAssociations")
            End If
        End Set
    End Property
    Dim m_GettingParentContactAssociations As Boolean

    ReadOnly Property Associations_Visible As Boolean
        Get
            ' Based on the filtered list, so rows hidden by a filter do not count.
            Return VmFilteredList.Count > 0
        End Get
    End Property

#End Region

#Region ":: Compatibility Properties - will be removed when controls reference the IBaseViewModel equivalents: "

#Region ":: Report Designer Column Labels (Temporary: Until moved to database: "
    Public ReadOnly Property ContactType_ColLabel As String
        Get
            'This is the string that will need to be allocated to a LanguageStringID in the UserStoreModelColumn table
            Return XperiosLanguage.GetLanguageString("Type_Label", "Type")
        End Get
    End Property

    Public ReadOnly Property FullName_ColLabel As String
        Get
            'This is the string that will need to be allocated to a LanguageStringID in the UserStoreModelColumn table
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property JobRoleDsc_ColLabel As String
        Get
            'This is the string that will need to be allocated to a LanguageStringID in the UserStoreModelColumn table
            Return XperiosLanguage.GetLanguageString("JobRoleDsc", "Job Role")
        End Get
    End Property

    Public ReadOnly Property PersonaDsc_ColLabel As String
        Get
            'This is the string that will need to be allocated to a LanguageStringID in the UserStoreModelColumn table
            Return XperiosLanguage.GetLanguageString("PersonaDsc", "Persona")
        End Get
    End Property

    Public ReadOnly Property Mobile_ColLabel As String
        Get
            'This is the string that will need to be allocated to a LanguageStringID in the UserStoreModelColumn table
            Return XperiosLanguage.GetLanguageString("Mobile_ColLabel", "Mobile")
        End Get
    End Property


#End Region

#Region ":: Tooltips (Temporary: Until moved to database: "
    Public ReadOnly Property ContactType_ColToolTip As String
        Get
            'This is the string that will need to be allocated to a LanguageStringID in the UserStoreModelColumn table
            Return XperiosLanguage.GetLanguageString("ContactType_ColToolTip", "Individual or Organisation")
        End Get
    End Property

#End Region

#End Region

#Region ":: Lookup Collections: "
    ''' <summary>
    ''' One instance per collection is reused by every list the WithNoneOption properties
    ''' return, so selection by reference still matches across reads.
    ''' </summary>
    Public NoneLKJobRoleViewModel As New LKJobRoleViewModel With {.LKJobRoleModel = New LKJobRoleModel With {.JobRole = Guid.Empty, .JobRoleDsc = "(None)"}}
    Public NoneLKPersonaViewModel As New LKPersonaViewModel With {.LKPersonaModel = New LKPersonaModel With {.Persona = Guid.Empty, .PersonaDsc = "(None)"}}

    Public ReadOnly Property AvailableJobRoleLKWithNoneOption As List(Of LKJobRoleViewModel)
        Get
            ' JobRoleLK must be loaded before this is read. Archived roles are left out and
            ' the shared (None) entry is always added last. Each read builds a new list, but
            ' the (None) entry is the same instance every time.
            Dim Result As List(Of LKJobRoleViewModel) = JobRoleLK.Where(Function(x) Not x.Archive).ToList
            Result.Add(NoneLKJobRoleViewModel)

            Return Result
        End Get
    End Property

    Public ReadOnly Property AvailablePersonaLKWithNoneOption As List(Of LKPersonaViewModel)
        Get
            ' PersonaLK must be loaded before this is read. Archived personas are left out and
            ' the shared (None) entry is always added last.
            Dim Result As List(Of LKPersonaViewModel) = PersonaLK.Where(Function(x) Not x.Archive).ToList
            Result.Add(NoneLKPersonaViewModel)

            Return Result
        End Get
    End Property
#End Region

#Region ":: Get Lookup Item Async:"
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ContactAssociationViewModel))

        Dim ServerReplyContext As New ServerObjectReplyContext(Of ContactAssociationViewModel)
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Using (ContactAssociationProxy)
            'Get Lookup Model Object from Datastore -->
            Dim LKContactAssociationModelReply As ServerLKModelReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupItemAsync(ID)
            ' On failure the error is copied into the typed reply and no view model is
            ' created.
            If Not LKContactAssociationModelReply.Success Then
                ServerReplyContext.SetError(LKContactAssociationModelReply.ErrorContext, "")
                Return ServerReplyContext
                Exit Function
            End If

            'Create New View Model Object (Setting Parent View Model to this One) -->
            Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModelReply.Model}, False)
            Dim ServerReply As ServerReplyContext = Await ContactAssociationViewModel.InitialiseDataloadAsync

            ServerReplyContext.ReplyObject = ContactAssociationViewModel

            ' The loaded item becomes the current record of this collection.
            Await SetCurrentListItemAsync(ContactAssociationViewModel)

            'Return the Server Reply Object
            Return ServerReplyContext
        End Using
    End Function
#End Region

#Region ":: Get Lookup List Async:"
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the fetch, so a failed fetch leaves it empty rather than
        ' unchanged.
        If ClearList Then VmList.Clear()
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Using (ContactAssociationProxy)
            'Get collection of Lookup Model Objects from Datastore:
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupAsync(Predicate)
            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
                Exit Function
            End If

            For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                'Assign Lookup Model to Lookup View Model: -->
                'Create New View Model Object (Setting Parent View Model to this One) -->
                Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Await ContactAssociationViewModel.InitialiseDataloadAsync()
            Next
        End Using

        'Force Refresh of Data Grid:
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Current)

        'NOTE: Only retrieve LINKED TABLES relevant to list when IsLookupList = True

        'Return the Server Reply Object to the Caller
        Return New ServerReplyContext

    End Function
#End Region

#Region ":: Get Lookup List Items By ChildContactID Async:"
    Public Async Function GetLookupByChildContactIDAsync(ByVal ChildContactID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Using (ContactAssociationProxy)
            'Get collection of Lookup Model Objects from Datastore:
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupByChildContactIDAsync(ChildContactID)
            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
                Exit Function
            End If

            For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                ' When appending, an association already in VmList with the same
                ' ContactAssociation key is skipped, so a repeated load adds no duplicate
                ' rows.
                If Not ClearList AndAlso VmList.Any(Function(x) x.ContactAssociation = LKContactAssociationModel.ContactAssociation) Then
                    Continue For
                End If

                'Create New View Model Object (Setting Parent View Model to this One) -->
                Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Await ContactAssociationViewModel.InitialiseDataloadAsync()
            Next

            'NOTE: Only retrieve LINKED TABLES relevant to list when IsLookupList = True

            'Return the Server Reply Object to the Caller
            Return New ServerReplyContext

        End Using
    End Function
#End Region

#Region ":: Get Lookup List Items By JobRole Async:"
    Public Async Function GetLookupByJobRoleAsync(ByVal JobRole As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Using (ContactAssociationProxy)
            'Get collection of Lookup Model Objects from Datastore:
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupByJobRoleAsync(JobRole)
            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
                Exit Function
            End If

            For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                If Not ClearList AndAlso VmList.Any(Function(x) x.ContactAssociation = LKContactAssociationModel.ContactAssociation) Then
                    Continue For
                End If

                'Create New View Model Object (Setting Parent View Model to this One) -->
                Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Await ContactAssociationViewModel.InitialiseDataloadAsync()
            Next

            'NOTE: Only retrieve LINKED TABLES relevant to list when IsLookupList = True

            'Return the Server Reply Object to the Caller
            Return New ServerReplyContext

        End Using
    End Function
#End Region

#Region ":: Get Lookup List Items By ContactID Async:"
    Public Async Function GetLookupByContactIDAsync(ByVal ContactID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Using (ContactAssociationProxy)
            'Get collection of Lookup Model Objects from Datastore:
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupByContactIDAsync(ContactID)
            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
                Exit Function
            End If

            For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                If Not ClearList AndAlso VmList.Any(Function(x) x.ContactAssociation = LKContactAssociationModel.ContactAssociation) Then
                    Continue For
                End If

                'Create New View Model Object (Setting Parent View Model to this One) -->
                Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Await ContactAssociationViewModel.InitialiseDataloadAsync()
            Next

            'NOTE: Only retrieve LINKED TABLES relevant to list when IsLookupList = True

            'Return the Server Reply Object to the Caller
            Return New ServerReplyContext

        End Using
    End Function
#End Region

#Region ":: Get Lookup List Items By Persona Async:"
    Public Async Function GetLookupByPersonaAsync(ByVal Persona As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Using (ContactAssociationProxy)
            'Get collection of Lookup Model Objects from Datastore:
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupByPersonaAsync(Persona)
            If Not LKModelListReply.Success Then
                Return LKModelListReply.ToServerReplyContext
                Exit Function
            End If

            For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                If Not ClearList AndAlso VmList.Any(Function(x) x.ContactAssociation = LKContactAssociationModel.ContactAssociation) Then
                    Continue For
                End If

                'Create New View Model Object (Setting Parent View Model to this One) -->
                Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Await ContactAssociationViewModel.InitialiseDataloadAsync()
            Next


            'NOTE: Only retrieve LINKED TABLES relevant to list when IsLookupList = True

            'Return the Server Reply Object to the Caller
            Return New ServerReplyContext

        End Using
    End Function

#End Region

#Region ":: Load Item Async:"
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        'Get Core Model Object from Datastore -->
        Dim ModelReply As ServerModelReplyContext(Of ContactAssociationModel) = Await New DataProxy.ContactAssociationProxy(UseMaster, False).GetContactAssociationModelAsync(ID)
        'Assign Core Model to Core View Model: -->
        'Create New Core View Model Object (Setting Parent View Model to this One): -->
        If ModelReply.Success AndAlso ModelReply.Model IsNot Nothing Then
            ' The list is replaced only when the reply succeeds and carries a model. A failed
            ' or empty reply leaves the list as it was, and the reply is still returned for
            ' the caller to check.
            VmList.Clear() 'If ItemModelBase itself is NOTHING after Load then must be NEW

            Await New ContactAssociationViewModel(Me, True, ModelReply.Model, Nothing, False).InitialiseDataloadAsync()

            'Now load up all the Core View Model's lookups, linked tables, etc.
            If Not IsDependancyViewModel Then
                ' Standalone collections load their own lookups. Dependency collections read
                ' them from the parent instead.
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ModelReply
    End Function
#End Region

#Region ":: Get List Items Async:"
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        ' Offset = 0 clears the list and any other offset appends. For example, Offset 0 with
        ' Take 50 replaces the rows, and Offset 50 with Take 50 adds the next page after them.
        Using (ContactAssociationProxy)

            'Get collection of Core Model Objects from Datastore -->
            Dim ModelListReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await ContactAssociationProxy.GetContactAssociationModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            'Assign Core Model to Core View Model: -->
            Await LoadListAsync(ModelListReply, (Offset = 0))

            Return ModelListReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, unlike the lookup loaders, so results are added to the
    ''' current list unless the caller asks otherwise.
    ''' </summary>
    Public Async Function GetItemsByChildContactIDAsync(ByVal ChildContactID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        With ContactAssociationProxy
            'Get collection of Core Model Objects from Datastore -->
            Dim ModelListReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await ContactAssociationProxy.GetContactAssociationModelListByChildContactIDAsync(ChildContactID)
            'Assign Core Model to Core View Model: -->
            Await LoadListAsync(ModelListReply, ClearList)

            'Now load up all the Core View Model's lookups, linked tables, etc.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Return the ServerReplyContext
            Return ModelListReply
        End With
    End Function

    Public Async Function GetItemsByJobRoleAsync(ByVal JobRole As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        With ContactAssociationProxy
            'Get collection of Core Model Objects from Datastore -->
            Dim ModelListReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await ContactAssociationProxy.GetContactAssociationModelListByJobRoleAsync(JobRole)
            'Assign Core Model to Core View Model: -->
            Await LoadListAsync(ModelListReply, ClearList)

            'Now load up all the Core View Model's lookups, linked tables, etc.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Return the ServerReplyContext
            Return ModelListReply
        End With
    End Function

    Public Async Function GetItemsByContactIDAsync(ByVal ContactID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        With ContactAssociationProxy
            'Get collection of Core Model Objects from Datastore -->
            Dim ModelListReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await ContactAssociationProxy.GetContactAssociationModelListByContactIDAsync(ContactID)
            'Assign Core Model to Core View Model: -->
            Await LoadListAsync(ModelListReply, ClearList)

            'Now load up all the Core View Model's lookups, linked tables, etc.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Return the ServerReplyContext
            Return ModelListReply
        End With
    End Function

    Public Async Function GetItemsByPersonaAsync(ByVal Persona As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        With ContactAssociationProxy
            'Get collection of Core Model Objects from Datastore -->
            Dim ModelListReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await ContactAssociationProxy.GetContactAssociationModelListByPersonaAsync(Persona)
            'Assign Core Model to Core View Model: -->
            Await LoadListAsync(ModelListReply, ClearList)

            'Now load up all the Core View Model's lookups, linked tables, etc.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            'Return the ServerReplyContext
            Return ModelListReply
        End With
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ContactAssociationModel), Optional ByVal ClearList As Boolean = True) As Task
        ' A failed reply returns before the clear, so the list keeps its previous items. The
        ' lookup loaders differ: they clear first and are left empty by a failed fetch.
        If ServerReply.Success = False Then Exit Function

        If ClearList Then VmList.Clear()

        For Each ContactAssociationModel As ContactAssociationModel In ServerReply.ModelList

            Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, ContactAssociationModel, Nothing, False)
            Await ContactAssociationViewModel.InitialiseDataloadAsync()
        Next

        'Force refresh / reset of the Collection List
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function

    ''' <summary>
    ''' Existing view models are matched by ContactAssociation key and get the new model in
    ''' place, so anything bound to them stays attached. Only unmatched models get a new view
    ''' model. Items absent from ItemList are left in the list.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ContactAssociationModel)) As Task
        For Each ContactAssociationModel As ContactAssociationModel In ItemList
            Dim ViewModel As ContactAssociationViewModel = VmList.Where(Function(x) x.ContactAssociation = ContactAssociationModel.ContactAssociation).FirstOrDefault
            If ViewModel Is Nothing Then
                ViewModel = New ContactAssociationViewModel(Me, True, ContactAssociationModel, Nothing, False)
            Else
                ViewModel.ItemModel = ContactAssociationModel
            End If
            Await ViewModel.InitialiseDataloadAsync()
            Await ViewModel.GetLinkedTablesAsync()
        Next
    End Function
#End Region

#Region ":: Update List Async:"
    ''' <summary>
    ''' The save runs in a fixed order. Before-process code runs for every item, then
    ''' before-update code for changed items, then one batch update. After that come the lookup
    ''' refresh, the sync updates and deletes, after-update code, the progress step,
    ''' after-process code for every item, and finally accepting changes. The first failed reply
    ''' is returned at once and later steps do not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy(UseMaster, False)
        Dim SyncModelList As New List(Of ContactAssociationModel)
        Dim SyncDeleteList As New List(Of Guid)

        'BEFORE UPDATE CODE EXECUTION: Execute The Before Update Process Code for each Object in the list
        For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList
            ServerReply = Await ContactAssociationViewModel.BeforeUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        'BEFORE UPDATE CODE EXECUTION: Execute The Before Update Code for each changed Object in the list:
        For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList.Where(
        Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await ContactAssociationViewModel.BeforeUpdateUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        'ADD / UPDATE MODEL / DATA TRANSFER OBJECTS
        Dim ModelList As List(Of ContactAssociationModel) = (From X As ContactAssociationViewModel In VmList
                                                            Where X.ItemModelBase IsNot Nothing AndAlso X.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                            Select X.ItemModel).ToList  ' Cannot use Distinct function on Models as Inheritable Model based classes don't have IEquatable(of)
        ' When no item needs an update, the batch update, the sync calls, the after-update
        ' code and the progress step are all skipped. After-process code and accepting changes
        ' still run.
        If ModelList.Count > 0 Then
            ServerReply = Await ContactAssociationProxy.UpdateContactAssociationModelListAsync(ModelList)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
            If ServerReply.Success Then
                ' WasAddedOrModified is checked after the save, so only items just written
                ' have their lookup record re-read. The display row is replaced only when the
                ' item has a lookup view model and the reply carries a model.
                For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LKContactAssociationModelReply As ServerLKModelReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupItemAsync(ContactAssociationViewModel.ContactAssociation)
                    If LKContactAssociationModelReply.Success AndAlso ContactAssociationViewModel.LKContactAssociationViewModel IsNot Nothing Then
                        If LKContactAssociationModelReply.Model IsNot Nothing Then
                            ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel = LKContactAssociationModelReply.Model
                        End If
                    End If
                Next
            Else
                Return ServerReply
            End If

            'SYNC: Collect the changed and deleted items whose properties may be modified:
            For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList.Where(
            Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup flags ModifyProperties take part in the sync. Added
                ' or modified ones send a copy of the listed fields, and deleted ones send
                ' only their key.
                If ContactAssociationViewModel.LKContactAssociationViewModel IsNot Nothing AndAlso
                ContactAssociationViewModel.LKContactAssociationViewModel.ModifyProperties Then
                    If ContactAssociationViewModel.ItemModel.IsAddedOrModified() Then
                        ' The sync copy lists its fields one by one, so a new field on
                        ' ContactAssociationModel is not synced until it is added here.
                        Dim SyncModel As New ContactAssociationModel With {
                            .ContactAssociation = ContactAssociationViewModel.ContactAssociation,
                            .ContactID = ContactAssociationViewModel.ContactID,
                            .ChildContactID = ContactAssociationViewModel.ChildContactID,
                            .JobRole = ContactAssociationViewModel.JobRole,
                            .IsPrimaryContact = ContactAssociationViewModel.IsPrimaryContact,
                            .JobTitle = ContactAssociationViewModel.JobTitle,
                            .Persona = ContactAssociationViewModel.Persona,
                            .Tags = ContactAssociationViewModel.Tags,
                            .PortalAccess = ContactAssociationViewModel.PortalAccess,
                            .Email = ContactAssociationViewModel.Email,
                            .SignSLAs = ContactAssociationViewModel.SignSLAs,
                            .ConfirmDiary = ContactAssociationViewModel.ConfirmDiary
                        }
                        SyncModelList.Add(SyncModel)
                    ElseIf ContactAssociationViewModel.ItemModelBase.IsDeleted() Then
                        SyncDeleteList.Add(ContactAssociationViewModel.ContactAssociation)
                    End If
                End If
            Next

            If SyncModelList.Count > 0 Then
                ServerReply = Await ContactAssociationProxy.UpdateContactAssociationListToSyncAsync(True, SyncModelList)
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            End If

            ' Sync deletions are sent after sync updates, and both are sent after the main
            ' batch update has succeeded.
            If SyncDeleteList.Count > 0 Then
                ServerReply = Await ContactAssociationProxy.DeleteContactAssociationListToSyncAsync(True, SyncDeleteList)
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            End If

            'AFTER UPDATE CODE EXECUTION: Execute The After Update Code for each changed Object in the list:
            For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList.Where(
            Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await ContactAssociationViewModel.AfterUpdateUserCodeAsync
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next

            'Update Parent Progress Bar:
            If RootViewModel IsNot Nothing Then
                ' Progress advances once for the whole collection, and only when a batch
                ' update was sent.
                RootViewModel.UpdateProgress += 1
            End If
        End If

        'AFTER UPDATE CODE EXECUTION: Execute The After Update Process Code for each Object in the list
        For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList
            ServerReply = Await ContactAssociationViewModel.AfterUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                ContactAssociationViewModel.Modified = False
                Return ServerReply
            End If
        Next

        'ACCEPT ALL CHANGES:
        For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList.Where(
        Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' ToList takes a snapshot, so removing archived items from VmList below does not
            ' alter the sequence being walked. Changes are accepted only here, after every
            ' earlier step succeeded. An early Return leaves the items still flagged as
            ' needing an update, so the next save sends them again.
            ContactAssociationViewModel.ItemModel.AcceptAllChanges()

            If ContactAssociationViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Archive Then
                VmList.Remove(ContactAssociationViewModel)
            End If
        Next

        Return ServerReply

    End Function
#End Region

#Region ":: Load Lookups Async:"
    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Runs its body once until LookupsLoaded is reset. The flag is set even when a fetch
        ' fails, so a failed load is not retried automatically. The function always returns
        ' True.
        If Not LookupsLoaded Then
            'Call this *IF* there are tables in your model which are ONLY Hierarchical in their relationship to the current Core View Model. If the table relationship is
            'Linear or Lineal then the Model has to be loaded with the Parent / Dependancy table and *Not* the Core View Model

            'Load the JobRole Lookup List:
            If Not IsDependancyViewModel Then
                Dim JobRoleProxy As New JobRoleProxy(UseMaster, False)
                Dim LKModelListReply As ServerLKModelListReplyContext(Of LKJobRoleModel) = Await JobRoleProxy.JobRoleLookupAsync("")
                Dim LKViewModelItem As LKJobRoleViewModel
                Dim LKViewModelList As New List(Of LKJobRoleViewModel)
                If LKModelListReply.Success Then
                    For Each LKModelItem In LKModelListReply.ModelList
                        LKViewModelItem = New LKJobRoleViewModel With {.LKJobRoleModel = LKModelItem}
                        LKViewModelList.Add(LKViewModelItem)
                    Next
                    JobRoleLK = LKViewModelList
                Else
                    ' A failed fetch gives an empty list rather than Nothing, so
                    ' AvailableJobRoleLKWithNoneOption still works and offers only (None).
                    JobRoleLK = New List(Of LKJobRoleViewModel)
                End If
                'FORCE REFRESH OF COMBOBOX AVAILABLE LOOKUPS>>
                RaisePropertyChanged("AvailableJobRoleLK")
                RaisePropertyChanged("JobRole_DisplayName")
                'FORCE REFRESH OF COMBOBOX AVAILABLE LOOKUPS<<
            End If


            'Load the Persona Lookup List:
            If Not IsDependancyViewModel Then
                Dim PersonaProxy As New PersonaProxy(UseMaster, False)
                Dim LKModelListReply As ServerLKModelListReplyContext(Of LKPersonaModel) = Await PersonaProxy.PersonaLookupAsync("")
                Dim LKViewModelItem As LKPersonaViewModel
                Dim LKViewModelList As New List(Of LKPersonaViewModel)
                If LKModelListReply.Success Then
                    For Each LKModelItem In LKModelListReply.ModelList
                        LKViewModelItem = New LKPersonaViewModel With {.LKPersonaModel = LKModelItem}
                        LKViewModelList.Add(LKViewModelItem)
                    Next
                    PersonaLK = LKViewModelList
                Else
                    ' A failed fetch gives an empty list rather than Nothing, so
                    ' AvailablePersonaLKWithNoneOption still works and offers only (None).
                    PersonaLK = New List(Of LKPersonaViewModel)
                End If
                'FORCE REFRESH OF COMBOBOX AVAILABLE LOOKUPS>>
                RaisePropertyChanged("AvailablePersonaLK")
                RaisePropertyChanged("Persona_DisplayName")
                'FORCE REFRESH OF COMBOBOX AVAILABLE LOOKUPS<<
            End If

            LookupsLoaded = True
        End If
        Return True
    End Function
#End Region

#Region ":: Ensure All Loaded Async:"
    Public Async Function EnsureAllLoadedAsync() As Task

        'Load up ALL Core View Models from PARTIAL Object
        For Each ContactAssociationViewModel As ContactAssociationViewModel In VmList
            ' Items that already hold a full ItemModel are skipped. Only items built from a
            ' lookup row are fetched.
            If Not ContactAssociationViewModel.ItemModel Is Nothing Then
                Continue For
            End If

            'Retrieve FULL OR CACHED Core Object:
            Dim ServerReply As ServerReplyContext = Await ContactAssociationViewModel.GetItemAsync(0)
        Next
    End Function
#End Region

#Region ":: Get Linked Tables Async:"

    ''' <summary>
    ''' Looks up by ContactID, so it loads the associations where this contact is the parent.
    ''' The list is not cleared first, and the first record becomes current. The lookup reply is
    ''' returned even on failure.
    ''' </summary>
    Public Async Function GetChildContactLookupItemsAsync(ByVal ContactID As Guid) As Task(Of ServerReplyContext)
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy
        With ContactAssociationProxy
            'Get Lookup Models for Dependant Data from Datastore -->
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupByContactIDAsync(ContactID)
            'Assign Dependant Model to Dependant View Model: -->
            If LKModelListReply.Success Then
                For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                    'Create New Dependant View Model Object (Setting Parent View Model to this One) -->
                    Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Next
            End If

            'Force Change Notification of Linked Table Collection
            RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

            'Return the ServerReplyContext
            Return LKModelListReply
        End With

    End Function

    ''' <summary>
    ''' Looks up by ChildContactID, so it loads the associations where this contact is the
    ''' child. The list is not cleared first, and the first record becomes current.
    ''' </summary>
    Public Async Function GetParentContactLookupItemsAsync(ByVal ContactID As Guid) As Task(Of ServerReplyContext)
        Dim ContactAssociationProxy As New DataProxy.ContactAssociationProxy
        With ContactAssociationProxy
            'Get Lookup Models for Dependant Data from Datastore -->
            Dim LKModelListReply As ServerLKModelListReplyContext(Of LKContactAssociationModel) = Await ContactAssociationProxy.ContactAssociationLookupByChildContactIDAsync(ContactID)
            'Assign Dependant Model to Dependant View Model: -->
            If LKModelListReply.Success Then
                For Each LKContactAssociationModel As LKContactAssociationModel In LKModelListReply.ModelList
                    'Create New Dependant View Model Object (Setting Parent View Model to this One) -->
                    Dim ContactAssociationViewModel As New ContactAssociationViewModel(Me, True, Nothing, New LKContactAssociationViewModel With {.LKContactAssociationModel = LKContactAssociationModel}, False)
                Next
            End If

            'Force Change Notification of Linked Table Collection
            RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

            'Return the ServerReplyContext
            Return LKModelListReply
        End With

    End Function

#End Region

#Region ":: Set Primary Contact Async:"
    Public Async Function SetPrimaryContactAsync(PrimaryContactAssociation As Guid) As Task
        Dim ContactAssociationViewModel As ContactAssociationViewModel

        ' Clears the flag on every other primary association in the filtered list only, so
        ' hidden items keep their flag. Each affected item is loaded with GetItemAsync before
        ' the change, as EnsureAllLoadedAsync does for partial items. Nothing is saved here;
        ' the change waits for UpdateListAsync.
        For Each ContactAssociationViewModel In VmFilteredList.Where(Function(x) x.ContactAssociation <> PrimaryContactAssociation AndAlso x.IsPrimaryContact)
            Dim ServerReplyContext As ServerReplyContext = Await ContactAssociationViewModel.GetItemAsync(0)

            ContactAssociationViewModel.IsPrimaryContact = False
        Next
    End Function
#End Region

#Region ":: Resolve Primary Contact Async:"
    ''' <summary>
    ''' Works on stored data rather than VmList. Every association of ParentContactID marked
    ''' primary whose ChildContactID differs from PrimaryContactID is cleared and saved in one
    ''' batch. For example, with primaries for children A, B and C and PrimaryContactID B, A and
    ''' C are cleared. Matching is by child contact ID, not by association key as in
    ''' SetPrimaryContactAsync.
    ''' </summary>
    Public Async Function ResolvePrimaryContactAsync(PrimaryContactID As Guid, ParentContactID As Guid) As Task(Of ServerReplyContext)
        Dim ContactAssociationProxy As New ContactAssociationProxy

        Using ContactAssociationProxy
            Dim ModelListReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await ContactAssociationProxy.GetContactAssociationModelListByContactIDAsync(ParentContactID)

            If ModelListReply.Success Then
                Dim ModelList = (From C As ContactAssociationModel In ModelListReply.ModelList.Where(Function(x) x.IsPrimaryContact AndAlso x.ChildContactID <> PrimaryContactID) Select C)

                ' With nothing to clear, no update is sent and an empty success reply is
                ' returned.
                If ModelList.Count > 0 Then
                    Dim UpdateResult As New List(Of ContactAssociationModel)
                    For Each ContactAssociationModel In ModelList
                        ContactAssociationModel.IsPrimaryContact = False
                        ContactAssociationModel.MarkAsModified()
                        UpdateResult.Add(ContactAssociationModel)
                    Next

                    Dim ReturnReply As ServerReplyContext = Await ContactAssociationProxy.UpdateContactAssociationModelListAsync(UpdateResult.ToList)

                    If Not ReturnReply.Success Then
                        Return ReturnReply
                    End If

                End If

                Return New ServerReplyContext

            Else
                Return ModelListReply.ToServerReplyContext

            End If

        End Using

    End Function
#End Region

#Region ":: Get Association Communication Info Async:"

    ''' <summary>
    ''' Adds to the existing Recipients without clearing them, one entry per filtered
    ''' association that has the needed detail.
    ''' </summary>
    Public Async Function GetAssociationCommunicationInfoAsync(CommunicationsViewModel As CommunicationsViewModel, CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task

        For Each ContactAssociationViewModel As ContactAssociationViewModel In Me.VmFilteredList

            'NEED TO MAKE SURE THAT THE lookups are loaded (not cached):
            Await ContactAssociationViewModel.EnsureChildContactID_ContactLKLoadedAsync()

            ' The child-contact lookup must be loaded before these ChildContactID_ fields are
            ' read. ContactName is the last name for an individual and the organisation name
            ' otherwise.
            Dim CommunicationInfoViewModel As New CommunicationInfoViewModel With {
                .ZendevioID = ContactAssociationViewModel.ContactID_ZendevioContactID,
                .ContactID = ContactAssociationViewModel.ContactID,
                .Recipient = ContactAssociationViewModel.ChildContactID,
                .Email = ContactAssociationViewModel.Email,
                .Mobile = ContactAssociationViewModel.ChildContactID_Mobile1,
                .Individual = ContactAssociationViewModel.ChildContactID_Individual,
                .Title = ContactAssociationViewModel.ChildContactID_Title,
                .FirstName = ContactAssociationViewModel.ChildContactID_FirstName,
                .IsSelected = False,
                .ParentCommunicationsViewModel = CommunicationsViewModel,
                .ContactName = If(ContactAssociationViewModel.ChildContactID_Individual,
                       ContactAssociationViewModel.ChildContactID_LastName,
                       ContactAssociationViewModel.ChildContactID_ContactName
                   )
            }
            Select Case CommunicationMode
                Case CommunicationsViewModel.CommunicationModeEnum.Email
                    ' In email mode an association with an empty Email is left out.
                    If ContactAssociationViewModel.Email <> "" Then
                        CommunicationsViewModel.Recipients.Add(CommunicationInfoViewModel)
                    End If

                Case Else
                    If CommunicationInfoViewModel.Mobile <> "" Then
                        CommunicationsViewModel.Recipients.Add(CommunicationInfoViewModel)
                    End If

            End Select
        Next

        'Ensure BodyIsSelected is set to FALSE as ListIsSelected is True by default and this will cause the Body not to be shown (along with it's Toolbar Items):
        'Of course, this is ONLY taking place when there is more than one recipient. Otherwise, the Body should be visible by default.
        If CommunicationsViewModel.Recipients.Count > 1 Then
            ' The count includes recipients that were already present. With two or more, the
            ' view switches to list mode and the first recipient is selected.
            CommunicationsViewModel.RecipientMode = CommunicationsViewModel.RecipientModeEnum.List
            CommunicationsViewModel.BodyIsSelected = False
            CommunicationsViewModel.ListIsSelected = True
            CommunicationsViewModel.Recipients.Item(0).IsSelected = True

            CommunicationsViewModel.ToolbarCoordinator.RefreshToolbarInline()
        End If

    End Function

#End Region

#Region "Associations"

    ''' <summary>
    ''' Called with the association row that becomes the current one.
    ''' </summary>
    Public Property SelectedAction As Action(Of ContactAssociationViewModel)

    Public Overrides Sub CurrentListViewModelChanged(Value As ContactAssociationViewModel)
        MyBase.CurrentListViewModelChanged(Value)
        If Value IsNot Nothing Then SelectedAction?.Invoke(Value)
    End Sub

    ''' <summary>
    ''' Fills the lists the association rows pick from (job roles and personas) once the card is
    ''' edited, and shows them on the rows: Index names one row, -1 every row. Returns whether
    ''' the lists loaded.
    ''' </summary>
    Public Async Function PopulateContactAssociationViewModelCollectionLists(Index As Integer) As Task(Of Boolean)
        Dim Loaded As Boolean = Await LoadLookupsAsync()
        RaisePropertyChanged(NameOf(AvailableJobRoleLK))
        RaisePropertyChanged(NameOf(AvailablePersonaLK))
        RaisePropertyChanged(NameOf(AvailableJobRoleLKWithNoneOption))
        RaisePropertyChanged(NameOf(AvailablePersonaLKWithNoneOption))
        For Each Row As ContactAssociationViewModel In If(Index < 0, VmList.ToList, VmList.Skip(Index).Take(1).ToList)
            Row.RaisePropertyChanged("")
        Next
        Return Loaded
    End Function

    ''' <summary>
    ''' A new association, built off the list, joins it as an added row of this contact; the
    ''' contact's save writes it.
    ''' </summary>
    Public Async Function AddAssociationAsync(ContactAssociationViewModel As ContactAssociationViewModel) As Task
        If ContactAssociationViewModel.ContactAssociation = Guid.Empty Then ContactAssociationViewModel.ContactAssociation = Guid.NewGuid
        ContactAssociationViewModel.Attached = True
        VmList.Add(ContactAssociationViewModel)
        Await ContactAssociationViewModel.EnsureContactID_ContactLKLoadedAsync()
        Await ContactAssociationViewModel.EnsureChildContactID_ContactLKLoadedAsync()
        RefreshCollectionList(ContactAssociationViewModel)
    End Function

#End Region

End Class
