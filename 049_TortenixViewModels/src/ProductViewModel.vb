' Presents one product record to a record-card screen, and takes it through loading and saving.
' Each bound field reads from the loaded ProductModel, or from the lookup view model when no model
' is loaded. Its label, visibility and tooltip companions first ask the user-code hooks and then
' fall back to defaults. GetItem loads lookups and runs BeforeGetItem before fetching through
' ProductProxy. Save runs OKToSave, the before-update hook, the server update and the after-update
' hook, then pushes a sync record and refreshes the console's product lookup list so summary views
' match.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Microsoft.VisualBasic
Imports System.Threading.Tasks
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.ViewModels
Imports System.Collections.ObjectModel

Public Class ProductViewModel
  Inherits RecordCardBaseViewModel(Of ProductModel)

#Region "Properties"

  ''' <summary>
  ''' The getter checks design mode first, then the loaded ItemModel, then the lookup's "ID" value.
  ''' The setter writes straight into ItemModel, so a model must be loaded before it is set.
  ''' </summary>
  <VSEditor("tblProduct", "ProductID")>
  Public Property ProductID As Guid
    Get
      If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      If ItemModel IsNot Nothing Then Return ItemModel.ProductID
      If LKProductViewModel IsNot Nothing Then Return LKProductViewModel.GetValue(Of Guid)("ID")
    End Get
    Set(value As Guid)
      Dim vOld As Guid = ItemModel.ProductID
      ' ChangePropertyValue returns True only when the value changed, which raises the
      ' notification. PropertyModified still receives the old value either way.
      If ChangePropertyValue(Of Guid)(ItemModel.ProductID, value, "ProductID") Then RaisePropertyChanged("ProductID")
      PropertyModified(Of Guid)("ProductID", vOld, True)
    End Set
  End Property

  Public ReadOnly Property ProductID_Label As String
    Get
      Dim result As String = ""
      ' When UserGetLabelDsc returns False, the label comes from the text resource keyed
      ' "ProductID", with "Product ID" as its default.
      If Not UserGetLabelDsc("ProductID", result) Then Return EnsembleViewModel.GetTextString("ProductID", "Product ID")
      Return result
    End Get
  End Property

  Public ReadOnly Property ProductID_Visible As Boolean
    Get
      ' Hide and Show are final. HideIfEmpty still shows this field in every view mode. Any other
      ' result reaches the end of the getter and yields False, the Boolean default.
      Select Case UserCodeCheckVisibility("ProductID")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read : Return True
            Case Else : Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property ProductID_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ProductID")
      ' A blank user tooltip falls back to the fixed prompt.
      If result = "" Then result = "Enter ProductID"
      Return result
    End Get
  End Property

  <VSEditor("tblProduct", "ProductName", MaxLength:=128)>
  Public Property ProductName As String
    Get
      If Bootstrapper.isDesignMode Then Return "(ProductName Value)"
      If ItemModel IsNot Nothing Then Return ItemModel.ProductName
      If LKProductViewModel IsNot Nothing Then Return LKProductViewModel.GetValue(Of String)("ProductName")
      Return Nothing
    End Get
    Set(value As String)
      ' A Nothing value is ignored, so the model keeps its current name and no change is recorded.
      If value IsNot Nothing Then
        Dim vOld As String = ItemModel.ProductName
        If ChangePropertyValue(Of String)(ItemModel.ProductName, value, "ProductName") Then RaisePropertyChanged("ProductName")
        PropertyModified(Of String)("ProductName", vOld, True)
      End If
    End Set
  End Property

  Public ReadOnly Property ProductName_Label As String
    Get
      Dim result As String = ""
      If Not UserGetLabelDsc("ProductName", result) Then Return EnsembleViewModel.GetTextString("ProductName", "Product Name")
      Return result
    End Get
  End Property

  Public ReadOnly Property ProductName_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ProductName")
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True

        Case TortenixCoreEnums.CheckVisibilityEnum.HideIfEmpty
          Select Case ViewMode
            Case TortenixCoreEnums.ViewModeEnum.Read
              ' VB string equality treats Nothing as "", so a name of Nothing or "" hides the
              ' field in Read mode. In any other mode it stays visible.
              If ProductName = "" Then Return False
              Return True
            Case Else : Return True
          End Select
      End Select
    End Get
  End Property

  Public ReadOnly Property ProductName_ToolTip As String
    Get
      Dim result As String = UserDefinedToolTip("ProductName")
      If result = "" Then result = "Enter ProductName"
      Return result
    End Get
  End Property

  Public ReadOnly Property AbbrvDsc As String
    Get
      ' The abbreviation comes from GetAbbrv when that is non-empty. Otherwise it comes from the
      ' lookup's own abbreviation, or, with no lookup, is derived from DisplayName.
      If Bootstrapper.isDesignMode Then Return "AB"
      Dim result As String = GetAbbrv()
      If result = "" Then
        If LKViewModel Is Nothing Then
          result = CoreFunctions.GetAbbreviation(DisplayName)
        Else
          result = LKViewModel.AbbrvDsc
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property DisplayName As String
    Get
      ' The order is a non-empty GetDisplayName result, then the lookup's DisplayName, then
      ' ProductName. For example, a newly added record whose ProductName is Nothing shows "Adding
      ' New Record".
      Dim result As String = GetDisplayName()
      If result = "" Then
        If LKViewModel Is Nothing Then
          result = CoreFunctions.IIf(Of String)(ProductName Is Nothing, "", ProductName)
          If result = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded Then result = "Adding New Record"
        Else
          result = LKViewModel.DisplayName
        End If
      End If
      Return result
    End Get
  End Property

  Public ReadOnly Property FormWidth As Integer
    Get
      ' UserGetFormWidth is called twice. Only a positive result is used, so 0 or -1 gives 800.
      ' FormHeight falls back to 300 the same way.
      If UserGetFormWidth() > 0 Then Return UserGetFormWidth() Else Return 800
    End Get
  End Property

  Public ReadOnly Property FormHeight As Integer
    Get
      If UserGetFormHeight() > 0 Then Return UserGetFormHeight() Else Return 300
    End Get
  End Property


#End Region

#Region "Xtra Properties"
  Private Property vmLK As ObservableCollection(Of ILKProductViewModel)

  ''' <summary>
  ''' Typed view of the base LKViewModel, which the field getters use when ItemModel is Nothing.
  ''' </summary>
  Public ReadOnly Property LKProductViewModel As LKProductViewModel
    Get
      Return LKViewModel
    End Get
  End Property


#End Region

#Region "Constructors"
  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ViewModel As ICommonViewModel = Nothing)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
    ' With no view model passed, the parent record card also serves as ParentViewModel.
    If ViewModel Is Nothing Then ParentViewModel = ParentRecordCardViewModel Else ParentViewModel = ViewModel
  End Sub

#End Region

#Region "Functions/Methods"
  ''' <summary>
  ''' Products have no lookup values to set, so this reports success unconditionally.
  ''' </summary>
  Protected Overrides Function SetLookupValues() As Boolean
    Dim result As Boolean = True

    Return result
  End Function

  Protected Overrides Sub ClearDependencyLists()
  End Sub

  Protected Overrides Sub LoadLinkedTables()
  End Sub

  Public Overrides Sub SetRecordID(ID As Guid)
    ' Routes through the ProductID setter so change tracking runs. It therefore needs ItemModel to
    ' be loaded.
    ProductID = ID
  End Sub

#End Region

#Region "Design Time"
  Public Shared ReadOnly Property ProductViewModel_DesignMode As Tortenix.ViewModels.ProductViewModel
    Get
      ' Builds an instance with empty model and lookup objects, so designers can bind to every
      ' property.
      Dim result As New ProductViewModel
      result.ItemModel = New ProductModel
      result.LKViewModel = New LKProductViewModel With {.LKProductModel = New LKProductModel}
      Return result
    End Get
  End Property

#End Region

#Region "CRUD"

  Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    ' Stores the ID that the parameterless overload sends to the server.
    Me.ID = ID
    Return Await GetItem(IncludeDependantsMask)
  End Function


  Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
    Me.IncludeDependantsMask = IncludeDependantsMask
    ' When UpdateRequired says no reload is needed, a fresh reply context is returned and the
    ' current model is left as it is.
    If (Not UpdateRequired()) Then Return New ServerReplyContext

    'LOAD LOOKUPS
    LookupsLoaded = Await LoadLookups()

    BeforeGetItem()

    Dim ServerProxy As New ProductProxy
    Dim result As ServerModelReplyContext(Of ProductModel) = Await ServerProxy.GetProductAsync(ID, False)
    If result.Success Then
      If result.Model Is Nothing Then
        result.ResultInformation = ""
        result.Success = False
        ' A successful call that returns no model is turned into a failure carrying a not-found
        ' message.
        result.ErrorContext = New ErrorContext($"Product with ID {Me.ID} not found", "", "")
        Return result.ToServerReplyContext
      End If
      ItemModel = result.Model
      LoadLinkedTables()
      AfterGetItem()

      ' An empty property name tells bindings that every property changed. Modified is cleared
      ' afterwards, so the load itself does not count as a user edit.
      RaisePropertyChanged("")
      Modified = False
    End If

    Return result.ToServerReplyContext
  End Function

  Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
    ' The lookup is fetched only once. Later calls return an empty reply without contacting the
    ' server.
    If LKViewModel Is Nothing Then
      Using ServerProxy As New ProductProxy
        Dim result As ServerLKModelReplyContext(Of LKProductModel) = Await ServerProxy.ProductLookupItemAsync(ID, False)
        If result.Success Then
          LKViewModel = New LKProductViewModel With {.LKProductModel = result.Model}

          'LOAD ALL THE LOOKUP COLLECTIONS HERE
          Await LoadLookups()
        End If
        Return result
      End Using
    End If
    Return New ServerReplyContext
  End Function

  Public Overrides Async Function Save() As Task(Of ServerReplyContext)
    ' Failing OKToSave returns before StartScreenUpdate, so no screen update is left open.
    Dim serverResult As ServerReplyContext = OKToSave()
    If Not serverResult.Success Then Return serverResult

    StartScreenUpdate("Updating " & DisplayName, 0)

    serverResult = Await BeforeUpdateUserCode()
    If serverResult.Success Then

      Dim ServerProxy As New ProductProxy
      ' The server is called only when the model has pending changes. Otherwise serverResult stays
      ' the before-update hook's result.
      If ItemModel.IsAddedOrModifiedOrDeleted Then
        UpdateStages += 1
        serverResult = Await ServerProxy.UpdateProductAsync(ItemModel, False)
        UpdateProgress += 1

        If serverResult.Success Then

          Dim lkdataProxy As LKProductViewModelCollection = Nothing
          ' The console's collection container is used only when it holds product lookups.
          ' Otherwise lkdataProxy stays Nothing and UpdateLKData skips the list changes.
          If TypeOf EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection Is LKProductViewModelCollection Then
            lkdataProxy = CType(EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection, LKProductViewModelCollection)
          End If
          serverResult = Await AfterUpdateUserCode()
          If serverResult.Success Then

            Modified = False

            'LkData to be update so that Summary Views get updated
            Await UpdateLKData(ServerProxy, lkdataProxy)

            If lkdataProxy IsNot Nothing Then lkdataProxy.RefreshLookupList()
            RaisePropertyChanged("LKViewModel")

            ItemModel.AcceptAllChanges()

          End If
        End If
      End If
    End If
    ' Reached on every path after StartScreenUpdate, including failed hooks and failed updates.
    EndScreenUpdate()
    Return serverResult
  End Function


  Public Async Function UpdateLKData(ProductProxy As ProductProxy, LKProductViewModelCollection As LKProductViewModelCollection) As Task
    ' For an added or modified record, the sync copy is built from the current ProductID,
    ' ProductName and Archive. A fresh lookup row is then fetched and either appended or swapped
    ' in. For a deleted record, the row is removed from the list before the sync deletion.
    Dim syncProduct As syncProductModel
    If ItemModel.WasAddedOrModified Then
      syncProduct = New syncProductModel
      syncProduct.ProductID = ProductID
      syncProduct.ProductName = ProductName
      syncProduct.Archive = Archive

      Await ProductProxy.UpdateProductToSyncAsync(True, syncProduct, False)

      If LKProductViewModelCollection IsNot Nothing Then
        Dim ProductLKResult As ServerLKModelReplyContext(Of LKProductModel) = Await ProductProxy.ProductLookupItemAsync(ProductID, False)
        If ProductLKResult.Success AndAlso ProductLKResult.Model IsNot Nothing Then
          Dim lkModel As LKProductModel = ProductLKResult.Model
          If ItemModel.WasAdded Then
            ' An added record is appended only when the list exists.
            If LKProductViewModelCollection.vmLK IsNot Nothing Then
              LKProductViewModelCollection.vmLK.Add(New LKProductViewModel With {.LKProductModel = lkModel})
            End If
          Else
            ' A modified record replaces the model of the entry with the same ID. With no match,
            ' the list is left unchanged.
            Dim clk As LKProductViewModel = LKProductViewModelCollection.vmLK.Where(Function(lk) lk.ID = ProductID).FirstOrDefault()
            If clk IsNot Nothing Then
              clk.LKProductModel = lkModel
            End If
          End If
        End If

      End If

    ElseIf ItemModel.WasDeleted Then
      Dim xRecord As LKProductViewModel = Nothing
      Dim lkProduct As LKProductModel
      If LKProductViewModelCollection IsNot Nothing Then
        ' Looks up the entry for this ProductID, then drops it from the displayed list.
        xRecord = LKProductViewModelCollection.vmLK.Where(Function(lk) lk.ID = ProductID).FirstOrDefault()
        lkProduct = xRecord.LKProductModel
        LKProductViewModelCollection.vmLK.Remove(xRecord)
      End If

      Await ProductProxy.DeleteProductToSyncAsync(True, ProductID, False)
    End If
  End Function

  ''' <summary>
  ''' Same sync steps as the other overload, without touching any lookup list.
  ''' </summary>
  Public Async Function UpdateLKData(ProductProxy As ProductProxy) As Task
    Dim syncProduct As syncProductModel
    If ItemModel.WasAddedOrModified Then
      syncProduct = New syncProductModel
      syncProduct.ProductID = ProductID
      syncProduct.ProductName = ProductName
      syncProduct.Archive = Archive

      Await ProductProxy.UpdateProductToSyncAsync(True, syncProduct, False)

    ElseIf ItemModel.WasDeleted Then

      Await ProductProxy.DeleteProductToSyncAsync(True, ProductID, False)
    End If
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Products load no lookup collections, so this marks lookups loaded and completes with True.
    LookupsLoaded = True
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
