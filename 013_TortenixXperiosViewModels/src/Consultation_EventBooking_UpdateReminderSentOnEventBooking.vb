' Loads, through ConsultationEventBookingProxy, the result models that
' UpdateReminderSentOnEventBookingAsync returns for one event booking Guid, and wraps each one in
' an item view model held in the collection's VmList. GetItemsAsync fetches the reply and hands it
' to LoadListAsync. LoadListAsync rebuilds VmList only when the reply succeeds, and it refreshes
' the collection either way. Each item reads and writes LinesUpdated on its ItemModel, and the
' setter flags the model, the item and, when attached, the parent collection as modified. An item
' built with Attach set to True adds itself to VmList in its constructor, so neither Add nor
' LoadListAsync adds it again.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Extensions
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports XperiosShared = Tortenix.Xperios.Shared.ViewModels

Public Class ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModelCollection
  Inherits ListBaseViewModelCollection(Of
      ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel)
#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Top-level collection with no updateable parent, no parent view model and no dependency flag;
  ''' unlike the parameterless constructor, this one runs InitialiseViewModel and DefineMenuToolBar.
  ''' </summary>
  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    Call InitialiseViewModel()
    Call DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel, so both parents
  ''' point at the same object; IsDependancyViewModel is not set here.
  ''' </summary>
  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
    Call InitialiseViewModel()
    Call DefineMenuToolBar()
  End Sub

  Public Overloads Function Add(ConsultationEventBooking_UpdateReminderSentOnEventBookingModel As _
        ConsultationEventBooking_UpdateReminderSentOnEventBookingModel) _
  As ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel
    ' The item's constructor puts it in VmList because Attach is True, and the With initializer
    ' assigns ItemModel only after that; no InitialiseDataloadAsync is awaited here, unlike for
    ' items built in LoadListAsync.
    Return New ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel(Me, True) _
      With {.ItemModel = ConsultationEventBooking_UpdateReminderSentOnEventBookingModel}
  End Function

#End Region

  Public Async Function _
    GetItemsAsync(ConsultationEventBooking As Guid) As  _
    Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_UpdateReminderSentOnEventBookingModel))

    ' UseMaster is forwarded to the proxy, and the reply goes back to the caller after loading so
    ' the caller can check Success itself.
    Dim ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_UpdateReminderSentOnEventBookingModel) =
        Await New ConsultationEventBookingProxy(Me.UseMaster, False).UpdateReminderSentOnEventBookingAsync(
          ConsultationEventBooking)

    Await LoadListAsync(ServerReply)
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(
    ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_UpdateReminderSentOnEventBookingModel)) _
    As Task
    ' On a failed reply the existing items stay untouched, and RefreshCollectionList below still
    ' runs in both cases.
    If ServerReply.Success Then
      VmList.Clear()
      For Each MyModel In ServerReply.ModelList
        ' Each new item attaches itself to VmList in its constructor, so the loop only sets the
        ' model and awaits its data load; items are loaded one after another in reply order.
        Await New ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel(Me, True) _
          With {.ItemModel = MyModel}.InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    RefreshCollectionList()
  End Function

End Class

Public Class ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel
  Inherits ListItemBaseViewModel
#Region "Properties"
  Public ReadOnly Property ParentCollection As ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModelCollection
    Get
      Return DirectCast(ParentListCollection, ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModelCollection)
    End Get
  End Property

  Public Overloads Property ItemModel As ConsultationEventBooking_UpdateReminderSentOnEventBookingModel
    Get
      Return DirectCast(ItemModelBase, ConsultationEventBooking_UpdateReminderSentOnEventBookingModel)
    End Get
    Set(value As ConsultationEventBooking_UpdateReminderSentOnEventBookingModel)
      ItemModelBase = value
    End Set
  End Property


  <VSEditor("", "LinesUpdated")>
  Public Property LinesUpdated() As Integer
    Get
      ' Design mode shows a fixed 1, and with no model the Integer result of Nothing is 0.
      If Bootstrapper.IsDesignMode Then
        Return 1
      Else
        If ItemModel Is Nothing Then
          Return Nothing
        Else
          Return ItemModel.LinesUpdated
        End If
      End If
    End Get
    Set(value As Integer)
      ' Without a model the assignment is dropped silently. The modified flags and the
      ' PropertyModified call run whether or not ChangePropertyValue reports a change, so
      ' assigning the same value still marks the model, the item and an attached collection as
      ' modified.
      If ItemModel IsNot Nothing Then
        Dim PreviousValue = ItemModel.LinesUpdated
        If ChangePropertyValue(ItemModel.LinesUpdated, value, "LinesUpdated") Then RaisePropertyChanged("LinesUpdated")
        Call ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        Call PropertyModified(NameOf(LinesUpdated), PreviousValue, True)
      End If
    End Set
  End Property

  Public ReadOnly Property LinesUpdated_Label() As String
    Get
      Dim Desc As String = ""
      ' A user-defined label takes precedence; otherwise the language text for LinesUpdated is
      ' used, with "Lines Updated" as its fallback.
      If UserGetLabelDsc(NameOf(LinesUpdated), Desc) Then Return Desc
      Return XperiosLanguage.GetLanguageString(NameOf(LinesUpdated), "Lines Updated")
    End Get
  End Property

  Public ReadOnly Property LinesUpdated_Visible() As Boolean
    Get
      Select Case UserCodeCheckVisibility(NameOf(LinesUpdated))
        Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.BasedOnDataSetting
          ' In SearchMode a zero LinesUpdated returns Nothing, which as a Boolean is False, so a
          ' value of 0 hides the field and 3 shows it; in any other view mode it is shown.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.SearchMode Then
            If LinesUpdated = Nothing Then
              Return Nothing
            Else
              Return True
            End If
          Else
            Return True
          End If
        Case Else
          Return False
      End Select
    End Get
  End Property


  Public ReadOnly Property LinesUpdated_ToolTip() As String
    Get
      Dim Desc As String = UserDefinedToolTip("LinesUpdated")
      If Desc = "" Then Desc = "Enter LinesUpdated"
      Return Desc
    End Get
  End Property


  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Returns Nothing when the item has no collection, as in design mode, where the constructor
      ' does not set ParentListCollection.
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentUpdateableViewModel
    End Get
  End Property

  Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
    Get
      If ParentCollection Is Nothing Then Return Nothing
      Return ParentCollection.ParentContainerViewModel
    End Get
  End Property
#End Region

  Public Sub New(ParentCollection As ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModelCollection,
                           Attach As Boolean)
    ' In design mode the item is neither given a collection nor attached, so only the type
    ' description, initialisation and toolbar steps run.
    If Not Bootstrapper.IsDesignMode Then
      Me.ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If
    ItemTypeDsc = "ConsultationEventBooking_UpdateReminderSentOnEventBookings"
    Call InitialiseViewModel()
    Call DefineMenuToolBar()
  End Sub

  Public Shared ReadOnly Property ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel_DesignMode() _
  As ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel
    Get
      Dim result = New ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModel(
        New ConsultationEventBooking_UpdateReminderSentOnEventBookingViewModelCollection, True)
      'Load test model for design mode.
      Dim dat = New ConsultationEventBooking_UpdateReminderSentOnEventBookingModel
      result.ItemModelBase = dat
      Return result
    End Get
  End Property

End Class
