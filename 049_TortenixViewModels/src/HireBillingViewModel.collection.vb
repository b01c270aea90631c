Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models

''' <summary>
''' Billing lines for a hire, with lookup lists for academic years, bursaries and remissions. As a
''' dependency it reads its lookups from ParentViewModel; otherwise it loads them itself through
''' LoadLookups.
''' </summary>
Public Class HireBillingViewModelCollection
  Inherits Core.ViewModels.ListBaseViewModelCollection(Of HireBillingViewModel)

#Region "Constructors"

  ''' <summary>
  ''' No parents are set here, so IncrementUpdateStages and UpdateListAsync leave the stage and
  ''' progress counts alone.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so unless told otherwise the lookup lists come from
  ''' ParentViewModel, which itself defaults to the record card.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel, ByVal ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.HireBillingModel))
    If ServerReply.Success = True Then
      MyBase.vmList.Clear()
      'First go through and add all View Models to the collection
      For Each Model As Tortenix.Models.HireBillingModel In ServerReply.ModelList
        ' No Add call is made here, so vmList only grows if the HireBillingViewModel constructor
        ' registers itself with the collection passed as Me. The Count check below depends on
        ' that.
        Dim vm As New HireBillingViewModel(Me, True)
        vm.ItemModelBase = Model
      Next
      Me.RaisePropertyChanged("vmList")
      Me.RaisePropertyChanged("vmFilteredList")
    End If
    ' This runs even when the reply failed, so a failed load keeps the previous lines and still
    ' reselects.
    If MyBase.vmList.Count > 0 Then
      Me.SetSelected(-1, True)
    End If
  End Sub

  Public Sub LoadDependantList(ItemList As List(Of Tortenix.Models.HireBillingModel))
    ' The collection instance is replaced rather than cleared, which is why vmList is raised as
    ' changed below. ItemList must not be Nothing.
    MyBase.vmList = New ObservableCollection(Of HireBillingViewModel)
    For Each M As Tortenix.Models.HireBillingModel In ItemList
      Dim VM As New HireBillingViewModel(Me, True)
      VM.ItemModel = M
    Next

    If MyBase.vmList.Count > 0 Then Me.SetSelected(-1, True)
    Me.RaisePropertyChanged("vmList")
    Me.RaisePropertyChanged("vmFilteredList")
  End Sub

  Public Function Add(ByVal HireBillingModel As Tortenix.Models.HireBillingModel) As HireBillingViewModel
    Dim vm As New HireBillingViewModel(Me, True)
    ' ID is set from HireBilling because RefreshModifiedItem finds lines by ID.
    vm.ID = HireBillingModel.HireBilling
    vm.ItemModelBase = HireBillingModel
    Return vm
  End Function

#End Region

#Region "Overrides"
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Precondition: ID belongs to an item in vmList, since FirstOrDefault gives Nothing when no
    ' item matches.
    Dim modifiedItemViewModel = (From List In vmList Where List.ID = ID).FirstOrDefault()
    modifiedItemViewModel.RaisePropertyChanged("")
  End Sub

  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      Dim cnt = (From x In MyBase.vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count
      ' One stage is added for the whole collection however many lines changed, e.g. three changed
      ' lines still add 1.
      If cnt <> 0 Then
        'We have a record, which must be updated
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  Public Overrides Sub CurrentListViewModelChanged()
    ' Invoices load lazily, once per selected line, and a line whose DLInvoiceViewModelCollection
    ' is already set is not reloaded. The load runs on a pool thread and is not awaited, so this
    ' returns before it finishes.
    If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.DLInvoiceViewModelCollection Is Nothing Then
      Task.Run(Async Function()
                 Await CurrentListViewModel.LoadDLInvoiceAsync()
               End Function)
    End If
  End Sub

#End Region

#Region "Navigation Properties"

  Private m_AcademicYearLK As List(Of Tortenix.ViewModels.LKAcademicYearViewModel)

  Public Property AcademicYearLK As List(Of Tortenix.ViewModels.LKAcademicYearViewModel)
    Get
      ' As a dependency the list is read by name from the parent, so the parent must expose a
      ' property called AcademicYearLK. In that mode the setter stores into a field this getter
      ' ignores.
      If MyBase.IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of Tortenix.ViewModels.LKAcademicYearViewModel))("AcademicYearLK")
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(value As List(Of Tortenix.ViewModels.LKAcademicYearViewModel))
      m_AcademicYearLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If MyBase.IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of Tortenix.ViewModels.LKAcademicYearViewModel))("AvailableAcademicYearLK")
      Else
        ' AcademicYearLK must be set first, normally by LoadLookups. A new filtered list without
        ' archived years is built on every read.
        Return (From x In Me.AcademicYearLK Where x.Archive = False).ToList
      End If
    End Get
  End Property


  Private m_BursaryLK As List(Of Tortenix.ViewModels.LKBursaryViewModel)
  ''' <summary>Child LK List from the HireBillingViewModel</summary>
  ''' <value></value>
  ''' <returns>List(Of LKBursaryViewModel)</returns>
  ''' <remarks>Has a Override for use when used inside the HireBilling Dependant Collection.</remarks>
  Public Property BursaryLK As List(Of Tortenix.ViewModels.LKBursaryViewModel)
    Get
      If MyBase.IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of Tortenix.ViewModels.LKBursaryViewModel))("BursaryLK")
      Else
        Return m_BursaryLK
      End If
    End Get
    Set(value As List(Of Tortenix.ViewModels.LKBursaryViewModel))
      m_BursaryLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
    Get
      If MyBase.IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of Tortenix.ViewModels.LKBursaryViewModel))("AvailableBursaryLK")
      Else
        ' BursaryLK must be set first, normally by LoadLookups. This one list serves both Bursary1
        ' and Bursary2.
        Return (From x In Me.BursaryLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_RemissionLK As List(Of Tortenix.ViewModels.LKRemissionViewModel)
  ''' <summary>Child LK List from the HireBillingViewModel</summary>
  ''' <value></value>
  ''' <returns>List(Of LKRemissionViewModel)</returns>
  ''' <remarks>Has a Override for use when used inSide the HireBilling Dependant Collection.</remarks>
  Public Property RemissionLK As List(Of Tortenix.ViewModels.LKRemissionViewModel)
    Get
      If MyBase.IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of Tortenix.ViewModels.LKRemissionViewModel))("RemissionLK")
      Else
        Return m_RemissionLK
      End If
    End Get
    Set(value As List(Of Tortenix.ViewModels.LKRemissionViewModel))
      m_RemissionLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)
    Get
      If MyBase.IsDependancyViewModel = True Then
        Return ParentViewModel.GetValue(Of List(Of Tortenix.ViewModels.LKRemissionViewModel))("AvailableRemissionLK")
      Else
        ' RemissionLK must be set first, normally by LoadLookups.
        Return (From x In Me.RemissionLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region "Design Mode Property:  HireBillingViewModelCollection_DesignMode"
  ''' <summary>Design Mode property</summary>
  Public Shared ReadOnly Property HireBillingViewModelCollection_DesignMode() As HireBillingViewModelCollection
    Get
      Dim DesignList As New HireBillingViewModelCollection
      DesignList.vmList.Add(ViewModels.HireBillingViewModel.HireBillingViewModel_DesignMode)
      Return DesignList
    End Get
  End Property
#End Region

#Region "Language Properties: Local Language Properties for Columns"


  ''' <summary>Language File Property (Grid Column)</summary>
  Public ReadOnly Property Period_ColLabel() As String
    Get
      Return Language.GetLanguageString("Period_ColLabel", "Period")
    End Get
  End Property

  ''' <summary>Language File Property (Grid Column)</summary>
  Public ReadOnly Property Cost_ColLabel() As String
    Get
      Return Language.GetLanguageString("Cost_ColLabel", "Cost")
    End Get
  End Property

  ''' <summary>Language File Property (Grid Column)</summary>
  Public ReadOnly Property Bursary1_ColLabel() As String
    Get
      Return Language.GetLanguageString("Bursary1_ColLabel", "Bursary 1")
    End Get
  End Property

  ''' <summary>Language File Property (Grid Column)</summary>
  Public ReadOnly Property Bursary2_ColLabel() As String
    Get
      Return Language.GetLanguageString("Bursary2_ColLabel", "Bursary 2")
    End Get
  End Property

  ''' <summary>Language File Property (Grid Column)</summary>
  Public ReadOnly Property Remission_ColLabel() As String
    Get
      Return Language.GetLanguageString("Remission_ColLabel", "Remission")
    End Get
  End Property

  ''' <summary>Language File Property (Grid Column)</summary>
  Public ReadOnly Property Nett_ColLabel() As String
        Get
            Return Language.GetLanguageString("Nett_ColLabel", "Nett")
        End Get
    End Property

  ''' <summary>Language File Property (Grid Column)</summary>
    Public ReadOnly Property Invoice_ColLabel() As String
        Get
            Return Language.GetLanguageString("Invoice_ColLabel", "Invoice")
        End Get
    End Property


#End Region

#Region "Security Check: Overrides"

    ' No Overrides Required

#End Region

#Region "Commands: List Refresh / Load"

  '''<summary>Called to get a specific HireBilling Items details from the server.</summary>
  '''<list>
  ''' <item>Calls the Inherited RefreshItem as all functionality is handled there.</item>
  '''</list>
  Public Async Function GetItem(ByVal ID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelReplyContext(Of HireBillingModel) = Await sp.GetHireBillingAsync(ID, False)
    If spr.Success = True Then
      ' A successful reply without a model leaves the current list untouched, and lookups are then
      ' not loaded.
      If spr.Model IsNot Nothing Then
        MyBase.vmList.Clear()
        'First go through and add all View Models to the collection
        Dim vm As New HireBillingViewModel(Me, True)
        vm.ItemModelBase = spr.Model

        If Me.IsDependancyViewModel = False Then
          'Load LK values so that control display names are correct
          Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Me.SetSelected(-1, True)
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
      End If

    End If
    Return spr
  End Function

  '''<summary>It is possible that no items under a HireBillingViewModel exist, so this is required by the new HireBillingViewModel to fill the List with Items.</summary>
  '''<list>
  '''  <item>Get a connection to the Server</item>
  '''  <item>Pass the call to the server, with the ID passed to the Server method. Await the response from the Server</item>
  '''  <item>Load the ModelList using the LoadList Sub.</item> 
  ''' </list>
  Public Async Function GetItemsByHireID(ByVal HireID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel))
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel) = Await sp.GetHireBillingByHireIDAsync(HireID, False)
    LoadList(spr)

    ' Lookups load even when the reply failed and LoadList changed nothing.
    If Me.IsDependancyViewModel = False Then
      'Load LK values so that control display names are correct
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return spr
  End Function

  ''' <summary>It is possible that no items under a HireBillingViewModel exist, so this is required by the new HireBillingViewModel to fill the List with Items.</summary>
  '''<list>
  '''  <item>Get a connection to the Server</item>
  '''  <item>Pass the call to the server, with the ID passed to the Server method. Await the response from the Server</item>
  '''  <item>Load the ModelList using the LoadList Sub.</item> 
  ''' </list>
  Public Async Function GetItemsByAcademicYear(ByVal AcademicYear As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel))
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel) = Await sp.GetHireBillingByAcademicYearAsync(AcademicYear, False)
    LoadList(spr)

    If Me.IsDependancyViewModel = False Then
      'Load LK values so that control display names are correct
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return spr
  End Function

  ''' <summary>It is possible that no items under a HireBillingViewModel exist, so this is required by the new HireBillingViewModel to fill the List with Items.</summary>
  '''<list>
  '''  <item>Get a connection to the Server</item>
  '''  <item>Pass the call to the server, with the ID passed to the Server method. Await the response from the Server</item>
  '''  <item>Load the ModelList using the LoadList Sub.</item> 
  ''' </list>
  Public Async Function GetItemsByBursary1(ByVal Bursary1 As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel))
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel) = Await sp.GetHireBillingByBursary1Async(Bursary1, False)
    LoadList(spr)

    If Me.IsDependancyViewModel = False Then
      'Load LK values so that control display names are correct
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return spr
  End Function

  ''' <summary>It is possible that no items under a HireBillingViewModel exist, so this is required by the new HireBillingViewModel to fill the List with Items.</summary>
  '''<list>
  '''  <item>Get a connection to the Server</item>
  '''  <item>Pass the call to the server, with the ID passed to the Server method. Await the response from the Server</item>
  '''  <item>Load the ModelList using the LoadList Sub.</item> 
  ''' </list>
  Public Async Function GetItemsByBursary2(ByVal Bursary2 As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel))
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel) = Await sp.GetHireBillingByBursary2Async(Bursary2, False)
    LoadList(spr)

    If Me.IsDependancyViewModel = False Then
      'Load LK values so that control display names are correct
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return spr
  End Function

  ''' <summary>It is possible that no items under a HireBillingViewModel exist, so this is required by the new HireBillingViewModel to fill the List with Items.</summary>
  '''<list>
  '''  <item>Get a connection to the Server</item>
  '''  <item>Pass the call to the server, with the ID passed to the Server method. Await the response from the Server</item>
  '''  <item>Load the ModelList using the LoadList Sub.</item> 
  ''' </list>
  Public Async Function GetItemsByRemission(ByVal Remission As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel))
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel) = Await sp.GetHireBillingByRemissionAsync(Remission, False)
    LoadList(spr)

    If Me.IsDependancyViewModel = False Then
      'Load LK values so that control display names are correct
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return spr
  End Function

  ''' <summary>It is possible that no items under a HireBillingViewModel exist, so this is required by the new HireBillingViewModel to fill the List with Items.</summary>
  '''<list>
  '''  <item>Get a connection to the Server</item>
  '''  <item>Pass the call to the server, with the ID passed to the Server method. Await the response from the Server</item>
  '''  <item>Load the ModelList using the LoadList Sub.</item> 
  ''' </list>
  Public Async Function GetItemsByPackage(ByVal Package As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel))
    Dim sp As New HireBillingProxy
    Dim spr As Tortenix.Xperios.Core.ServerModelListReplyContext(Of HireBillingModel) = Await sp.GetHireBillingByPackageAsync(Package, False)
    LoadList(spr)

    If Me.IsDependancyViewModel = False Then
      'Load LK values so that control display names are correct
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If

    Return spr
  End Function

  ' End of Refresh / Load Region
#End Region

#Region "Commands: Update List"

  '''<summary>When the Parent ViewModels record is saved, the Sub Documents are saved here.</summary>
  '''<list type="bullet">
  '''  <item>Only these HireBilling Items which are Added,Removed or Changed are compiled into a List for processing.</item>
  '''  <item>If the list has items to process, then pass the list to the server for processing.</item>
  ''' </list>
  Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim spr As New Tortenix.Xperios.Core.ServerReplyContext
    Dim sp As New Tortenix.DataProxy.HireBillingProxy

    'Get the List that need updating
    Dim ModelList As New List(Of Tortenix.Models.syncHireBillingModel) 'The List that we will post updates from
    Dim DeletedList As New List(Of Guid) 'List for Deleted Items
    ' Each changed line goes to at most one of two lists. It is synced as an update when its
    ' lookup row has ModifyProperties set; otherwise only a deleted line is queued for deletion. A
    ' line that is both deleted and has ModifyProperties set is therefore sent as an update, not a
    ' delete.
    For Each viewModel As HireBillingViewModel In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

      If viewModel.LKHireBillingViewModel IsNot Nothing AndAlso viewModel.LKHireBillingViewModel.ModifyProperties = True Then
        'We are going to update this model
        Dim Model As New Tortenix.Models.syncHireBillingModel
        With Model
          .HireBilling = viewModel.HireBilling
          .HireID = viewModel.HireID
          .AcademicYear = viewModel.AcademicYear
          .Cost = viewModel.Cost
          .Bursary1 = viewModel.Bursary1
          .Bursary1Amt = viewModel.Bursary1Amt
          .Bursary2 = viewModel.Bursary2
          .Bursary2Amt = viewModel.Bursary2Amt
          .Remission = viewModel.Remission
          .RemissionAmt = viewModel.RemissionAmt
          .DiscountDsc = viewModel.DiscountDsc
          .Discount = viewModel.Discount
          .GoodsValue = viewModel.GoodsValue
          .VATRate = viewModel.VATRate
          .VATValue = viewModel.VATValue
          .Package = viewModel.Package
        End With
        ModelList.Add(Model)
      ElseIf viewModel.ItemModelBase.IsDeleted = True Then
        DeletedList.Add(viewModel.HireBilling)
      End If

    Next

    ' The steps run in a fixed order: sync updates, then sync deletes, then the full list update.
    ' A failed step returns its reply at once, so the later steps and the progress count are
    ' skipped.
    If ModelList.Count > 0 Then 'Send these off
      spr = Await sp.UpdateHireBillingListToSyncAsync(True, ModelList, False)
      If spr.Success = False Then
        Return spr
      End If
    End If

    If DeletedList.Count > 0 Then
      spr = Await sp.DeleteHireBillingListToSyncAsync(True, DeletedList, False)
      If spr.Success = False Then
        Return spr
      End If
    End If

    ' This uses the same filter as the loop above, so deleted lines are sent here as well as in
    ' the delete call.
    Dim ModelList2 As List(Of Tortenix.Models.HireBillingModel) = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList
    If ModelList2.Count > 0 Then
      spr = Await sp.UpdateHireBillingListAsync(ModelList2, False)
      If spr.Success = True Then
        ' This makes one server call per added or modified line to refresh its lookup row. A
        ' failed lookup is ignored and does not change the returned reply.
        For Each ListItemViewModel In (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim Lspr As Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKHireBillingModel) = Await sp.HireBillingLookupItemAsync(ListItemViewModel.HireBilling, False)
          If Lspr.Success = True Then
            If ListItemViewModel.LKHireBillingViewModel IsNot Nothing Then
              ListItemViewModel.LKHireBillingViewModel.LKHireBillingModel = Lspr.Model
            End If
          End If
        Next
      End If

      ' Progress rises by one only when this last step ran. That matches the single stage
      ' IncrementUpdateStages adds for the same filter, so an early return above leaves progress
      ' one short of the stages.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If
    Return spr
  End Function

  ' End of Update List Region
#End Region

#Region "Commands: Lookups"

  ''' <summary>
  ''' This Sub is called if the Lookup List in the DataRecord are emoty
  ''' </summary>
  ''' <remarks>This is created as a separate list to avoid reloading The list 
  ''' more than is requied</remarks>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' The flag is set before the first await, so a second call made while loading returns at once
    ' instead of loading again. It is also set for a dependency, which never loads its own lists.
    If Me.LookupsLoaded = False Then
      Me.LookupsLoaded = True

      If Me.IsDependancyViewModel = False Then
        'This is primary ViewModel, so load the Lookup List
        'Each Lookup List then gets its own call
        Dim spAcademicYear As New AcademicYearProxy
        Dim sprAcademicYear As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKAcademicYearModel) = Await spAcademicYear.AcademicYearLookupAsync("", False)
        Dim LAcademicYearVM As New List(Of LKAcademicYearViewModel)
        If sprAcademicYear.Success = True Then
          For Each Model In sprAcademicYear.ModelList
            LAcademicYearVM.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Model})
          Next
          Me.AcademicYearLK = LAcademicYearVM
        Else
          Me.AcademicYearLK = New List(Of Tortenix.ViewModels.LKAcademicYearViewModel)
        End If
        Me.RaisePropertyChanged("AvailableAcademicYearLK")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")
        Me.RaisePropertyChanged("AcademicYear_DisplayName")

        Dim spBursary1 As New BursaryProxy
        Dim sprBursary1 As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKBursaryModel) = Await spBursary1.BursaryLookupAsync("", False)
        Dim LBursaryVM As New List(Of LKBursaryViewModel)
        If sprBursary1.Success = True Then
          For Each Model In sprBursary1.ModelList
            LBursaryVM.Add(New LKBursaryViewModel With {.LKBursaryModel = Model})
          Next
          Me.BursaryLK = LBursaryVM
        Else
          Me.BursaryLK = New List(Of Tortenix.ViewModels.LKBursaryViewModel)
        End If
        Me.RaisePropertyChanged("AvailableBursaryLK")
        ' The one bursary list backs both bursary columns, so both display names are refreshed.
        Me.RaisePropertyChanged("Bursary_DisplayName")
        Me.RaisePropertyChanged("Bursary1_DisplayName")
        Me.RaisePropertyChanged("Bursary2_DisplayName")

        Dim spRemission As New RemissionProxy
        Dim sprRemission As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKRemissionModel) = Await spRemission.RemissionLookupAsync("", False)
        Dim LRemissionVM As New List(Of LKRemissionViewModel)
        If sprRemission.Success = True Then
          For Each Model In sprRemission.ModelList
            LRemissionVM.Add(New LKRemissionViewModel With {.LKRemissionModel = Model})
          Next
          Me.RemissionLK = LRemissionVM
        Else
          Me.RemissionLK = New List(Of Tortenix.ViewModels.LKRemissionViewModel)
        End If
        Me.RaisePropertyChanged("AvailableRemissionLK")
        Me.RaisePropertyChanged("Remission_DisplayName")
        Me.RaisePropertyChanged("Remission_DisplayName")
      End If
    End If
    ' This is always True, so callers that store the result in LookupsLoaded always mark lookups
    ' as loaded.
    Return True
  End Function

#End Region

#Region "List Specific Commands: Children for LK Viewmodels"

  ''' <summary>Loads the Lookup Items of a Hire from the server into this List.</summary>
  Public Async Function GetHireBillingLookupItems(ByVal HireID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    'Create Child Lookup Item View Models
    Dim sp2 As New Tortenix.DataProxy.HireBillingProxy
    Dim spr2 As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.LKHireBillingModel) = Await sp2.HireBillingLookupByHireIDAsync(HireID, False)
    If spr2.Success = True Then
      'The Server returned a List, so try and add all Items
      For Each ItemModel As Tortenix.Models.LKHireBillingModel In spr2.ModelList
        Dim VM As Tortenix.ViewModels.HireBillingViewModel
        VM = New Tortenix.ViewModels.HireBillingViewModel(Me, True)
        Dim ItemVM As New Tortenix.ViewModels.LKHireBillingViewModel
        ItemVM.LKHireBillingModel = ItemModel
        VM.LKViewModel = ItemVM
      Next
    End If
    ' SetSelected runs even if the server call failed. Nothing in this method clears vmList, so
    ' lines already present stay alongside the new ones.
    Me.SetSelected(-2, True) 'Ensure that the first Item is selected in this new List
    Me.RaisePropertyChanged("vmFilteredList")
    Return spr2
  End Function

  ' No Children for LK HireBilling Items: Commands required

#End Region

End Class
