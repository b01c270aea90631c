' Loads a list of customer association rows from the server and wraps each row in an item view
' model that binds to the screen. The collection's GetItems calls the proxy with an ID, and
' LoadList turns the reply's models into items. Each item adds itself to the collection's vmList
' when created with Attach set, so creating an item is what fills the list. Every item exposes its
' fields with matching label, visibility and tooltip properties. Each setter writes to the shared
' model and marks the item, the model and, when attached, the parent collection as modified.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

''' <summary>
''' Collection of CustomerAssociation_SelectDetailedAssociationsViewModel items; the parent
''' references set here are read back by each item through its ParentCollection.
''' </summary>
Public Class CustomerAssociation_SelectDetailedAssociationsViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of CustomerAssociation_SelectDetailedAssociationsViewModel)

  ''' <summary>
  ''' Leaves all parent references unset; the design-mode item builds its throwaway collection this
  ''' way.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Used when the list sits only in a container: record card and parent view model are cleared and
  ''' the list is not flagged as a dependency.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
    MyBase.New()
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, the record card also serves as the parent view model, so
  ''' ParentViewModel is never left Nothing unless the record card is.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub


  ''' <summary>
  ''' The list is cleared only on a successful reply, so a failed reply leaves the earlier items in
  ''' place. Each new item is built with Attach = True and adds itself to vmList in its constructor;
  ''' the loop variable is needed only to build and fill it. Both list notifications are raised so
  ''' bindings to the plain and filtered lists refresh together.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of CustomerAssociation_SelectDetailedAssociationsModel))
    If ServerReply.Success Then
      vmList.Clear()
      For Each Model As CustomerAssociation_SelectDetailedAssociationsModel In ServerReply.ModelList
        Dim vm As New CustomerAssociation_SelectDetailedAssociationsViewModel(Me, True) With {
                    .ItemModel = Model}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    ' Runs even after a failed reply, so any items kept from an earlier load are selected again
    ' with SetSelected(-1, True).
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub

  ''' <summary>
  ''' The new item is already in vmList when this returns, because its constructor attached it; the
  ''' return value gives the caller a handle to that same item.
  ''' </summary>
  Public Function Add(CustomerAssociation_SelectDetailedAssociationsModel As CustomerAssociation_SelectDetailedAssociationsModel) As CustomerAssociation_SelectDetailedAssociationsViewModel
    Dim vm As New CustomerAssociation_SelectDetailedAssociationsViewModel(Me, True) With {
                    .ItemModel = CustomerAssociation_SelectDetailedAssociationsModel}
    Return vm
  End Function


  ''' <summary>
  ''' Has no body, so a modified item ID passed in here is ignored by this list.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

  End Sub


  ''' <summary>
  ''' Builds a one-item list for the designer; the item's constructor skips attaching in design
  ''' mode, so the item is added to vmList explicitly here.
  ''' </summary>
  Public Shared ReadOnly Property CustomerAssociation_SelectDetailedAssociationsViewModelCollection_DesignMode() As CustomerAssociation_SelectDetailedAssociationsViewModelCollection
    Get
      Dim vm As New CustomerAssociation_SelectDetailedAssociationsViewModelCollection(Nothing)
      vm.vmList.Add(CustomerAssociation_SelectDetailedAssociationsViewModel.CustomerAssociation_SelectDetailedAssociationsViewModel_DesignMode)
      Return vm
    End Get
  End Property

  ''' <summary>
  ''' Creates a new proxy on each call and awaits the server with the given ID and False. The reply
  ''' is loaded into the list before being returned, so the caller can check Success or read
  ''' ModelList after the list is already filled.
  ''' </summary>
  Public Async Function GetItems(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of CustomerAssociation_SelectDetailedAssociationsModel))
    Dim DataProxy As New CustomerAssociationProxy
    Dim ServerReply As ServerModelListReplyContext(Of CustomerAssociation_SelectDetailedAssociationsModel) = Await DataProxy.SelectDetailedAssociationsAsync(ZendevioID, False)
    LoadList(ServerReply)
    Return ServerReply
  End Function

  ''' <summary>
  ''' This list has no lookups to load; a completed task with True is returned at once.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    Return Await Task.FromResult(True)
  End Function

End Class

''' <summary>
''' One row of the list; its field properties read from and write to the model held in
''' ItemModelBase.
''' </summary>
Public Class CustomerAssociation_SelectDetailedAssociationsViewModel
  Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

  Public Property ParentCollection() As CustomerAssociation_SelectDetailedAssociationsViewModelCollection
  ''' <summary>
  ''' Typed view of ItemModelBase; each field property below reads and writes through this model.
  ''' </summary>
  Public Property ItemModel() As CustomerAssociation_SelectDetailedAssociationsModel
    Get
      Return ItemModelBase
    End Get
    Set(value As CustomerAssociation_SelectDetailedAssociationsModel)
      ItemModelBase = value
    End Set
  End Property

#Region " Properties "
  ''' <summary>
  ''' In design mode a fixed value is returned; otherwise the model's value, or the type's default
  ''' when there is no model yet.
  ''' </summary>
  <VSEditor("tblCustomerAssociation", "CustomerAssociation")> _
  Public Property CustomerAssociation() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.CustomerAssociation
        End If
      End If
      Return Nothing
    End Get
    Set(value As Guid)
      ' The old value is taken before the change so PropertyModified can report it. MarkAsModified
      ' and the modified flags run even when ChangePropertyValue reports no change, so assigning
      ' the same value still marks the row modified.
      Dim OldValue As Guid = ItemModel.CustomerAssociation
      If ChangePropertyValue(ItemModel.CustomerAssociation, value, "CustomerAssociation") Then
        RaisePropertyChanged("CustomerAssociation")
      End If
      ItemModel.MarkAsModified()
      ' Only an item attached to the collection's list propagates the modified flag upward.
      If Me.Attached Then
        ParentCollection.Modified() = True
      End If
      Me.Modified = True
      PropertyModified("CustomerAssociation", OldValue, True)
    End Set
  End Property
  ''' <summary>
  ''' A user-defined label wins; otherwise the language string is looked up with the English text as
  ''' fallback.
  ''' </summary>
  Public ReadOnly Property CustomerAssociation_Label() As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("CustomerAssociation", ReturnValue) Then
        ReturnValue = Language.GetLanguageString("CustomerAssociation", "Customer Association")
      End If
      Return ReturnValue
    End Get
  End Property
  ''' <summary>
  ''' Show and Hide come from user code. Automatic always returns True for this field because the
  ''' Normal-mode branch is empty. Any other enum value hides the field.
  ''' </summary>
  Public ReadOnly Property CustomerAssociation_Visible() As Boolean
    Get
      Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerAssociation")
      Select Case CheckVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then

          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  ''' <summary>
  ''' Falls back to the fixed "Enter ..." text only when no user-defined tooltip is set.
  ''' </summary>
  Public ReadOnly Property CustomerAssociation_ToolTip() As String
    Get
      Dim DscValue As String = Me.UserDefinedToolTip("CustomerAssociation")
      If DscValue = "" Then
        DscValue = "Enter CustomerAssociation"
      End If
      Return DscValue
    End Get
  End Property

  <VSEditor("tblCustomerAssociation", "CustomerID")> _
  Public Property CustomerID() As Guid
    Get
      If Bootstrapper.isDesignMode Then
        Return Guid.Parse("00000000-0000-0000-0000-000000000000")
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.CustomerID
        End If
      End If
      Return Nothing
    End Get
    Set(value As Guid)
      ' Same sequence as the CustomerAssociation setter: capture the old value, change and notify,
      ' then mark model, collection and item as modified.
      Dim OldValue As Guid = ItemModel.CustomerID
      If ChangePropertyValue(ItemModel.CustomerID, value, "CustomerID") Then
        RaisePropertyChanged("CustomerID")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified() = True
      End If
      Me.Modified = True
      PropertyModified("CustomerID", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property CustomerID_Label() As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("CustomerID", ReturnValue) Then
        ReturnValue = Language.GetLanguageString("CustomerID", "Customer ID")
      End If
      Return ReturnValue
    End Get
  End Property
  ''' <summary>
  ''' As with CustomerAssociation, Automatic shows this field in every view mode.
  ''' </summary>
  Public ReadOnly Property CustomerID_Visible() As Boolean
    Get
      Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerID")
      Select Case CheckVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then

          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CustomerID_ToolTip() As String
    Get
      Dim DscValue As String = Me.UserDefinedToolTip("CustomerID")
      If DscValue = "" Then
        DscValue = "Enter CustomerID"
      End If
      Return DscValue
    End Get
  End Property

  ''' <summary>
  ''' Returns 1 in design mode; without a model, Return Nothing gives 0 for an Integer.
  ''' </summary>
  <VSEditor("tblCustomer", "CustomerNo")> _
  Public Property CustomerNo() As Integer
    Get
      If Bootstrapper.isDesignMode Then
        Return 1
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.CustomerNo
        End If
      End If
      Return Nothing
    End Get
    Set(value As Integer)
      ' Same update sequence as the other setters; the model must be set before any assignment.
      Dim OldValue As Integer = ItemModel.CustomerNo
      If ChangePropertyValue(ItemModel.CustomerNo, value, "CustomerNo") Then
        RaisePropertyChanged("CustomerNo")
      End If
      ItemModel.MarkAsModified()
      If Me.Attached Then
        ParentCollection.Modified() = True
      End If
      Me.Modified = True
      PropertyModified("CustomerNo", OldValue, True)
    End Set
  End Property
  Public ReadOnly Property CustomerNo_Label() As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("CustomerNo", ReturnValue) Then
        ReturnValue = Language.GetLanguageString("CustomerNo", "Customer No")
      End If
      Return ReturnValue
    End Get
  End Property
  ''' <summary>
  ''' Under Automatic in Normal view mode a CustomerNo of 0 hides the field, because comparing an
  ''' Integer with Nothing compares with 0; in other view modes it is shown.
  ''' </summary>
  Public ReadOnly Property CustomerNo_Visible() As Boolean
    Get
      Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerNo")
      Select Case CheckVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            If CustomerNo = Nothing Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CustomerNo_ToolTip() As String
    Get
      Dim DscValue As String = Me.UserDefinedToolTip("CustomerNo")
      If DscValue = "" Then
        DscValue = "Enter CustomerNo"
      End If
      Return DscValue
    End Get
  End Property

  <VSEditor("tblCustomer", "CustomerPrefix", MaxLength:=6)> _
  Public Property CustomerPrefix() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(CustomerPrefix Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.CustomerPrefix
        End If
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' Assigning Nothing skips the whole setter, so the model keeps its value and no modified
      ' flag is set.
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.CustomerPrefix
        If ChangePropertyValue(ItemModel.CustomerPrefix, value, "CustomerPrefix") Then
          RaisePropertyChanged("CustomerPrefix")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified() = True
        End If
        Me.Modified = True
        PropertyModified("CustomerPrefix", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property CustomerPrefix_Label() As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("CustomerPrefix", ReturnValue) Then
        ReturnValue = Language.GetLanguageString("CustomerPrefix", "Customer Prefix")
      End If
      Return ReturnValue
    End Get
  End Property
  ''' <summary>
  ''' Under Automatic in Normal view mode, a prefix that is Nothing or empty hides the field, since
  ''' VB string comparison treats Nothing as equal to "".
  ''' </summary>
  Public ReadOnly Property CustomerPrefix_Visible() As Boolean
    Get
      Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("CustomerPrefix")
      Select Case CheckVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            If CustomerPrefix = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property CustomerPrefix_ToolTip() As String
    Get
      Dim DscValue As String = Me.UserDefinedToolTip("CustomerPrefix")
      If DscValue = "" Then
        DscValue = "Enter CustomerPrefix"
      End If
      Return DscValue
    End Get
  End Property

  ''' <summary>
  ''' MaxLength 100 is handed to the VSEditor attribute along with the tblContact source column.
  ''' </summary>
  <VSEditor("tblContact", "ContactName", MaxLength:=100)> _
  Public Property ContactName() As String
    Get
      If Bootstrapper.isDesignMode Then
        Return "(ContactName Value)"
      Else
        If ItemModel IsNot Nothing Then
          Return ItemModel.ContactName
        End If
      End If
      Return Nothing
    End Get
    Set(value As String)
      ' As with CustomerPrefix, a Nothing value is ignored completely.
      If value IsNot Nothing Then
        Dim OldValue As String = ItemModel.ContactName
        If ChangePropertyValue(ItemModel.ContactName, value, "ContactName") Then
          RaisePropertyChanged("ContactName")
        End If
        ItemModel.MarkAsModified()
        If Me.Attached Then
          ParentCollection.Modified() = True
        End If
        Me.Modified = True
        PropertyModified("ContactName", OldValue, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ContactName_Label() As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("ContactName", ReturnValue) Then
        ReturnValue = Language.GetLanguageString("ContactName", "Contact Name")
      End If
      Return ReturnValue
    End Get
  End Property
  ''' <summary>
  ''' Same rule as CustomerPrefix: in Normal view mode under Automatic, a missing or empty name
  ''' hides the column.
  ''' </summary>
  Public ReadOnly Property ContactName_Visible() As Boolean
    Get
      Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ContactName")
      Select Case CheckVisibility
        Case TortenixCoreEnums.CheckVisibilityEnum.Show
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.Hide
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
          If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
            If ContactName = "" Then
              Return False
            End If
          End If
          Return True
        Case Else
          Return False
      End Select
    End Get
  End Property
  Public ReadOnly Property ContactName_ToolTip() As String
    Get
      Dim DscValue As String = Me.UserDefinedToolTip("ContactName")
      If DscValue = "" Then
        DscValue = "Enter ContactName"
      End If
      Return DscValue
    End Get
  End Property


#End Region
  ''' <summary>
  ''' Any positive user width is used; 0 or a negative value falls back to 800, so a stored width of
  ''' 0 gives 800.
  ''' </summary>
  Public ReadOnly Property FormWidth() As Integer
    Get
      If UserGetFormWidth() > 0 Then
        Return UserGetFormWidth()
      Else
        Return 800
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same rule as FormWidth with a fallback of 300; for example -1 gives 300.
  ''' </summary>
  Public ReadOnly Property FormHeight() As Integer
    Get
      If UserGetFormHeight() > 0 Then
        Return UserGetFormHeight()
      Else
        Return 300
      End If
    End Get
  End Property

  ''' <summary>
  ''' Called from the constructor in every mode; the menu toolbar is defined only outside design
  ''' mode.
  ''' </summary>
  Private Sub ViewModelInitialisation()
    SelectedTabIndex = 0
    ItemTypeDsc = "CustomerAssociation_SelectDetailedAssociationss"
    If Not Bootstrapper.isDesignMode Then
      DefineMenuToolBar()
    End If
  End Sub

  ''' <summary>
  ''' Read through the collection, so an item with no ParentCollection, as in design mode, returns
  ''' Nothing.
  ''' </summary>
  Public ReadOnly Property ParentRecordCardViewModel() As Tortenix.Core.ViewModels.IRecordCardBaseViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentRecordCardViewModel
      End If
    End Get
  End Property
  ''' <summary>
  ''' Same pass-through as ParentRecordCardViewModel, giving the container the collection was built
  ''' with.
  ''' </summary>
  Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
    Get
      If ParentCollection Is Nothing Then
        Return Nothing
      Else
        Return ParentCollection.ParentContainerViewModel
      End If
    End Get
  End Property

  ''' <summary>
  ''' In design mode neither ParentCollection nor Attached is set and nothing is added to a list.
  ''' Outside design mode, Attach = True appends this item to the collection's vmList; LoadList and
  ''' Add rely on this to fill the list.
  ''' </summary>
  Public Sub New(ParentCollection As CustomerAssociation_SelectDetailedAssociationsViewModelCollection, Attach As Boolean)
    MyBase.New()
    If Not Bootstrapper.isDesignMode Then
      Me.ParentCollection = ParentCollection
      Me.Attached = Attach
      If Attach Then
        ParentCollection.vmList.Add(Me)
      End If
    End If
    ViewModelInitialisation()
  End Sub

  ''' <summary>
  ''' Wraps an empty model in an item built over a new parameterless collection, so bindings have a
  ''' non-null ItemModel to read.
  ''' </summary>
  Public Shared ReadOnly Property CustomerAssociation_SelectDetailedAssociationsViewModel_DesignMode As CustomerAssociation_SelectDetailedAssociationsViewModel
    Get
      Dim ReturnValue As New CustomerAssociation_SelectDetailedAssociationsViewModel(New CustomerAssociation_SelectDetailedAssociationsViewModelCollection, True)
      Dim ItemModel As New CustomerAssociation_SelectDetailedAssociationsModel
      ReturnValue.ItemModel = ItemModel
      Return ReturnValue
    End Get
  End Property

End Class
