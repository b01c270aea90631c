' Holds a record card's contact association view models, loads them through the contact
' association proxy, saves changes back, and supplies job role, persona and contact tag lookup
' lists to the view. The server fetch methods either pass their reply to LoadList or build items
' directly, then load lookups themselves only when IsDependancyViewModel is False. When it is
' True, the lookup properties read the parent's values by name through GetValue. UpdateListAsync
' sends sync updates and deletions first, then the full model list, then refreshes the lookup rows
' of saved items. AddAssociation and EnsurePrimaryContactSet keep the primary-contact flag
' consistent across items.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class ContactAssociationViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactAssociationViewModel)

#Region "Collections"
    ''' <summary>
    ''' Local lookup storage; the getters return these only when IsDependancyViewModel is False,
    ''' although the setters always write them.
    ''' </summary>
    Private m_JobRoleLK As List(Of LKJobRoleViewModel)
    Private m_PersonaLK As List(Of LKPersonaViewModel)
    Private m_ContactTagLK As List(Of LKContactTagViewModel)

    ''' <summary>
    ''' Shared "(None)" entries keyed by Guid.Empty, appended by the WithNoneOption properties so a
    ''' picker can offer no job role or persona; every list they return holds these same two
    ''' instances.
    ''' </summary>
    Public NoneLKJobRoleViewModel As New LKJobRoleViewModel With {.LKJobRoleModel = New LKJobRoleModel With {.JobRole = Guid.Empty, .JobRoleDsc = "(None)"}}
    Public NoneLKPersonaViewModel As New LKPersonaViewModel With {.LKPersonaModel = New LKPersonaModel With {.Persona = Guid.Empty, .PersonaDsc = "(None)"}}
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Leaves the parent references unset, so dependency lookups have nothing to read; the
    ''' design-mode property builds its sample through this constructor.
    ''' </summary>
    Public Sub New()
        'Default constructor
    End Sub
    ''' <summary>
    ''' ParentViewModel falls back to ParentRecordCardViewModel when omitted, so the dependency
    ''' lookup getters always have a view model to read from; IsDependancyViewModel defaults to
    ''' True, so callers must pass False to have this collection fetch its own lookups.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Replaces the items only when the reply succeeded; on failure vmList keeps its earlier items,
    ''' and SetSelected(-1) still runs if any remain.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ContactAssociationModel))
        If ServerReply.Success Then
            ' Cleared first so repeated fetches replace rather than accumulate items.
            vmList.Clear()
            For Each mdlContactAssociation In ServerReply.ModelList
                Dim vmContactAssociationViewModel As New ContactAssociationViewModel(Me, True)
                vmContactAssociationViewModel.ItemModelBase = mdlContactAssociation
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            SetSelected(-1)
        End If
    End Sub
    ''' <summary>
    ''' Unlike LoadList, this swaps in a new ObservableCollection instead of clearing, and sets
    ''' ItemModel rather than ItemModelBase; the vmList notification afterwards is what makes
    ''' bindings pick up the new instance.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of ContactAssociationModel))
        vmList = New ObservableCollection(Of ContactAssociationViewModel)
        For Each lmdlItemModel In ItemList
            Dim lvmItem As New ContactAssociationViewModel(Me, True) With {.ItemModel = lmdlItemModel}
        Next
        ' Selection is set before the notifications here, whereas LoadList sets it after them.
        If vmList.Count > 0 Then SetSelected(-1)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    ''' <summary>
    ''' The new view model takes its ID from the model's ContactAssociation key; unlike
    ''' AddAssociation, no explicit vmList.Add is made here.
    ''' </summary>
    Public Function Add(ContactAssociationModel As ContactAssociationModel) As ContactAssociationViewModel
        Dim vmContactAssociation As New ContactAssociationViewModel(Me, True) With {.ID = ContactAssociationModel.ContactAssociation, .ItemModelBase = ContactAssociationModel}
        Return vmContactAssociation
    End Function
    ''' <summary>
    ''' Finds the item by ID and raises a general change notification on it so every bound column
    ''' re-reads its values.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim lvmItem = (From List In Me.vmList Where List.ID = ID).FirstOrDefault
        lvmItem.RaisePropertyChanged()
    End Sub
    ''' <summary>
    ''' The Count is converted to Boolean, so UpdateStages rises by one whenever any item is added,
    ''' modified or deleted, whatever their number: three edited items still add 1. Nothing happens
    ''' without a parent record card.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If (Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count) Then ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' In dependency mode the value is fetched from ParentViewModel under the name "JobRoleLK" via
    ''' NameOf, so the parent must expose a value under that same name.
    ''' </summary>
    Public Property JobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKJobRoleViewModel))(NameOf(JobRoleLK))
            Else
                Return m_JobRoleLK
            End If
        End Get
        Set(value As List(Of LKJobRoleViewModel))
            m_JobRoleLK = value
        End Set
    End Property
    ''' <summary>
    ''' The non-dependency path filters archived entries out of JobRoleLK, so JobRoleLK must already
    ''' be filled by LoadLookups or the setter.
    ''' </summary>
    Public ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKJobRoleViewModel))(NameOf(AvailableJobRoleLK))
            Else
                Return JobRoleLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same dependency rule as JobRoleLK, reading the parent's value under "PersonaLK".
    ''' </summary>
    Public Property PersonaLK As List(Of LKPersonaViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKPersonaViewModel))(NameOf(PersonaLK))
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
                Return ParentViewModel.GetValue(Of List(Of LKPersonaViewModel))(NameOf(AvailablePersonaLK))
            Else
                Return PersonaLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the job role and persona lookups, tags are read from ParentRecordCardViewModel, so a
    ''' separate ParentViewModel passed to the constructor has no effect on them.
    ''' </summary>
    Public Property ContactTagLK As List(Of LKContactTagViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))(NameOf(ContactTagLK))
            Else
                Return m_ContactTagLK
            End If
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing until contact tags are loaded, for example before
    ''' LoadListLookups(ContactTag) has run; no dependency branch is needed because ContactTagLK
    ''' already makes that choice.
    ''' </summary>
    Public ReadOnly Property AvailableContactTagLK As List(Of LKContactTagViewModel)
        Get
            If ContactTagLK IsNot Nothing Then
                Return ContactTagLK.Where(Function(x) x.Archive = False).ToList
            End If
            Return Nothing
        End Get
    End Property

#End Region
#Region "Properties"
    ''' <summary>
    ''' Design-time sample holding one sample item, built with the parameterless constructor so it
    ''' has no parents.
    ''' </summary>
    Public Shared ReadOnly Property ContactAssociationViewModelCollection_DesignMode As ContactAssociationViewModelCollection
        Get
            Dim lvmCollection As New ContactAssociationViewModelCollection()
            lvmCollection.vmList.Add(ContactAssociationViewModel.ContactAssociationViewModel_DesignMode)
            Return lvmCollection
        End Get
    End Property

    ''' <summary>
    ''' Defaults to Parent; the setter raises a notification only when ChangePropertyValue reports
    ''' that the value actually changed.
    ''' </summary>
    Private m_ContactAssociationType As ContactAssociationTypeEnum = ContactAssociationTypeEnum.Parent
    Public Property ContactAssociationType As ContactAssociationTypeEnum
        Get
            Return m_ContactAssociationType
        End Get
        Set(value As ContactAssociationTypeEnum)
            If ChangePropertyValue(m_ContactAssociationType, value) Then RaisePropertyChanged(NameOf(ContactAssociationType))
        End Set
    End Property

    Public Enum ContactAssociationTypeEnum
        Parent
        Child
    End Enum
#End Region
#Region "ColumnLabels"
    ''' <summary>
    ''' Fixed column header texts that the grid binds to by property name.
    ''' </summary>
    Public ReadOnly Property ContactType_ColLabel As String
        Get
            Return "Type"
        End Get
    End Property
    Public ReadOnly Property FullName_ColLabel As String
        Get
            Return "Name"
        End Get
    End Property
    Public ReadOnly Property JobRoleDsc_ColLabel As String
        Get
            Return "Job Role"
        End Get
    End Property
    Public ReadOnly Property JobTitle_ColLabel As String
        Get
            Return "Title"
        End Get
    End Property
    Public ReadOnly Property PersonaDsc_ColLabel As String
        Get
            Return "Persona"
        End Get
    End Property

    Public ReadOnly Property ContactType_ColToolTip As String
        Get
            Return "Individual or Organisation"
        End Get
    End Property

#End Region


    ''' <summary>
    ''' A fresh list is built on each read (ToList), so appending the None entry never alters
    ''' JobRoleLK itself; the None entry always comes last, after the non-archived roles.
    ''' </summary>
    Public ReadOnly Property AvailableJobRoleLKWithNoneOption As List(Of LKJobRoleViewModel)
        Get
            Dim lcol As List(Of LKJobRoleViewModel)
            lcol = JobRoleLK.Where(Function(x) x.Archive = False).ToList
            lcol.Add(NoneLKJobRoleViewModel)
            Return lcol
        End Get
    End Property
    ''' <summary>
    ''' Same construction as the job role version: non-archived personas from PersonaLK plus the
    ''' shared None entry at the end.
    ''' </summary>
    Public ReadOnly Property AvailablePersonaLKWithNoneOption As List(Of LKPersonaViewModel)
        Get
            Dim lcol As List(Of LKPersonaViewModel)
            lcol = PersonaLK.Where(Function(x) x.Archive = False).ToList
            lcol.Add(NoneLKPersonaViewModel)
            Return lcol
        End Get
    End Property

    ''' <summary>
    ''' Marks the first non-deleted item in list order as primary when no non-deleted item already
    ''' is. With A (deleted, primary), B and C, B becomes primary because deleted A does not count.
    ''' Items whose ItemModel is Nothing are ignored, and an empty list is left alone.
    ''' </summary>
    Public Sub EnsurePrimaryContactSet()

        '+++IsPrimaryContact
        Dim FirstNonDeletedActiveItem = Me.vmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.ObjectState <> DataEnums.ObjectStateEnum.Deleted)
        ' This guard ensures the FirstOrDefault below finds an item before its IsPrimaryContact is
        ' set.
        If FirstNonDeletedActiveItem.Count > 0 Then
            For Each nondel In Me.vmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Deleted)
                ' Any existing primary ends the check; if several items are primary, none of them
                ' is cleared here.
                If nondel.IsPrimaryContact Then Exit Sub
            Next
            Me.vmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.ObjectState <> Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Deleted).FirstOrDefault.IsPrimaryContact = True
        End If


    End Sub

#Region "Server Functions"
    ''' <summary>
    ''' Fetches one association and, when the reply succeeds with a model, replaces the list with
    ''' that single item. The reply is returned either way; a failure or a missing model leaves the
    ''' list untouched and skips the lookup load.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim ServerReply As ServerModelReplyContext(Of ContactAssociationModel) = Await proxy.GetContactAssociationAsync(ID)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim vmContactAssociation As New ContactAssociationViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' LoadLookups always returns True, so this marks lookups as loaded even if a
                ' lookup fetch failed.
                If IsDependancyViewModel = False Then
                    LookupsLoaded = Await LoadLookups()
                End If

                SetSelected()
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Each list fetcher follows the same steps: LoadList, then lookups for non-dependency
    ''' collections. Lookups load even when the list reply failed.
    ''' </summary>
    Public Async Function GetItemsByJobRole(ByVal JobRole As Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await proxy.GetContactAssociationByJobRoleAsync(JobRole)
        LoadList(ServerReply)
        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' Same flow as GetItemsByJobRole, keyed on ChildContactID.
    ''' </summary>
    Public Async Function GetItemsByChildContactID(ByVal ChildContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await proxy.GetContactAssociationByChildContactIDAsync(ChildContactID)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' Same flow as GetItemsByJobRole, keyed on ContactID.
    ''' </summary>
    Public Async Function GetItemsByContactID(ByVal ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await proxy.GetContactAssociationByContactIDAsync(ContactID)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' Same flow as GetItemsByJobRole, keyed on Persona.
    ''' </summary>
    Public Async Function GetItemsByPersona(ByVal Persona As Guid) As Task(Of ServerModelListReplyContext(Of ContactAssociationModel))
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactAssociationModel) = Await proxy.GetContactAssociationByPersonaAsync(Persona)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then


            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        ' Returned unchanged when no item is added, modified or deleted.
        Dim ServerReply As New ServerReplyContext
        Dim proxy As New DataProxy.ContactAssociationProxy
#Region "Edited Items"
        ' Sync payloads and deleted keys are gathered in one pass; deletions are sent by
        ' ContactAssociation key only.
        Dim models As New List(Of syncContactAssociationModel)
        Dim DeletedList As New List(Of Guid)
        For Each item In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' Only items whose lookup view model reports ModifyProperties go to the sync update.
            ' A deleted item always goes to DeletedList, even when it also has ModifyProperties.
            ' Items matching neither branch skip the sync calls.
            If item.LKContactAssociationViewModel IsNot Nothing AndAlso item.LKContactAssociationViewModel.ModifyProperties AndAlso Not item.ItemModelBase.IsDeleted Then
                Dim model As New syncContactAssociationModel With {.ContactAssociation = item.ContactAssociation, .ContactID = item.ContactID, .ChildContactID = item.ChildContactID, .JobRole = item.JobRole, .IsPrimaryContact = item.IsPrimaryContact, .JobTitle = item.JobTitle, .Persona = item.Persona, .Tags = item.Tags}
                models.Add(model)
            ElseIf item.ItemModelBase.IsDeleted Then
                DeletedList.Add(item.ContactAssociation)
            End If
        Next
        ' A failed sync update returns at once, so neither the sync deletion nor the full list
        ' update is attempted.
        If models.Count > 0 Then
            ServerReply = Await proxy.UpdateContactAssociationListToSyncAsync(True, models)
            If ServerReply.Success = False Then
                Return ServerReply
            End If

        End If
        If DeletedList.Count > 0 Then

            ServerReply = Await proxy.DeleteContactAssociationListToSyncAsync(True, DeletedList)
            If ServerReply.Success = False Then
                Return ServerReply

            End If
        End If


#End Region
        ' Takes ItemModel of every changed item, deleted ones included, so deletions also reach
        ' this full update alongside the sync deletion above.
        Dim models2 As List(Of ContactAssociationModel) = Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(ContactAssociationViewModel) ContactAssociationViewModel.ItemModel).ToList
        If models2.Count > 0 Then
            ServerReply = Await proxy.UpdateContactAssociationListAsync(models2)
            If ServerReply.Success Then
                ' After a successful save, each added or modified item's lookup row is re-fetched
                ' one at a time, so grid columns show the server's saved values.
                For Each lvmItem In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim lsrItem = Await proxy.ContactAssociationLookupItemAsync(lvmItem.ContactAssociation)
                    If lsrItem.Success AndAlso lvmItem.LKContactAssociationViewModel IsNot Nothing Then lvmItem.LKContactAssociationViewModel.LKContactAssociationModel = lsrItem.model
                Next
            End If
            ' Progress advances once per save that had changes, whether or not the update
            ' succeeded.
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        Return ServerReply
    End Function
    ''' <summary>
    ''' LookupsLoaded is set before the first await, so a second call made while the fetches are
    ''' still running skips loading. Dependency collections are only marked loaded, because their
    ''' lookups come from the parent. Always returns True, even when a proxy call failed.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded = False Then

            LookupsLoaded = True
            If IsDependancyViewModel = False Then
#Region "JobRole Lookup"


                Dim proxyJobRole As New DataProxy.JobRoleProxy
                Dim lsrJobRole = Await proxyJobRole.JobRoleLookupAsync()
                Dim lvmJobRoleLK As New List(Of LKJobRoleViewModel)
                If lsrJobRole.Success Then
                    Dim lmdlJobRole As LKJobRoleModel
                    Dim lvmJobRole As LKJobRoleViewModel
                    For Each lmdlJobRole In lsrJobRole.ModelList
                        lvmJobRole = New LKJobRoleViewModel
                        lvmJobRole.LKJobRoleModel = lmdlJobRole
                        lvmJobRoleLK.Add(lvmJobRole)
                    Next
                    ' The setter raises no notification, which is why the change events below are
                    ' raised explicitly for bound controls.
                    JobRoleLK = lvmJobRoleLK
                Else
                    JobRoleLK = New List(Of LKJobRoleViewModel) 'provide a empty list as this service is unlikely to correct.
                End If
                RaisePropertyChanged(NameOf(AvailableJobRoleLK))
                RaisePropertyChanged(NameOf(ContactAssociationViewModel.JobRole_DisplayName))
                RaisePropertyChanged(NameOf(ContactAssociationViewModel.JobRole_DisplayName))
#End Region


                ' Persona lookup follows the same pattern as job role: wrap each model, fall back
                ' to an empty list on failure, then notify.
                Dim proxyPersona As New DataProxy.PersonaProxy
                Dim lsrPersona = Await proxyPersona.PersonaLookupAsync()
                Dim lvmPersonaLK As New List(Of LKPersonaViewModel)
                If lsrPersona.Success Then
                    Dim lmdlPersona As LKPersonaModel
                    Dim lvmPersona As LKPersonaViewModel
                    For Each lmdlPersona In lsrPersona.ModelList
                        lvmPersona = New LKPersonaViewModel
                        lvmPersona.LKPersonaModel = lmdlPersona
                        lvmPersonaLK.Add(lvmPersona)
                    Next
                    PersonaLK = lvmPersonaLK
                Else
                    PersonaLK = New List(Of LKPersonaViewModel) 'provide a empty list as this service is unlikely to correct.
                End If
                RaisePropertyChanged(NameOf(AvailablePersonaLK))
                RaisePropertyChanged(NameOf(ContactAssociationViewModel.Persona_DisplayName))
                RaisePropertyChanged(NameOf(ContactAssociationViewModel.Persona_DisplayName))
            End If

        End If
        Return True
    End Function

    Public Enum vmContactAssociationListLookupEnum
        ContactTag
    End Enum
    ''' <summary>
    ''' Loads contact tags at most once, skipping the fetch when ContactTagLK is already set; in
    ''' dependency mode that check reads the parent record card's value. On failure an error message
    ''' is shown and ContactTagLK stays Nothing, so a later call tries again.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmContactAssociationListLookupEnum) As Task

        Dim vmListLookup As vmContactAssociationListLookupEnum = ListLookup
        Select Case vmListLookup
            Case vmContactAssociationListLookupEnum.ContactTag
                If ContactTagLK Is Nothing Then
                    Dim proxy As New DataProxy.ContactTagProxy
                    Dim lsr = Await proxy.ContactTagLookupAsync()
                    If lsr.Success = False Then
                        DisplayErrorMessage("Error Loading ContactTag Lookup", lsr.ErrorContext.ToString)
                    Else
                        Dim lvmContactTagLK As New List(Of LKContactTagViewModel)
                        For Each mdl In lsr.ModelList
                            Dim vm As New LKContactTagViewModel
                            vm.LKContactTagModel = mdl
                            lvmContactTagLK.Add(vm)
                        Next
                        ContactTagLK = lvmContactTagLK
                        RaisePropertyChanged(NameOf(ContactTagLK))
                    End If
                End If
        End Select

    End Function
    ''' <summary>
    ''' Loads, one at a time, each item whose ItemModel is Nothing via GetItem(0); as an Async Sub
    ''' it returns to the caller at the first await, so callers cannot wait for completion.
    ''' </summary>
    Public Async Sub EnsureAllLoaded()
        For Each lvmitem In vmList
            If lvmitem.ItemModel Is Nothing Then
                Await lvmitem.GetItem(0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Items made here get only a lookup view model, not an ItemModel, so EnsureAllLoaded or
    ''' GetItem must fill them before their full data is used. Selection and the filtered-list
    ''' notification run even when the reply failed.
    ''' </summary>
    Public Async Function GetChildContactLookupItems(ContactID As Guid) As Task(Of ServerReplyContext)
        'This is a child contact lookup (but actually stores the parent) - used for a relationship of the current record card
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim lsr = Await proxy.ContactAssociationLookupByContactIDAsync(ContactID)
        If lsr.Success Then
            For Each lmdlParent In lsr.ModelList
                Dim lvmParent = New ContactAssociationViewModel(Me, True)
                lvmParent.LKViewModel = New LKContactAssociationViewModel With {.LKContactAssociationModel = lmdlParent}
            Next
        End If
        SetSelected() 'This is to update the datagrid in the view not the listview collection
        RaisePropertyChanged("vmFilteredList")
        Return lsr
    End Function
    ''' <summary>
    ''' Mirror of GetChildContactLookupItems, fetching the lookup rows by ChildContactID instead of
    ''' ContactID.
    ''' </summary>
    Public Async Function GetParentContactLookupItems(ContactID As Guid) As Task(Of ServerReplyContext)
        'This is a child contact lookup (but actually stores the parent) - used for a relationship of the current record card
        Dim proxy As New DataProxy.ContactAssociationProxy
        Dim lsr = Await proxy.ContactAssociationLookupByChildContactIDAsync(ContactID)
        If lsr.Success Then
            For Each lmdlParent In lsr.ModelList
                Dim lvmParent = New ContactAssociationViewModel(Me, True)
                lvmParent.LKViewModel = New LKContactAssociationViewModel With {.LKContactAssociationModel = lmdlParent}
            Next
        End If
        SetSelected() 'This is to update the datagrid in the view not the listview collection
        RaisePropertyChanged("vmFilteredList")
        Return lsr
    End Function
    ''' <summary>
    ''' When the new item is primary, every current primary first has its flag cleared on both the
    ''' view model and its lookup model, so the grid and the saved model agree. The new item's
    ''' lookup model then receives its ID, job role, primary flag and title before it is appended.
    ''' The argument and each existing primary must have a lookup view model.
    ''' </summary>
    Public Async Function AddAssociation(ContactAssociationViewModel As ContactAssociationViewModel) As Task
        If ContactAssociationViewModel.IsPrimaryContact Then
            'ensure everyone else is set as not the primary contact
            For Each lvm In Me.vmList
                If lvm.IsPrimaryContact = True Then
                    ' Awaited so each item is fetched before its flag is changed; the items are
                    ' handled in list order, one at a time.
                    Await lvm.GetItem(0)
                    lvm.IsPrimaryContact = False
                    lvm.LKContactAssociationViewModel.LKContactAssociationModel.IsPrimaryContact = False
                End If
            Next


        End If
        With ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel
            .ContactAssociation = ContactAssociationViewModel.ID 'the ID is unique not ContactAssociation and this would be the same in the lookup and in the model therefore must convert it.
            .JobRole = ContactAssociationViewModel.JobRole
            .IsPrimaryContact = ContactAssociationViewModel.IsPrimaryContact
            .JobTitle = ContactAssociationViewModel.JobTitle

        End With


        ' The job role description is copied only when the job role resolves to a lookup entry;
        ' otherwise the lookup row keeps its previous JobRoleDsc.
        If Not (ContactAssociationViewModel.JobRole_JobRoleLK Is Nothing) Then ContactAssociationViewModel.LKContactAssociationViewModel.LKContactAssociationModel.JobRoleDsc = ContactAssociationViewModel.JobRole_JobRoleLK.DisplayName
        Me.vmList.Add(ContactAssociationViewModel)
    End Function


#End Region
End Class
