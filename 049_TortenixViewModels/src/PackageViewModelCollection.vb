Imports System.Collections.ObjectModel
Imports System.Data.SqlTypes
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class PackageViewModelCollection
  Inherits ListBaseViewModelCollection(Of PackageViewModel)

  '------------------------------------------------------------------------
  ' Class constructors
  '------------------------------------------------------------------------

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    ' With no separate parent given, the record card also acts as the parent that
    ' dependency-mode lookups are read from.
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    ' A dependency collection never loads its own lookups and takes them from ParentViewModel.
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

#End Region

  '------------------------------------------------------------------------
  ' Local collection management
  '------------------------------------------------------------------------

#Region " Public Collection Maintenance Methods "

  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of PackageModel))

    ' On a failed reply the current list stays as it was.
    If ServerReply.Success Then
      vmList.Clear()

      For Each Item As PackageModel In ServerReply.ModelList
        Dim NewPackageViewModel As New PackageViewModel(Me, True)
        NewPackageViewModel.ItemModelBase = Item
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    ' Selection is only set when the list has items, so an empty result selects nothing.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  ''' <summary>
  ''' This function load the view model list directly from a give list. 
  ''' </summary>
  ''' <param name="ItemList"></param>
  Public Sub LoadDependantList(ByVal ItemList As List(Of PackageModel))

    ' A new collection instance replaces the old one, so the vmList change notification below is
    ' what lets bindings switch to it.
    vmList = New ObservableCollection(Of PackageViewModel)

    For Each vmPackage In ItemList
      Dim viewModel = New PackageViewModel(Me, True) With {.ItemModel = vmPackage}
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub


  Public Function Add(PackageModel As PackageModel) As PackageViewModel

    Dim vmNewItem As New PackageViewModel(Me, True)

    ' ID is copied from the model's Package key before the model is assigned.
    vmNewItem.ID = PackageModel.Package
    vmNewItem.ItemModelBase = PackageModel

    Return vmNewItem

  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

    Dim viewModel As PackageViewModel = (From List As PackageViewModel In vmList
                                      Where List.ID = ID).FirstOrDefault

    If Not (viewModel Is Nothing) Then
      viewModel.RaisePropertyChanged("")
    End If

  End Sub

  Public Sub IncrementUpdateStages()

    If Not (ParentRecordCardViewModel Is Nothing) Then
      ' One stage is added however many items are pending, for example one stage for three
      ' changed packages, and none when nothing is pending.
      If vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count > 0 Then
        ParentRecordCardViewModel.UpdateStages += 1

      End If
    End If

  End Sub

#End Region

  '-----------------------------------------------------------------------------
  ' Lookup collections that this collection relies on.
  '-----------------------------------------------------------------------------

#Region " Lookup collections "

  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
  Public Property AcademicYearLK() As List(Of LKAcademicYearViewModel)
    Get
      ' In dependency mode the getter reads the parent's list by name. A value given to the
      ' setter is stored but not returned while this mode holds.
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(ByVal value As List(Of LKAcademicYearViewModel))
      m_AcademicYearLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableAcademicYearLK() As List(Of LKAcademicYearViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
      Else
        ' AcademicYearLK must be set first, normally by LoadLookups. Archived years are left
        ' out, so only current years can be picked.
        Return (From Row In AcademicYearLK Where Row.Archive = False).ToList()
      End If
    End Get
  End Property

#End Region

  '-----------------------------------------------------------------------------
  ' Design mode collection content.
  '-----------------------------------------------------------------------------

#Region " Design Mode Methods "

  Public Shared ReadOnly Property PackageViewModelCollection_DesignMode As PackageViewModelCollection
    Get
      ' Create a record card-less version for the hostContent control to display
      ' in Visual Studio design mode
      Dim PackageViewModelCollection As New PackageViewModelCollection
      PackageViewModelCollection.vmList.Add(PackageViewModel.PackageViewModel_DesignMode)
      Return PackageViewModelCollection
    End Get
  End Property

#End Region

  '-----------------------------------------------------------------------------
  ' Data Proxy commands
  '-----------------------------------------------------------------------------

#Region " Clientside data retreival and update Methods "

  ''' <summary>
  ''' This method asynchronously gets a requested Package item.
  ''' </summary>
  ''' <param name="ID">Package item ID to retrieve.</param>
  ''' <returns>ServerModelReplyContext(Of PackageModel)</returns>
  <DebuggerStepThrough()>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

    ' Create a new proxy object for the call
    Dim NewPackageProxy As New PackageProxy

    ' Call the proxy asynchronously to load the item
    Dim ServerReply As ServerModelReplyContext(Of PackageModel) = Await NewPackageProxy.GetPackageAsync(ID, False)

    If ServerReply.Success Then

      ' A success with no model leaves the current list loaded.
      If Not (ServerReply.Model Is Nothing) Then

        ' Remove any currently loaded package list
        vmList.Clear()

        Dim NewPackageViewModel As New PackageViewModel(Me, True)
        NewPackageViewModel.ItemModelBase = ServerReply.Model

        If Not IsDependancyViewModel Then
          ' Lookups are loaded before selecting, so the selected item can resolve its academic
          ' year.
          LookupsLoaded = Await LoadLookups()
        End If

        ' Set list Selected item
        SetSelected(-1, True)

        ' Update the views collections
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' This method asynchronously gets a package linked to
  ''' a given debtor
  ''' </summary>
  ''' <param name="Debtor">The debtor identifier.</param>
  ''' <returns>ServerModelListReplyContext(Of PackageModel). Upon success, the 
  ''' corresponding datamodel will be available including any package
  ''' assigned to the specified debtor.</returns>
  <DebuggerStepThrough()>
  Public Async Function GetItemsByDebtor(ByVal Debtor As Guid) As Task(Of ServerModelListReplyContext(Of PackageModel))

    ' Create a new proxy object for the call
    Dim proxy As New PackageProxy

    ' Call the proxy asynchronously to load the items
    Dim serverResponse As ServerModelListReplyContext(Of PackageModel) = Await proxy.GetPackageByDebtorAsync(Debtor, False)

    ' The list is loaded before the lookups. Lookups are loaded even when the reply failed, and
    ' the reply is returned so the caller can check Success.
    LoadList(serverResponse)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups
    End If

    Return serverResponse

  End Function

  <DebuggerStepThrough()>
  Public Async Function GetItemsByPupilID(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of PackageModel))

    ' Create a new proxy object for the call
    Dim proxy As New PackageProxy

    ' Call the proxy asynchronously to load the items
    Dim serverResponse As ServerModelListReplyContext(Of PackageModel) = Await proxy.GetPackageByPupilIDAsync(PupilID, False)

    LoadList(serverResponse)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups
    End If

    Return serverResponse

  End Function

  <DebuggerStepThrough()>
  Public Async Function GetItemsByInvoiceTransID(ByVal InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of PackageModel))

    ' Create a new proxy object for the call
    Dim proxy As New PackageProxy

    ' Call the proxy asynchronously to load the items
    Dim serverResponse As ServerModelListReplyContext(Of PackageModel) = Await proxy.GetPackageByInvoiceTransIDAsync(InvoiceTransID, False)

    LoadList(serverResponse)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups
    End If

    Return serverResponse

  End Function

  <DebuggerStepThrough()>
  Public Async Function GetItemsByAcademicYear(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of PackageModel))

    ' Create a new proxy object for the call
    Dim proxy As New PackageProxy

    ' Call the proxy asynchronously to load the items
    Dim serverResponse As ServerModelListReplyContext(Of PackageModel) = Await proxy.GetPackageByAcademicYearAsync(AcademicYear, False)

    LoadList(serverResponse)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups
    End If

    Return serverResponse

  End Function

  <DebuggerStepThrough()>
  Public Async Function GetItemsByPupilIDAcademicYear(ByVal PupilID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of PackageModel))

    ' Create a new proxy object for the call
    Dim proxy As New PackageProxy

    ' Call the proxy asynchronously to load the items
    Dim serverResponse As ServerModelListReplyContext(Of PackageModel) = Await proxy.GetPackageByPupilIDAcademicYearAsync(PupilID, AcademicYear, False)

    LoadList(serverResponse)

    If Not IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups
    End If

    Return serverResponse

  End Function

  <DebuggerStepThrough()>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

    ' Constrct a reply object
    Dim ServerReply As New ServerReplyContext

    ' Create a new proxy to handle the call
    Dim NewPackageProxy As New PackageProxy

    ' Get a list of the package items added, modified or deleted
    Dim PackageToSyncList As New List(Of syncPackageModel)
    Dim PackageToDeleteList As New List(Of Guid)

    ' An item is picked up while its model is added, modified or deleted. If its lookup view
    ' model has ModifyProperties set it goes to the sync list unless it is deleted; deleted
    ' items go to the delete list.
    For Each Package As PackageViewModel In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted))

      If Not Package.LKPackageViewModel Is Nothing AndAlso Package.LKPackageViewModel.ModifyProperties AndAlso Not Package.ItemModelBase.IsDeleted Then
        Dim NewPackageItem As New syncPackageModel
        With NewPackageItem
          .Package = Package.Package
          .PackageDsc = Package.PackageDsc
          .Debtor = Package.Debtor
          .PupilID = Package.PupilID
          .AcademicYear = Package.AcademicYear
          .InvoiceTransID = Package.InvoiceTransID
        End With

        PackageToSyncList.Add(NewPackageItem)

      ElseIf Package.ItemModelBase.IsDeleted Then

        PackageToDeleteList.Add(Package.Package)

      End If

    Next

    ' Set the sync list before calling the server method
    If PackageToSyncList.Count > 0 Then
      ' The three server calls run in order: sync, then delete, then full update. A failure
      ' stops at that step and returns its reply, so the later calls are never made.
      ServerReply = Await NewPackageProxy.UpdatePackageListToSyncAsync(True, PackageToSyncList, False)
      If Not ServerReply.Success Then
        Return ServerReply
      End If
    End If

    If PackageToDeleteList.Count > 0 Then
      ServerReply = Await NewPackageProxy.DeletePackageListToSyncAsync(True, PackageToDeleteList, False)
      If Not ServerReply.Success Then
        Return ServerReply
      End If
    End If

    ' Set the sync list before calling the server method
    Dim PackageList As List(Of PackageModel) = (From PackageViewModel In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted))
                                               Select PackageViewModel.ItemModel).ToList

    ' Set the sync list before calling the server method
    If PackageList.Count > 0 Then
      ' ServerReply holds the reply of the last call made. If nothing was pending, it is the new
      ' ServerReplyContext created at the top.
      ServerReply = Await NewPackageProxy.UpdatePackageListAsync(PackageList, False)

      If ServerReply.Success Then

        'Update change status
        For Each Package As PackageViewModel In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified))
          ' After a successful update, each added or modified item reloads its lookup model from
          ' the server. A failed lookup call is ignored and the item keeps its old lookup data.
          Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKPackageModel) = Await NewPackageProxy.PackageLookupItemAsync(Package.Package, False)

          If ServerLKModelReply.Success Then
            If Not (Package.LKPackageViewModel Is Nothing) Then
              Package.LKPackageViewModel.LKPackageModel = ServerLKModelReply.Model
            End If
          End If
        Next

      End If

      'Update Status
      If Not (ParentRecordCardViewModel Is Nothing) Then
        ' This runs whenever PackageList had items, even if the update failed. It uses the same
        ' pending filter as IncrementUpdateStages, so each stage counted there is matched by one
        ' progress step here.
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    Return ServerReply

  End Function


#End Region

  '------------------------------------------------------------------------
  ' Common Base object methods 
  '------------------------------------------------------------------------

#Region " Standard Base Object Methods "

  <DebuggerStepThrough()>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    If LookupsLoaded = False Then

      ' The flag is set before the first await, so a second call made while the lookup is
      ' loading returns at once instead of loading again.
      LookupsLoaded = True

      ' In dependency mode the flag is set but nothing is fetched. Both lookup properties then
      ' read from the parent.
      If Not IsDependancyViewModel Then

        Dim proxy As New Tortenix.DataProxy.AcademicYearProxy
        Dim serverReply As Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKAcademicYearModel) = Await proxy.AcademicYearLookupAsync("", False)
        Dim LookupList As New List(Of LKAcademicYearViewModel)

        If serverReply.Success Then
          For Each row As Tortenix.Models.LKAcademicYearModel In serverReply.ModelList
            Dim vm = New LKAcademicYearViewModel
            vm.LKAcademicYearModel = row
            LookupList.Add(vm)
          Next
          AcademicYearLK = LookupList
        Else
          AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If

        RaisePropertyChanged("AvailableAcademicYearLK")
        RaisePropertyChanged("AcademicYear_DisplayName")

        RaisePropertyChanged("AcademicYear_DisplayName")

      End If

    End If

    ' True is returned even when the server call failed.
    Return True

  End Function

#End Region

End Class
