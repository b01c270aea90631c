' Keeps a list of TuitionBillingViewModel rows, fills it from TuitionBillingProxy queries and
' writes edits back through the same proxy. Each GetItem or GetItemsBy* call fetches models,
' rebuilds vmList, selects a row with SetSelected and then loads the activity-rate, bursary and
' remission lookups unless the collection is a dependency. In dependency mode the lookup
' properties read the same-named values from ParentViewModel instead of this collection's own
' fields, so LoadLookups returns before calling any proxy. UpdateListAsync sends sync saves, then
' deletes, then full models, returns at the first failed reply, and afterwards bumps
' UpdateProgress on the parent record card.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models

''' <summary>
''' vmList, vmFilteredList, SetSelected, LookupsLoaded and the parent references used below are not
''' declared in this class, so they come from ListBaseViewModelCollection.
''' </summary>
Public Class TuitionBillingViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionBillingViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Leaves every parent reference unset and IsDependancyViewModel at its default; the
    ''' design-mode property below builds its sample collection through this constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a collection built without that argument reads
    ''' its lookups from ParentViewModel rather than loading its own.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent is passed, the record card doubles as ParentViewModel, so the
        ' dependency-mode lookup getters query the record card by name.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region " Private Sub "

    ''' <summary>
    ''' Shared by all the GetItemsBy* functions. On a failed reply vmList is left as it was, but
    ''' SetSelected still runs whenever the old list is not empty.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of TuitionBillingModel))

        'Load Data
        If ServerReply.Success Then

            Me.vmList.Clear()
            For Each NextModel As TuitionBillingModel In ServerReply.ModelList

                ' Each row is built with this collection passed as its owner, and the row's model
                ' is assigned as ItemModelBase.
                Dim NewViewModel As New TuitionBillingViewModel(Me, True)
                NewViewModel.ItemModelBase = NextModel
            Next
            ' Both names are raised because the filtered view is derived from vmList and bindings
            ' on either must re-read.
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        'Set selected item as first item
        If Me.vmList.Count > 0 Then

            Me.SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Takes models that are already in memory and makes no server call. vmList is replaced with a
    ''' new ObservableCollection instead of being cleared, so the vmList notification at the end is
    ''' what moves bindings onto the new instance. Models are assigned through ItemModel here, not
    ''' ItemModelBase as in LoadList.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of TuitionBillingModel))

        'Load Data
        Me.vmList = New ObservableCollection(Of TuitionBillingViewModel)
        For Each NextModel As TuitionBillingModel In ItemList

            Dim NewViewModel As New TuitionBillingViewModel(Me, True) With {.ItemModel = NextModel}
        Next

        'Set selected item as first item
        If Me.vmList.Count > 0 Then

            ' Selection happens before the change notifications, so listeners see the new list
            ' with its selection already set.
            Me.SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' ID is copied from the model's TuitionBilling key before the model is attached, so
    ''' RefreshModifiedItem can later find the row by that Guid. The caller receives the row to edit
    ''' it further.
    ''' </summary>
    Public Function Add(TuitionBillingModel As TuitionBillingModel) As TuitionBillingViewModel

        Dim NewViewModel As New TuitionBillingViewModel(Me, True)
        NewViewModel.ID = TuitionBillingModel.TuitionBilling
        NewViewModel.ItemModelBase = TuitionBillingModel
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Looks up the first row whose ID matches and raises a property-changed notification on it so
    ''' its bindings refresh.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Marks that this list has pending work for the record card. For example, with three rows of
    ''' which one is modified, the count is 1 and UpdateStages rises by exactly 1, not once per
    ''' changed row.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If ParentRecordCardViewModel Is Nothing Then Exit Sub
        ' Rows with no ItemModelBase are excluded before the flag check, so they never count as
        ' pending.
        If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Exit Sub
        ParentRecordCardViewModel.UpdateStages += 1
    End Sub


#End Region

#Region " Common Properties "

    ''' <summary>
    ''' Backing field used only when the collection loads its own lookups.
    ''' </summary>
    Dim m_ActivityRateLK As List(Of LKActivityRateViewModel)
    ''' <summary>
    ''' In dependency mode the getter ignores m_ActivityRateLK and asks ParentViewModel for its
    ''' value under the name "ActivityRateLK"; the setter still writes the field either way.
    ''' </summary>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property
    ''' <summary>
    ''' Offers only rows whose Archive is False for selection. In non-dependency mode this relies on
    ''' ActivityRateLK holding a list, which LoadLookups assigns on both its success and failure
    ''' branches.
    ''' </summary>
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
            Else
                'Filters out items that cannot be selected
                Return ActivityRateLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as the activity-rate lookup: own field when independent, parent's "BursaryLK"
    ''' value when a dependency.
    ''' </summary>
    Dim m_BursaryLK As List(Of LKBursaryViewModel)
    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("BursaryLK")
            Else
                Return m_BursaryLK
            End If
        End Get
        Set(value As List(Of LKBursaryViewModel))
            m_BursaryLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKBursaryViewModel))("AvailableBursaryLK")
            Else
                'Filters out items that cannot be selected
                Return BursaryLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern again for remissions, with the parent read under the name "RemissionLK".
    ''' </summary>
    Dim m_RemissionLK As List(Of LKRemissionViewModel)
    Public Property RemissionLK As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("RemissionLK")
            Else
                Return m_RemissionLK
            End If
        End Get
        Set(value As List(Of LKRemissionViewModel))
            m_RemissionLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRemissionViewModel))("AvailableRemissionLK")
            Else
                'Filters out items that cannot be selected
                Return RemissionLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property


    ''' <summary>
    ''' Each read builds a new collection holding one design-time row. The parameterless constructor
    ''' is used, so no parent or data proxy is involved.
    ''' </summary>
    Public Shared ReadOnly Property TuitionBillingViewModelCollection_DesignMode As TuitionBillingViewModelCollection
        Get
            Dim DesignCollection As New TuitionBillingViewModelCollection
            DesignCollection.vmList.Add(TuitionBillingViewModel.TuitionBillingViewModel_DesignMode)
            Return DesignCollection
        End Get
    End Property
#End Region

#Region " Captions "

  ''' <summary>
  ''' Each caption is looked up under a key equal to the property's own name, with the English text
  ''' passed as the second argument to GetLanguageString.
  ''' </summary>
  Public ReadOnly Property Period_ColLabel() As String
    Get
      Return Language.GetLanguageString("Period_ColLabel","Period")
    End Get
  End Property
  Public ReadOnly Property Cost_ColLabel() As String
    Get
      Return Language.GetLanguageString("Cost_ColLabel","Cost")
    End Get
  End Property
  Public ReadOnly Property Bursary1_ColLabel() As String
    Get
      Return Language.GetLanguageString("Bursary1_ColLabel","Bursary 1")
    End Get
  End Property
  Public ReadOnly Property Bursary2_ColLabel() As String
    Get
      Return Language.GetLanguageString("Bursary2_ColLabel","Bursary 2")
    End Get
  End Property
  Public ReadOnly Property Remission_ColLabel() As String
    Get
      Return Language.GetLanguageString("Remission_ColLabel","Remission")
    End Get
  End Property
  Public ReadOnly Property Nett_ColLabel() As String
    Get
      Return Language.GetLanguageString("Nett_ColLabel","Nett")
    End Get
  End Property
  Public ReadOnly Property Invoice_ColLabel() As String
    Get
      Return Language.GetLanguageString("Invoice_ColLabel","Invoice")
    End Get
  End Property
#End Region

#Region " Data Access Functions "

    ''' <summary>
    ''' Loads a single billing record into an emptied list. Nothing changes when the reply fails or
    ''' carries no model. Unlike the GetItemsBy* functions, lookups load before the row is selected,
    ''' and the whole reply is returned typed as ServerReplyContext.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingAsync(ID, False)
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

            'Clear Current List
            Me.vmList.Clear()

            'Add or update ViewModel
            Dim NewViewModel As TuitionBillingViewModel = New TuitionBillingViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}

            'Load lookups as required
            If (Not Me.IsDependancyViewModel) Then

                ' LoadLookups returns True once it has run, so LookupsLoaded stays True afterwards
                ' and later calls skip the proxy round trips.
                Me.LookupsLoaded = Await Me.LoadLookups
            End If

            'Update Control
            Me.SetSelected(-1, True)
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' The seven functions after this one repeat this flow and differ only in the proxy query and
    ''' its Guid filter. The list is rebuilt before lookups load, so the rows appear while the
    ''' lookup calls are still pending.
    ''' </summary>
    Public Async Function GetItemsByPackage(Package As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByPackageAsync(Package, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            ' Skipped for dependency collections, whose lookups come from ParentViewModel.
            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByActivityPlan(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByActivityPlanAsync(ActivityPlan, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByDebtorAsync(Debtor, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByBursary1(Bursary1 As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByBursary1Async(Bursary1, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByBursary2(Bursary2 As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByBursary2Async(Bursary2, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByRemission(Remission As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByRemissionAsync(Remission, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    Public Async Function GetItemsByTuitionApplicant(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByTuitionApplicantAsync(TuitionApplicant, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Filters by activity rate; the proxy result goes through LoadList exactly as in the other
    ''' GetItemsBy* functions.
    ''' </summary>
    Public Async Function GetItemsByActivityRate(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of TuitionBillingModel))

        'Initialise data
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of TuitionBillingModel) = Await DataProxy.GetTuitionBillingByActivityRateAsync(ActivityRate, False)

        'Add to current list
        LoadList(ServerReply)

        'Load lookups as required
        If Not Me.IsDependancyViewModel Then

            Me.LookupsLoaded = Await Me.LoadLookups
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Runs three server steps in order: a sync save, a sync delete, then a full model update. A
    ''' failed sync step returns its reply at once, leaving the later steps undone. When nothing is
    ''' pending, the new ServerReplyContext created here is returned untouched.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        'Initialise data
        Dim ServerReply As New ServerReplyContext
        Dim DataProxy As New TuitionBillingProxy
        Dim NewSaveModels As New List(Of syncTuitionBillingModel)
        Dim DeleteItems As New List(Of Guid)

        'Save all changes to models
        For Each NextViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' Rows whose lookup view model reports ModifyProperties go to the sync save even when
            ' they are also flagged deleted; only the remaining deleted rows are queued for
            ' deletion by their TuitionBilling key.
            If NextViewModel.LKTuitionBillingViewModel IsNot Nothing AndAlso NextViewModel.LKTuitionBillingViewModel.ModifyProperties Then
                Dim NewModel As New syncTuitionBillingModel With { _
                    .TuitionBilling = NextViewModel.TuitionBilling, _
                    .TuitionApplicant = NextViewModel.TuitionApplicant, _
                    .ActivityPlan = NextViewModel.ActivityPlan, _
                    .ActivityRate = NextViewModel.ActivityRate, _
                    .StartDate = NextViewModel.StartDate, _
                    .EndDate = NextViewModel.EndDate, _
                    .AcademicYear = NextViewModel.AcademicYear, _
                    .Debtor = NextViewModel.Debtor, _
                    .Cost = NextViewModel.Cost, _
                    .DiscountDsc = NextViewModel.DiscountDsc, _
                    .Discount = NextViewModel.Discount, _
                    .Bursary1 = NextViewModel.Bursary1, _
                    .Bursary1Amt = NextViewModel.Bursary1Amt, _
                    .Bursary2 = NextViewModel.Bursary2, _
                    .Bursary2Amt = NextViewModel.Bursary2Amt, _
                    .Remission = NextViewModel.Remission, _
                    .RemissionAmt = NextViewModel.RemissionAmt, _
                    .GoodsValue = NextViewModel.GoodsValue, _
                    .VATRate = NextViewModel.VATRate, _
                    .VATValue = NextViewModel.VATValue, _
                    .Package = NextViewModel.Package _
                }
                NewSaveModels.Add(NewModel)
            Else

                If NextViewModel.ItemModelBase.IsDeleted Then
                    DeleteItems.Add(NextViewModel.TuitionBilling)
                End If
            End If
        Next

        'Save models
        If NewSaveModels.Count > 0 Then
            ' Sync saves go before deletes, so a failure here means no delete request is sent.
            ServerReply = Await DataProxy.UpdateTuitionBillingListToSyncAsync(True, NewSaveModels, False)
            If Not ServerReply.Success Then Return ServerReply
        End If

        'Delete models
        If DeleteItems.Count > 0 Then
            ' Deletes are sent by key only, as the list of TuitionBilling Guids gathered above.
            ServerReply = Await DataProxy.DeleteTuitionBillingListToSyncAsync(True, DeleteItems, False)
            If Not ServerReply.Success Then Return ServerReply
        End If

        'Update dependant models
        Dim ActivityPlanModelList As List(Of TuitionBillingModel) = (From NextViewModel In vmList.Where(Function(TuitionBillingViewModel) TuitionBillingViewModel.ItemModelBase IsNot Nothing AndAlso TuitionBillingViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted) Select NextViewModel.ItemModel).ToList
        If ActivityPlanModelList.Count > 0 Then
            ServerReply = Await DataProxy.UpdateTuitionBillingListAsync(ActivityPlanModelList, False)
            If ServerReply.Success Then

                'Save all TuitionBilling LK changes back to list
                For Each NextViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LKTuitionBillingReply = Await DataProxy.TuitionBillingLookupItemAsync(NextViewModel.TuitionBilling, False)
                    ' A failed lookup reply or a row without a lookup view model just leaves that
                    ' row's lookup data as it was.
                    If LKTuitionBillingReply.Success AndAlso NextViewModel.LKTuitionBillingViewModel IsNot Nothing Then
                        NextViewModel.LKTuitionBillingViewModel.LKTuitionBillingModel = LKTuitionBillingReply.Model
                    End If
                Next
            End If

            'Update register
            If Me.ParentRecordCardViewModel IsNot Nothing Then
                Me.ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        ' Holds the reply from the last step that ran, which is the full update reply whenever
        ' models were pending.
        Return ServerReply
    End Function

    ''' <summary>
    ''' Runs once per collection: LookupsLoaded is set before any await, so a second call made while
    ''' the first is still loading returns True at once instead of fetching again.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'Only if not already loaded
        If Not Me.LookupsLoaded Then

            ' Setting the flag before the dependency check means a dependency collection is also
            ' marked loaded, without ever calling a proxy.
            Me.LookupsLoaded = True

            'If this is a dependany viewmodel, lookups must be accessed from the main viewmodel
            If Me.IsDependancyViewModel Then Return True

            'Load activity rate Lookups
            Dim ActivityRateProxyOBJ As New ActivityRateProxy
            Dim ActivityRateLookupReply = Await ActivityRateProxyOBJ.ActivityRateLookupAsync("", False)
            Dim ActivityRateLKList As New List(Of LKActivityRateViewModel)
            ' Each lookup model is wrapped in its view model in server order. On failure an empty
            ' list is assigned instead, so the Available* getters still have a list to filter.
            If ActivityRateLookupReply.Success Then

                'Copy from model to view model
                For Each NextActivityRate In ActivityRateLookupReply.ModelList

                    Dim NewActivityRate As New LKActivityRateViewModel With {.LKActivityRateModel = NextActivityRate}
                    ActivityRateLKList.Add(NewActivityRate)
                Next

                'Update the list of available items
                Me.ActivityRateLK = ActivityRateLKList
            Else

                Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
            End If
            ' Raised because AvailableActivityRateLK is computed from ActivityRateLK and has no
            ' setter of its own to notify.
            Me.RaisePropertyChanged("AvailableActivityRateLK")

            'Update captions
            Me.RaisePropertyChanged("ActivityRate_DisplayName")
            Me.RaisePropertyChanged("ActivityRate_DisplayName")

            'Load bursary Lookups
            Dim BursaryProxyOBJ As New BursaryProxy
            ' The bursary list backs both the Bursary1 and Bursary2 columns, which is why three
            ' bursary caption names are refreshed after it.
            Dim BursaryLookupReply = Await BursaryProxyOBJ.BursaryLookupAsync("", False)
            Dim BursaryLKList As New List(Of LKBursaryViewModel)
            If BursaryLookupReply.Success Then

                'Copy from model to view model
                For Each NextBursary In BursaryLookupReply.ModelList

                    Dim NewBursary As New LKBursaryViewModel With {.LKBursaryModel = NextBursary}
                    BursaryLKList.Add(NewBursary)
                Next

                'Update the list of available items
                Me.BursaryLK = BursaryLKList
            Else

                Me.BursaryLK = New List(Of LKBursaryViewModel)
            End If
            Me.RaisePropertyChanged("AvailableBursaryLK")

            'Update captions
            Me.RaisePropertyChanged("Bursary_DisplayName")
            Me.RaisePropertyChanged("Bursary1_DisplayName")
            Me.RaisePropertyChanged("Bursary2_DisplayName")

            'Load remission Lookups
            Dim RemissionProxyOBJ As New RemissionProxy
            ' Loaded last of the three lookups; each awaits the previous one, so the three proxy
            ' calls run one after another.
            Dim RemissionLookupReply = Await RemissionProxyOBJ.RemissionLookupAsync("", False)
            Dim RemissionLKList As New List(Of LKRemissionViewModel)
            If RemissionLookupReply.Success Then

                'Copy from model to view model
                For Each NextRemission In RemissionLookupReply.ModelList

                    Dim NewRemission As New LKRemissionViewModel With {.LKRemissionModel = NextRemission}
                    RemissionLKList.Add(NewRemission)
                Next

                'Update the list of available items
                Me.RemissionLK = RemissionLKList
            Else

                Me.RemissionLK = New List(Of LKRemissionViewModel)
            End If
            Me.RaisePropertyChanged("AvailableRemissionLK")

            'Update captions
            Me.RaisePropertyChanged("Remission_DisplayName")
            Me.RaisePropertyChanged("Remission_DisplayName")
        End If
        ' Returns True on every path, including when lookups were already loaded.
        Return True
    End Function


    ''' <summary>
    ''' Builds one row per lookup model for the given applicant without clearing vmList first.
    ''' SetSelected and the filtered-list notification run even when the reply failed.
    ''' </summary>
    Public Async Function GetTuitionBillingLookupItems(TuitionID As Guid) As Task(Of ServerReplyContext)

        'Tasks and Saves
        Dim DataProxy As New TuitionBillingProxy
        Dim ServerReply As ServerModelListReplyContext(Of LKTuitionBillingModel) = Await DataProxy.TuitionBillingLookupByTuitionApplicantAsync(TuitionID, False)
        If ServerReply.Success Then
            For Each NextListItem In ServerReply.ModelList

                ' The row is given only a lookup view model here; no ItemModelBase is assigned, so
                ' the pending-change filters in this class skip it.
                Dim NewListItem = New TuitionBillingViewModel(Me, True)
                NewListItem.LKViewModel = New LKTuitionBillingViewModel With {.LKTuitionBillingModel = NextListItem}
            Next
        End If
        SetSelected(-2, True)
        RaisePropertyChanged("vmFilteredList")
        Return ServerReply
    End Function
    ''' <summary>
    ''' Loads the invoice collection for the newly selected row only when that row has none yet.
    ''' </summary>
    Public Overrides Sub CurrentListViewModelChanged()

        'Update Datasets based on lookups and available collections
        If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection Is Nothing Then
            ' The selected row is captured in a local so the background load keeps working on that
            ' row even if the selection changes before it runs.
            Dim SelectedViewModel = CurrentListViewModel
            ' The load is started on a background task and not awaited, so this method returns
            ' before the invoices arrive.
            Task.Run(
                Async Function()
                    Await SelectedViewModel.LoadDLInvoiceAsync
                End Function
            )
        End If

    End Sub

#End Region

End Class
