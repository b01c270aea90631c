' Holds the hire view models for one record card, fills them from HireProxy queries, and saves
' their changes back through sync, delete and full-update calls. Each loader builds a
' HireViewModel per returned model and passes Me to it, then raises vmList and vmFilteredList and
' selects through SetSelected(-1, True). Lookup lists either live in local fields, filled by
' LoadLookups and LoadListLookups, or, when IsDependancyViewModel is True, are read by name from
' ParentViewModel or ParentRecordCardViewModel. The financial loaders attach a FinanceManager that
' ProcessActivityCommandAsync and UpdateMembersAsync later call. UpdateMembersAsync saves finance,
' invoice, contact activity and hire data in that order and stops at the first failure.
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class HireViewModelCollection
    Inherits PupilActivityViewModelCollection


    ''' <summary>
    ''' Leaves ParentRecordCardViewModel, ParentViewModel and ParentContainerViewModel unset;
    ''' HireViewModelCollection_DesignMode builds its sample collection with this constructor.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted it falls back to the record card, so the lookups that are
    ''' delegated by name still have an object to ask. IsDependancyViewModel defaults to True, which
    ''' makes the lookup properties read from the parents and stops LoadLookups and the GetItem
    ''' loaders from fetching lookups themselves.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    ''' <summary>
    ''' Shared by every GetItemsBy loader. On success the current items are cleared, keeping the
    ''' same collection instance, and one HireViewModel is built per returned model. The loop keeps
    ''' no reference to vm, so each new view model is linked to this collection only through the Me
    ''' passed to its constructor. On failure vmList is left as it was.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of HireModel))

        If ServerReply.Success = True Then

            vmList.Clear()

            For Each item As HireModel In ServerReply.ModelList
                Dim vm As HireViewModel
                vm = New HireViewModel(Me, True)
                vm.ItemModelBase = item
            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        ' Runs whether or not the reply succeeded, so after a failed fetch the earlier items stay
        ' and the selection is applied to them again.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Unlike LoadList, this replaces vmList with a new ObservableCollection instead of clearing
    ''' it, so anything bound to the old instance sees the change only through the vmList
    ''' notification raised at the end. Items are assigned through ItemModel rather than
    ''' ItemModelBase. An empty ItemList leaves an empty list and makes no selection.
    ''' </summary>
    Sub LoadDependantList(ItemList As List(Of HireModel))

        vmList = New ObservableCollection(Of IPupilActivityViewModel)

        For Each item In ItemList
            Dim vm = New HireViewModel(Me, True)
            vm.ItemModel = item
        Next

        ' Here the selection is applied before the list notifications, the reverse of the order
        ' LoadList uses.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' Builds one view model from an existing HireModel, copying HireID into ID before setting
    ''' ItemModelBase, and returns it. It makes no vmList.Add call, raises no notification and
    ''' changes no selection; the item is tied to this collection only through the Me argument.
    ''' </summary>
    Public Function Add(HireModel As HireModel) As HireViewModel

        Dim vm = New HireViewModel(Me, True)
        vm.ID = HireModel.HireID
        vm.ItemModelBase = HireModel
        Return vm

    End Function

    ''' <summary>
    ''' Finds the item whose ID matches and raises PropertyChanged with an empty name, which under
    ''' the INotifyPropertyChanged convention tells bindings that every property may have changed.
    ''' The ID must belong to an item in vmList, because the result of FirstOrDefault is used
    ''' without a check.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim vm As HireViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault()

        vm.RaisePropertyChanged("")

    End Sub

    ''' <summary>
    ''' Adds at most one to the parent record card's UpdateStages, however many items are pending.
    ''' With three modified hires and one deleted hire the counter still rises by one, which matches
    ''' the single UpdateProgress step that UpdateListAsync adds when its SaveList, built with the
    ''' same predicate, is not empty.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Not ParentRecordCardViewModel Is Nothing Then
            If vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each backing field below is returned only when IsDependancyViewModel is False. In dependency
    ''' mode the getter fetches the property of the same name from a parent, and a value passed to
    ''' the setter is stored but not returned.
    ''' </summary>
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    ''' <summary>
    ''' Service type, form, resource group and activity rate are delegated to ParentViewModel.
    ''' Contact tag, teacher, pupil, school, group and centre, further down, go to
    ''' ParentRecordCardViewModel instead.
    ''' </summary>
    Public Property ServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            End If
            Return m_ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property
    ''' <summary>
    ''' The Available lists drop archived entries. In dependency mode the parent's own Available
    ''' list is returned instead of filtering here. Otherwise the local list is filtered, so it must
    ''' already be set; LoadLookups sets it even when a lookup call fails.
    ''' </summary>
    Public ReadOnly Property AvailableServiceTypeLK() As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return ServiceTypeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    Public Property TortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            End If
            Return m_TortenixFormLK
        End Get
        Set(value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as AvailableServiceTypeLK, applied to the form lookup.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK() As List(Of LKTortenixFormViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Else
                Return TortenixFormLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
    Public Property ResourceGroupLK() As List(Of LKResourceGroupViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("ResourceGroupLK")
            End If
            Return m_ResourceGroupLK
        End Get
        Set(value As List(Of LKResourceGroupViewModel))
            m_ResourceGroupLK = value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as AvailableServiceTypeLK, applied to the resource group lookup.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK() As List(Of LKResourceGroupViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKResourceGroupViewModel))("AvailableResourceGroupLK")
            Else
                Return ResourceGroupLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Public Property ActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
            End If
            Return m_ActivityRateLK
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as AvailableServiceTypeLK, applied to the activity rate lookup.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK() As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
            Else
                Return ActivityRateLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' This list and the five after it are filled on demand by LoadListLookups, which fetches one
    ''' only while its property still returns Nothing.
    ''' </summary>
    Private m_ContactTagLK As List(Of LKContactTagViewModel)
    Public Property ContactTagLK() As List(Of LKContactTagViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKContactTagViewModel))("ContactTagLK")
            End If
            Return m_ContactTagLK
        End Get
        Set(value As List(Of LKContactTagViewModel))
            m_ContactTagLK = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the four Available properties above, this one and the five after it filter whatever
    ''' the getter returns, from a parent or from the local field. They return Nothing rather than
    ''' an empty list until the lookup has been loaded.
    ''' </summary>
    Public ReadOnly Property AvailableContactTagLK() As List(Of LKContactTagViewModel)
        Get
            If ContactTagLK Is Nothing = False Then
                Return ContactTagLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Public Property TeacherLK() As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            End If
            Return m_TeacherLK
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeacherLK() As List(Of LKTeacherViewModel)
        Get
            If TeacherLK Is Nothing = False Then
                Return TeacherLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private m_PupilLK As List(Of LKPupilViewModel)
    Public Property PupilLK() As List(Of LKPupilViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKPupilViewModel))("PupilLK")
            End If
            Return m_PupilLK
        End Get
        Set(value As List(Of LKPupilViewModel))
            m_PupilLK = value
        End Set
    End Property
    Public ReadOnly Property AvailablePupilLK() As List(Of LKPupilViewModel)
        Get
            If PupilLK Is Nothing = False Then
                Return PupilLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private m_SchoolLK As List(Of LKSchoolViewModel)
    Public Property SchoolLK() As List(Of LKSchoolViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKSchoolViewModel))("SchoolLK")
            End If
            Return m_SchoolLK
        End Get
        Set(value As List(Of LKSchoolViewModel))
            m_SchoolLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableSchoolLK() As List(Of LKSchoolViewModel)
        Get
            If SchoolLK Is Nothing = False Then
                Return SchoolLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private m_GroupLK As List(Of LKGroupViewModel)
    Public Property GroupLK() As List(Of LKGroupViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKGroupViewModel))("GroupLK")
            End If
            Return m_GroupLK
        End Get
        Set(value As List(Of LKGroupViewModel))
            m_GroupLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableGroupLK() As List(Of LKGroupViewModel)
        Get
            If GroupLK Is Nothing = False Then
                Return GroupLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private m_CentreLK As List(Of LKCentreViewModel)
    Public Property CentreLK() As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentRecordCardViewModel.GetValue(Of List(Of LKCentreViewModel))("CentreLK")
            End If
            Return m_CentreLK
        End Get
        Set(value As List(Of LKCentreViewModel))
            m_CentreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableCentreLK() As List(Of LKCentreViewModel)
        Get
            If CentreLK Is Nothing = False Then
                Return CentreLK.Where(Function(x) x.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property

#Region "Properties and Methods"

    ''' <summary>
    ''' Sample instance for design-time binding. It is built with the parameterless constructor, so
    ''' it has no parents, and it holds one design-mode hire added straight to vmList.
    ''' </summary>
    Shared ReadOnly Property HireViewModelCollection_DesignMode As HireViewModelCollection
        Get

            Dim vm As HireViewModelCollection
            vm = New HireViewModelCollection

            vm.vmList.Add(HireViewModel.HireViewModel_DesignMode)

            Return vm

        End Get
    End Property

    ''' <summary>
    ''' Selects which on-demand lookup LoadListLookups fetches; each member has its own Case there.
    ''' </summary>
    Enum vmHireListLookupEnum
        ContactTag
        Teacher
        Pupil
        School
        Group
        Centre

    End Enum

    ''' <summary>
    ''' CurrentListViewModel is converted to HireViewModel, so the conversion fails if the current
    ''' item is some other IPupilActivityViewModel.
    ''' </summary>
    Public ReadOnly Property CurrentHireViewModel As HireViewModel
        Get
            Return CurrentListViewModel
        End Get
    End Property

    ''' <summary>
    ''' Compares exact runtime types, so a class derived from HireViewModel gives False.
    ''' ParentRecordCardViewModel has to be set.
    ''' </summary>
    Public ReadOnly Property ParentViewIsHire() As Boolean
        Get

            Return ParentRecordCardViewModel.GetType Is GetType(HireViewModel)

        End Get
    End Property

    ''' <summary>
    ''' Whatever FilterOn is, the result holds every item except those whose ObjectState is Deleted.
    ''' Hires marked for removal therefore drop out of view while staying in vmList, where
    ''' UpdateListAsync can still send them as deletions.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)

        If FilterOn = True Then
            Return vmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted)
        Else
            Return vmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted)
        End If

    End Function

    ''' <summary>
    ''' Pushes the collection's ViewMode down to the selected hire and to its invoice collection,
    ''' then refreshes the parent's toolbar. With no selected hire nothing changes, not even the
    ''' toolbar.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()

        If Not CurrentListViewModel Is Nothing Then

            CurrentListViewModel.ViewMode = ViewMode

            If Not CurrentListViewModel.DLInvoiceViewModelCollection Is Nothing Then

                CurrentListViewModel.DLInvoiceViewModelCollection.ViewMode = ViewMode

            End If

            ParentRecordCardViewModel.RefreshToolBar()

        End If

    End Sub

    ''' <summary>
    ''' Counts the save steps that UpdateMembersAsync will perform, testing the same conditions in
    ''' the same order: the finance manager, the selected invoice only when its model is modified,
    ''' the contact activity collection, then this list. The first three are skipped when there is
    ''' no parent record card; the last call makes that check itself.
    ''' </summary>
    Public Sub IncrementUpdateMemberStages()

        If Not ParentRecordCardViewModel Is Nothing Then

            If Not (FinanceManager Is Nothing) Then
                FinanceManager.IncrementUpdateStages()
            End If

            If Not Me.CurrentListViewModel Is Nothing Then

                ' Every link in this chain is tested, so a missing invoice collection, selected
                ' invoice or invoice model adds no stage.
                If Not CurrentListViewModel.DLInvoiceViewModelCollection Is Nothing Then
                    If Not CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                        If Not CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
                            If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified = True Then
                                CurrentListViewModel.DLInvoiceViewModelCollection.IncrementUpdateStages()
                            End If
                        End If
                    End If
                End If

            End If

            If Not Me.ContactActivityViewModelCollection Is Nothing Then

                Me.ContactActivityViewModelCollection.IncrementUpdateStages()

            End If

        End If

        IncrementUpdateStages()

    End Sub

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Loads one hire by ID into the list. The list is cleared only when the server returns a
    ''' model, so a failed call or a missing hire leaves the current items in place. The reply is
    ''' returned either way for the caller to check.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelReplyContext(Of HireModel)
        ServerReply = Await server.GetHireAsync(ID, False)

        If ServerReply.Success = True Then

            If Not (ServerReply.Model Is Nothing) Then

                vmList.Clear()

                Dim vm As HireViewModel
                vm = New HireViewModel(Me, True)
                vm.ItemModelBase = ServerReply.Model

                ' Only a standalone collection fetches lookups here; a dependency collection reads
                ' them from its parents. They load after the item is built but before the
                ' selection and the list notifications.
                If IsDependancyViewModel = False Then

                    LookupsLoaded = Await LoadLookups()

                End If

                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Every GetItemsBy function follows this pattern: fetch a filtered list from HireProxy, pass
    ''' it to LoadList, then load lookups when the collection is standalone. Lookups load even when
    ''' the fetch failed, and the raw reply is returned so the caller sees the failure.
    ''' </summary>
    Public Async Function GetItemsByBooker(ByVal Booker As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByBookerAsync(Booker, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByBooker, filtered by service type.
    ''' </summary>
    Public Async Function GetItemsByServiceType(ByVal ServiceType As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByServiceTypeAsync(ServiceType, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByBooker, filtered by hirer ID.
    ''' </summary>
    Public Async Function GetItemsByHirerID(ByVal HirerID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByHirerIDAsync(HirerID, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByBooker, filtered by resource group.
    ''' </summary>
    Public Async Function GetItemsByResourceGroup(ByVal ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByResourceGroupAsync(ResourceGroup, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByBooker, filtered by pupil ID.
    ''' </summary>
    Public Async Function GetItemsByPupilID(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByPupilIDAsync(PupilID, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByBooker, filtered by activity rate.
    ''' </summary>
    Public Async Function GetItemsByActivityRate(ByVal ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByActivityRateAsync(ActivityRate, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Same pattern as GetItemsByBooker, filtered by additional information form.
    ''' </summary>
    Public Async Function GetItemsByAdditionalInformationForm(ByVal AdditionalInformationForm As Guid) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of HireModel)

        ServerReply = Await server.GetHireByAdditionalInformationFormAsync(AdditionalInformationForm, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then

            LookupsLoaded = Await LoadLookups()

        End If

        Return ServerReply

    End Function


#End Region

#Region "Overrides"

    ''' <summary>
    ''' Saves changed hires in three stages, and a failure in any stage ends the method so the later
    ''' stages never run. First comes a sync update for items whose lookup view model has
    ''' ModifyProperties set, then a sync delete for the other deleted items, then a full
    ''' UpdateHireListAsync of every changed model. The reply returned comes from the last call
    ''' made, or is the fresh ServerReplyContext when nothing was pending.
    ''' </summary>
    Public Overrides Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As ServerReplyContext
        ServerReply = New ServerReplyContext

        Dim server As HireProxy
        server = New HireProxy

        Dim ItemList As List(Of syncHireModel)
        ItemList = New List(Of syncHireModel)

        Dim DeleteList As List(Of Guid)
        DeleteList = New List(Of Guid)

        Dim vm As HireViewModel

        ' The loop variable is typed HireViewModel, so each IPupilActivityViewModel is converted
        ' as it is read. Items with no ItemModelBase are skipped in this pass and in the later
        ' ones.
        For Each vm In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())

            ' ModifyProperties takes priority, so a hire that is both deleted and flagged goes
            ' into ItemList, not DeleteList. Example: hires A (modified, flagged), B (deleted, not
            ' flagged) and C (modified, not flagged) give ItemList = [A] and DeleteList = [B], and
            ' all three still go into SaveList below.
            If Not vm.LKHireViewModel Is Nothing AndAlso vm.LKHireViewModel.ModifyProperties = True Then

                Dim Item As New syncHireModel

                With Item
                    .HireID = vm.HireID
                    .ApplicationDate = vm.ApplicationDate
                    .AcceptedDate = vm.AcceptedDate
                    .CancelledDate = vm.CancelledDate
                    .ServiceType = vm.ServiceType
                    .HireType = vm.HireType
                    .HireNotes = vm.HireNotes
                    .AdditionalInformationForm = vm.AdditionalInformationForm
                    .AdditionalInformationXML = vm.AdditionalInformationXML
                    .ResourceGroup = vm.ResourceGroup
                    .Quantity = vm.Quantity
                    .Booker = vm.Booker
                    .HirerID = vm.HirerID
                    .PupilID = vm.PupilID
                    .ApplyVAT = vm.ApplyVAT
                    .ActivityRate = vm.ActivityRate
                    .Status = vm.Status
                    .Tags = vm.Tags
                End With

                ItemList.Add(Item)

            ElseIf vm.ItemModelBase.IsDeleted = True Then

                ' A deletion sends only the hire's ID.
                DeleteList.Add(vm.HireID)

            End If

        Next

        ' An empty list skips its server call entirely, so ServerReply keeps the value of the last
        ' call that did run.
        If ItemList.Count > 0 Then

            ServerReply = Await server.UpdateHireListToSyncAsync(True, ItemList, False)

            If ServerReply.Success = False Then

                Return ServerReply

            End If

        End If

        If DeleteList.Count > 0 Then

            ServerReply = Await server.DeleteHireListToSyncAsync(True, DeleteList, False)

            If ServerReply.Success = False Then

                Return ServerReply

            End If

        End If

        Dim SaveList As List(Of HireModel)
        ' SaveList uses the same predicate as the first loop, so deleted and flagged items are
        ' sent again here as whole HireModels, after the sync calls.
        SaveList = vmList.Where(Function(HireViewModel) Not HireViewModel.ItemModelBase Is Nothing AndAlso HireViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted()).Select(Function(HireViewModel) CType(HireViewModel.ItemModelBase, HireModel)).ToList

        If SaveList.Count > 0 Then

            ServerReply = Await server.UpdateHireListAsync(SaveList, False)

            If ServerReply.Success = True Then

                ' After a successful save, each hire that WasAddedOrModified has its lookup model
                ' read again, one server call per hire, so its LKHireViewModel shows the stored
                ' values. A failed lookup keeps the old LKHireModel and does not change the reply
                ' of the save.
                For Each vm In vmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim LkReply = Await server.HireLookupItemAsync(vm.HireID, False)
                    If LkReply.Success AndAlso Not vm.LKHireViewModel Is Nothing Then
                        vm.LKHireViewModel.LKHireModel = LkReply.Model
                    End If
                Next

            End If

            ' UpdateProgress rises once for each call that had something to save, whether or not
            ' UpdateHireListAsync succeeded, which keeps pace with the single stage that
            ' IncrementUpdateStages adds.
            If Not (ParentRecordCardViewModel Is Nothing) Then

                ParentRecordCardViewModel.UpdateProgress += 1

            End If

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Loads the service type, form, resource group and activity rate lookups one after another.
    ''' LookupsLoaded is set before the first await, so a second call made while this one is still
    ''' running returns at once instead of fetching again. A dependency collection fetches nothing,
    ''' and the result is True in every case, failures included.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = False Then

            LookupsLoaded = True

            If IsDependancyViewModel = False Then

                Dim ServiceTypeServer As ServiceTypeProxy
                ServiceTypeServer = New ServiceTypeProxy

                Dim ServiceTypeServerReply As ServerLKModelListReplyContext(Of LKServiceTypeModel)
                ServiceTypeServerReply = Await ServiceTypeServer.ServiceTypeLookupAsync("", False)

                Dim lkServiceTypelList As List(Of LKServiceTypeViewModel)
                lkServiceTypelList = New List(Of LKServiceTypeViewModel)

                ' A failed lookup stores an empty list rather than Nothing, so the non-dependency
                ' Available property can still filter it. No error message is shown for these four
                ' lookups.
                If ServiceTypeServerReply.Success = True Then

                    For Each item In ServiceTypeServerReply.ModelList

                        Dim lkServiceTypeViewModel As LKServiceTypeViewModel
                        lkServiceTypeViewModel = New LKServiceTypeViewModel
                        lkServiceTypeViewModel.LKServiceTypeModel = item
                        lkServiceTypelList.Add(lkServiceTypeViewModel)

                    Next

                    ServiceTypeLK = lkServiceTypelList

                Else

                    ServiceTypeLK = New List(Of LKServiceTypeViewModel)

                End If

                ' Raised after the list is assigned, so bindings that read AvailableServiceTypeLK
                ' pick up the new entries.
                RaisePropertyChanged("AvailableServiceTypeLK")
                RaisePropertyChanged("ServiceType_DisplayName")
                RaisePropertyChanged("ServiceType_DisplayName")

                Dim TortenixFormServer As TortenixFormProxy
                TortenixFormServer = New TortenixFormProxy

                Dim TortenixFormServerReply As ServerLKModelListReplyContext(Of LKTortenixFormModel)
                TortenixFormServerReply = Await TortenixFormServer.TortenixFormLookupAsync("", False)

                Dim lkTortenixFormlList As List(Of LKTortenixFormViewModel)
                lkTortenixFormlList = New List(Of LKTortenixFormViewModel)

                If TortenixFormServerReply.Success = True Then

                    For Each item In TortenixFormServerReply.ModelList

                        Dim lkTortenixFormViewModel As LKTortenixFormViewModel
                        lkTortenixFormViewModel = New LKTortenixFormViewModel
                        lkTortenixFormViewModel.LKTortenixFormModel = item
                        lkTortenixFormlList.Add(lkTortenixFormViewModel)

                    Next

                    TortenixFormLK = lkTortenixFormlList

                Else

                    TortenixFormLK = New List(Of LKTortenixFormViewModel)

                End If

                RaisePropertyChanged("AvailableTortenixFormLK")
                RaisePropertyChanged("TortenixForm_DisplayName")
                RaisePropertyChanged("AdditionalInformationForm_DisplayName")

                ' RESOURCE GROUP
                Dim ResourceGroupServer As ResourceGroupProxy
                ResourceGroupServer = New ResourceGroupProxy

                Dim ResourceGroupServerReply As ServerLKModelListReplyContext(Of LKResourceGroupModel)
                ResourceGroupServerReply = Await ResourceGroupServer.ResourceGroupLookupAsync("", False)

                Dim lkResourceGROUPlList As List(Of LKResourceGroupViewModel)
                lkResourceGROUPlList = New List(Of LKResourceGroupViewModel)

                ' As with service types, a failed resource group lookup leaves an empty list
                ' rather than Nothing.
                If ResourceGroupServerReply.Success = True Then

                    For Each item In ResourceGroupServerReply.ModelList

                        Dim lkResourceGroupViewModel As LKResourceGroupViewModel
                        lkResourceGroupViewModel = New LKResourceGroupViewModel
                        lkResourceGroupViewModel.LKResourceGroupModel = item
                        lkResourceGROUPlList.Add(lkResourceGroupViewModel)

                    Next

                    ResourceGroupLK = lkResourceGROUPlList

                Else

                    ResourceGroupLK = New List(Of LKResourceGroupViewModel)

                End If

                RaisePropertyChanged("AvailableResourceGroupLK")
                RaisePropertyChanged("ResourceGroup_DisplayName")
                RaisePropertyChanged("ResourceGroup_DisplayName")

                ' ACTIVITY RATE
                Dim ActivityRateServer As ActivityRateProxy
                ActivityRateServer = New ActivityRateProxy

                Dim ActivityRateServerReply As ServerLKModelListReplyContext(Of LKActivityRateModel)
                ActivityRateServerReply = Await ActivityRateServer.ActivityRateLookupAsync("", False)

                Dim lkActivityRatelList As List(Of LKActivityRateViewModel)
                lkActivityRatelList = New List(Of LKActivityRateViewModel)

                ' As with service types, a failed activity rate lookup leaves an empty list rather
                ' than Nothing.
                If ActivityRateServerReply.Success = True Then

                    For Each item In ActivityRateServerReply.ModelList

                        Dim lkActivityRateViewModel As LKActivityRateViewModel
                        lkActivityRateViewModel = New LKActivityRateViewModel
                        lkActivityRateViewModel.LKActivityRateModel = item
                        lkActivityRatelList.Add(lkActivityRateViewModel)

                    Next

                    ActivityRateLK = lkActivityRatelList

                Else

                    ActivityRateLK = New List(Of LKActivityRateViewModel)

                End If

                RaisePropertyChanged("AvailableActivityRateLK")
                RaisePropertyChanged("ActivityRate_DisplayName")
                RaisePropertyChanged("ActivityRate_DisplayName")

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Fetches one of the six larger lookups on demand, chosen by ListLookup, and only while its
    ''' property still returns Nothing. On success the setter installs a new list, the items are
    ''' added to the backing field it just set, and the list property is notified. On failure an
    ''' error message is shown and the property stays Nothing, so a later call tries again. The
    ''' Available properties are not notified here.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmHireListLookupEnum) As Task

        ' CONTACT TAG
        ' TEACHER
        ' PUPIL
        ' SCHOOL
        ' GROUP
        ' CENTRE

        Select Case ListLookup
            Case vmHireListLookupEnum.ContactTag

                If ContactTagLK Is Nothing Then

                    Dim ContactTagServer As ContactTagProxy
                    ContactTagServer = New ContactTagProxy

                    Dim ContactTagServerReply As ServerLKModelListReplyContext(Of LKContactTagModel)
                    ContactTagServerReply = Await ContactTagServer.ContactTagLookupAsync("", False)

                    If ContactTagServerReply.Success = True Then

                        ' The new list is assigned first so that the m_ContactTagLK.Add calls
                        ' below have a list to add to; the same order is used in every other Case.
                        ContactTagLK = New List(Of LKContactTagViewModel)

                        For Each item In ContactTagServerReply.ModelList
                            Dim lkContactTagViewModel As LKContactTagViewModel
                            lkContactTagViewModel = New LKContactTagViewModel
                            lkContactTagViewModel.LKContactTagModel = item
                            m_ContactTagLK.Add(lkContactTagViewModel)
                        Next

                        RaisePropertyChanged("ContactTagLK")

                    Else

                        DisplayErrorMessage("Error Loading ContactTag Lookup", ContactTagServerReply.ErrorContext.ToString)

                    End If

                End If

            Case vmHireListLookupEnum.Teacher

                If TeacherLK Is Nothing Then

                    Dim TeacherServer As TeacherProxy
                    TeacherServer = New TeacherProxy

                    Dim TeacherServerReply As ServerLKModelListReplyContext(Of LKTeacherModel)
                    TeacherServerReply = Await TeacherServer.TeacherLookupAsync("", False)

                    If TeacherServerReply.Success = True Then

                        TeacherLK = New List(Of LKTeacherViewModel)

                        For Each item In TeacherServerReply.ModelList
                            Dim lkTeacherViewModel As LKTeacherViewModel
                            lkTeacherViewModel = New LKTeacherViewModel
                            lkTeacherViewModel.LKTeacherModel = item
                            m_TeacherLK.Add(lkTeacherViewModel)
                        Next

                        RaisePropertyChanged("TeacherLK")

                    Else

                        DisplayErrorMessage("Error Loading Teacher Lookup", TeacherServerReply.ErrorContext.ToString)

                    End If

                End If

            Case vmHireListLookupEnum.Pupil

                If PupilLK Is Nothing Then

                    Dim PupilServer As PupilProxy
                    PupilServer = New PupilProxy

                    Dim PupilServerReply As ServerLKModelListReplyContext(Of LKPupilModel)
                    PupilServerReply = Await PupilServer.PupilLookupAsync("", False)

                    If PupilServerReply.Success = True Then

                        PupilLK = New List(Of LKPupilViewModel)

                        For Each item In PupilServerReply.ModelList
                            Dim lkPupilViewModel As LKPupilViewModel
                            lkPupilViewModel = New LKPupilViewModel
                            lkPupilViewModel.LKPupilModel = item
                            m_PupilLK.Add(lkPupilViewModel)
                        Next

                        RaisePropertyChanged("PupilLK")

                    Else

                        DisplayErrorMessage("Error Loading Pupil Lookup", PupilServerReply.ErrorContext.ToString)

                    End If

                End If

            Case vmHireListLookupEnum.School

                If SchoolLK Is Nothing Then

                    Dim SchoolServer As SchoolProxy
                    SchoolServer = New SchoolProxy

                    Dim SchoolServerReply As ServerLKModelListReplyContext(Of LKSchoolModel)
                    SchoolServerReply = Await SchoolServer.SchoolLookupAsync("", False)

                    If SchoolServerReply.Success = True Then

                        SchoolLK = New List(Of LKSchoolViewModel)

                        For Each item In SchoolServerReply.ModelList
                            Dim lkSchoolViewModel As LKSchoolViewModel
                            lkSchoolViewModel = New LKSchoolViewModel
                            lkSchoolViewModel.LKSchoolModel = item
                            m_SchoolLK.Add(lkSchoolViewModel)
                        Next

                        RaisePropertyChanged("SchoolLK")

                    Else

                        DisplayErrorMessage("Error Loading School Lookup", SchoolServerReply.ErrorContext.ToString)

                    End If

                End If

            Case vmHireListLookupEnum.Group

                If GroupLK Is Nothing Then

                    Dim GroupServer As GroupProxy
                    GroupServer = New GroupProxy

                    Dim GroupServerReply As ServerLKModelListReplyContext(Of LKGroupModel)
                    GroupServerReply = Await GroupServer.GroupLookupAsync("", False)

                    If GroupServerReply.Success = True Then

                        GroupLK = New List(Of LKGroupViewModel)

                        For Each item In GroupServerReply.ModelList
                            Dim lkGroupViewModel As LKGroupViewModel
                            lkGroupViewModel = New LKGroupViewModel
                            lkGroupViewModel.LKGroupModel = item
                            m_GroupLK.Add(lkGroupViewModel)
                        Next

                        RaisePropertyChanged("GroupLK")

                    Else

                        DisplayErrorMessage("Error Loading Group Lookup", GroupServerReply.ErrorContext.ToString)

                    End If

                End If

            Case vmHireListLookupEnum.Centre

                If CentreLK Is Nothing Then

                    Dim CentreServer As CentreProxy
                    CentreServer = New CentreProxy

                    Dim CentreServerReply As ServerLKModelListReplyContext(Of LKCentreModel)
                    CentreServerReply = Await CentreServer.CentreLookupAsync("", False)

                    If CentreServerReply.Success = True Then

                        CentreLK = New List(Of LKCentreViewModel)

                        For Each item In CentreServerReply.ModelList
                            Dim lkCentreViewModel As LKCentreViewModel
                            lkCentreViewModel = New LKCentreViewModel
                            lkCentreViewModel.LKCentreModel = item
                            m_CentreLK.Add(lkCentreViewModel)
                        Next

                        RaisePropertyChanged("CentreLK")

                    Else

                        DisplayErrorMessage("Error Loading Centre Lookup", CentreServerReply.ErrorContext.ToString)

                    End If

                End If

        End Select

    End Function

#End Region

#Region "Process Command"

    ''' <summary>
    ''' Dispatches a command string. EditMember loads the full hire before switching to the edit
    ''' view, ViewMember switches to the summary view, and Withdrawal returns True with no action.
    ''' Every other command goes to FinanceManager, so FinanceManager must have been set, as the
    ''' financial loaders do, and the current hire must have a selected billing entry.
    ''' </summary>
    Public Async Function ProcessActivityCommandAsync(Param As String, LKServiceTypeModel As LKServiceTypeModel, HireDsc As String) As Task(Of Boolean)

        Dim sDebtor = Param

        Select Case sDebtor

            Case "EditMember"

                Await CurrentHireViewModel.LoadHireAsync()

                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.EditPupil

                Return True

            Case "ViewMember"

                PupilActivityViewMode = IPupilActivityCollectionViewModel.PupilActivityViewModeEnum.Summary

                Return True

            Case "Withdrawal"

                Return True

            Case Else

                Dim HirerDsc As String = ""

                ' For an individual hirer the description is Title, FirstName and LastName joined
                ' by single spaces, giving "Title FirstName LastName". Otherwise it is the contact
                ' name alone.
                If CurrentHireViewModel.HirerID_Individual = True Then

                    HirerDsc = CurrentHireViewModel.HirerID_Title + " " + CurrentHireViewModel.HirerID_FirstName + " " + CurrentHireViewModel.HirerID_LastName

                Else

                    HirerDsc = CurrentHireViewModel.HirerID_ContactName

                End If

                ' HireDsc comes from the caller while HirerDsc is computed above. The invoice
                ' collection passed is the one that belongs to the selected billing entry of the
                ' current hire.
                Return Await FinanceManager.ProcessCommand(Param, ParentRecordCardViewModel, CurrentListViewModel, CurrentHireViewModel.HireBillingViewModelCollection.CurrentListViewModel.DLInvoiceViewModelCollection, "Hire", HireDsc, HirerDsc, CurrentHireViewModel.HirerID_Email, LKServiceTypeModel)

        End Select

    End Function

#End Region

#Region "Financial"

    ''' <summary>
    ''' Attaches the finance manager and loads a single hire from its lookup record. vmList is
    ''' replaced before the reply is checked, so a failed lookup leaves an empty list. The new view
    ''' model is given only an LKHireViewModel and is then asked for its full data through its own
    ''' GetItem. If that fails, an error is shown and that reply is returned instead of the lookup
    ''' reply.
    ''' </summary>
    Public Async Function LoadHiresLookupByIDAsync(ByVal Hire As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

        Me.FinanceManager = FinanceManager

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerLKModelReplyContext(Of LKHireModel)
        ServerReply = Await server.HireLookupItemAsync(Hire, False)

        vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If ServerReply.Success = True Then

            Dim item As LKHireModel
            item = ServerReply.Model

            Dim vm As HireViewModel
            vm = New HireViewModel(Me, True)
            With vm
                .LKViewModel = New LKHireViewModel With {
                    .LKHireModel = item
                }
            End With
            ' This local hides the CurrentHireViewModel property inside the method; the item is
            ' not selected until SetSelected runs below.
            Dim CurrentHireViewModel = vm

            Dim ItemReply = Await CurrentHireViewModel.GetItem(0)

            If ItemReply.Success = False Then

                DisplayErrorMessage("Error Loading Member", ItemReply.ErrorContext.ToString)

                Return ItemReply

            End If

            RaisePropertyChanged("vmFilteredList")

            SetSelected(-1, True)

        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Works like LoadHiresByDebtorAsync, but filters by pupil and awaits LoadLookups first. Each
    ''' view model is built from a lookup record only, with no full HireModel. The notification and
    ''' SetSelected run even when the call failed, leaving an empty, newly created vmList.
    ''' </summary>
    Public Async Function LoadHiresByPupilAsync(ByVal PupilID As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

        Me.FinanceManager = FinanceManager

        Await LoadLookups()

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of LKHireModel)
        ServerReply = Await server.HireLookupByPupilIDAsync(PupilID, False)

        vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If ServerReply.Success = True Then

            Dim CurrentHireViewModel As HireViewModel

            For Each item In ServerReply.ModelList

                Dim vm As HireViewModel
                vm = New HireViewModel(Me, True)
                With vm
                    .LKViewModel = New LKHireViewModel With {
                        .LKHireModel = item
                    }
                End With
                CurrentHireViewModel = vm

            Next

        End If

        RaisePropertyChanged("vmFilteredList")

        SetSelected(-1, True)

        Return ServerReply

    End Function

    ''' <summary>
    ''' Loads lightweight hire entries for one hirer, passing Debtor as the hirer ID. Lookups are
    ''' not loaded here. vmList is replaced before the reply is checked, so it is empty after a
    ''' failure.
    ''' </summary>
    Public Async Function LoadHiresByDebtorAsync(ByVal Debtor As Guid, FinanceManager As FinanceManager) As Task(Of ServerReplyContext)

        Me.FinanceManager = FinanceManager

        Dim server As HireProxy
        server = New HireProxy

        Dim ServerReply As ServerModelListReplyContext(Of LKHireModel)
        ServerReply = Await server.HireLookupByHirerIDAsync(Debtor, False)

        vmList = New ObservableCollection(Of IPupilActivityViewModel)

        If ServerReply.Success = True Then

            Dim CurrentHireViewModel As HireViewModel

            For Each item In ServerReply.ModelList

                Dim vm As HireViewModel
                vm = New HireViewModel(Me, True)
                With vm
                    .LKViewModel = New LKHireViewModel With {
                        .LKHireModel = item
                    }
                End With
                CurrentHireViewModel = vm

            Next

        End If

        RaisePropertyChanged("vmFilteredList")

        SetSelected(-1, True)

        Return ServerReply

    End Function

    ''' <summary>
    ''' Saves everything linked to the current hire in a fixed order: finance data, the selected
    ''' invoice when it is modified, contact activity, then this list through UpdateListAsync. The
    ''' first failure is returned at once, and saves that already succeeded stay in place.
    ''' CurrentListViewModel is used without a check, so a hire must be selected.
    ''' </summary>
    Public Async Function UpdateMembersAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        If Not (FinanceManager Is Nothing) Then

            ServerReply = Await FinanceManager.UpdateAsync()

            If ServerReply.Success = False Then

                Return ServerReply

            End If

        End If

        If Not (CurrentListViewModel.DLInvoiceViewModelCollection Is Nothing) Then
            If Not CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                If Not CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel Is Nothing Then
                    If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.ItemModel.IsModified = True Then
                        ServerReply = Await CurrentListViewModel.DLInvoiceViewModelCollection.UpdateListAsync()

                        If ServerReply.Success = False Then

                            Return ServerReply

                        End If
                    End If
                End If
            End If
        End If

        If Not (ContactActivityViewModelCollection Is Nothing) Then

            ServerReply = Await ContactActivityViewModelCollection.UpdateListAsync()

            If ServerReply.Success = False Then

                Return ServerReply

            End If

            ' After a successful save the contact activity collection is cleared and released.
            ' IncrementUpdateMemberStages and a later UpdateMembersAsync then skip it until it is
            ' set again.
            ContactActivityViewModelCollection.ClearCollection()

            ContactActivityViewModelCollection = Nothing

        End If

        ' The hire list is saved last, and its reply becomes the result of the method.
        ServerReply = Await UpdateListAsync()

        Return ServerReply

    End Function

#End Region

End Class
