' Runs a server-side pupil transfer and shows the result rows it returns as a bindable list. The
' collection calls the tuition applicant proxy with the applicant id, the new activity plan id and
' the transfer date, then wraps each returned model in an item view model. Each item adds itself
' to the collection's VmList in its own constructor when Attach is True, so the loading code only
' needs to construct items and set their models. Item properties read and write the wrapped model,
' raise change notifications, and flag the model, the item and (when attached) the parent
' collection as modified. Parent links are read through the collection, so an item that has no
' collection reports Nothing for them.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicant_TransferPupilViewModelCollection

  Inherits ListBaseViewModelCollection(Of TuitionApplicant_TransferPupilViewModel)


  Public Sub New()
  End Sub

  ''' <summary>
  ''' Constructor for a list with a container but no updateable parent. The parent links are set
  ''' before InitialiseViewModel and DefineMenuToolBar run, so they are already in place during
  ''' those calls.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
    MyBase.New()
    ParentUpdateableViewModel = Nothing
    ParentViewModel = Nothing
    IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub
  Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
    MyBase.New()
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel

    ' When no separate ParentViewModel is passed, the updateable parent serves as both parents.
    If (ParentViewModel Is Nothing) Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  Public Function Add(TuitionApplicant_TransferPupilModel As TuitionApplicant_TransferPupilModel) As TuitionApplicant_TransferPupilViewModel
    ' Passing True makes the item add itself to VmList, so Add does not insert it again. Unlike
    ' LoadListAsync, it does not call InitialiseDataloadAsync on the new item.
    Dim Avm As New TuitionApplicant_TransferPupilViewModel(Me, True) With {.ItemModel = TuitionApplicant_TransferPupilModel}
    Return Avm
  End Function
  Public Async Function GetItemsAsync(TuitionApplicant As Guid, NewActivityPlan As Guid,
        TransferDate As Date) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_TransferPupilModel))

    ' The transfer is carried out on the server. The reply is returned as well as loaded, so the
    ' caller can check Success and the returned models.
    Dim ServerReply = Await (New DataProxy.TuitionApplicantProxy(UseMaster, False)).TransferPupilAsync(TuitionApplicant,
       NewActivityPlan, TransferDate)
    Await LoadListAsync(ServerReply)

    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_TransferPupilModel)) As Task
    ' On a failed reply the current list is kept unchanged, but RefreshCollectionList still runs
    ' below.
    If ServerReply.Success Then
      ' The list must be cleared first because each new item appends itself in its constructor;
      ' without this, rows from earlier calls would pile up.
      VmList.Clear()
      For Each Item In ServerReply.ModelList
        ' Items are built and their data loaded one at a time, in the order the server returned
        ' them.
        Await (New TuitionApplicant_TransferPupilViewModel(Me, True) With {.ItemModel = Item}).InitialiseDataloadAsync()
      Next
      RaisePropertyChanged("vmList")
    End If
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Default)
  End Function

End Class

Partial Public Class TuitionApplicant_TransferPupilViewModel


  Inherits ListItemBaseViewModel


  Public ReadOnly Property ParentCollection As TuitionApplicant_TransferPupilViewModelCollection
    Get
      ' ParentListCollection is only set outside design mode, so in the designer this returns
      ' Nothing.
      Return ParentListCollection
    End Get

  End Property

  'Underlying Model
  Public Property ItemModel As TuitionApplicant_TransferPupilModel
    Get
      Return ItemModelBase
    End Get
    Set(value As TuitionApplicant_TransferPupilModel)
      ItemModelBase = value
    End Set
  End Property


  <VSEditor("", "ErrorMessage", MaxLength:=4000)>
  Public Property ErrorMessage As String
    Get
      ' The designer gets a fixed placeholder, and a missing model yields Nothing.
      If Bootstrapper.IsDesignMode Then Return "(ErrorMessage Value)"

      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.ErrorMessage
    End Get
    Set(value As String)
      ' A Nothing value is ignored completely. Any other value marks the model, the item and the
      ' attached collection as modified, even when ChangePropertyValue reports no change.
      If value IsNot Nothing Then
        If ItemModel Is Nothing Then Return
        Dim Before As String = ItemModel.ErrorMessage
        If ChangePropertyValue(ItemModel.ErrorMessage, value, "ErrorMessage") Then
          RaisePropertyChanged("ErrorMessage")
          ' ErrorMessage_Visible depends on this value in View mode, so it is notified too.
          RaisePropertyChanged("ErrorMessage_Visible")
        End If
        ItemModel.MarkAsModified()
        If Attached Then ParentCollection.Modified = True
        Modified = True
        PropertyModified("ErrorMessage", Before, True)
      End If
    End Set
  End Property
  Public ReadOnly Property ErrorMessage_Label As String
    Get
      Dim Lab As String = ""
      ' A user-defined label takes precedence; otherwise the language lookup is used, with "Error
      ' Message" as its default text.
      If Not UserGetLabelDsc("ErrorMessage", Lab) Then
        Lab = XperiosLanguage.GetLanguageString("ErrorMessage", "Error Message")
      End If
      Return Lab
    End Get
  End Property
  Public ReadOnly Property ErrorMessage_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("ErrorMessage")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.MayBeVisible
          ' With MayBeVisible, an empty message is hidden only in View mode. For example, "" in
          ' View mode returns False, but "" in any other mode returns True.
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ErrorMessage = "" Then
              Return False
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
  Public ReadOnly Property ErrorMessage_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("ErrorMessage")
      ' The user-defined tooltip is used when one exists; otherwise a fixed prompt is returned.
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ErrorMessage"
      Return UserDefinedToolTip
    End Get
  End Property

  <VSEditor("", "ErrorNumber")>
  Public Property ErrorNumber As Integer?
    Get
      If Bootstrapper.IsDesignMode Then Return 1

      If ItemModel Is Nothing Then Return Nothing
      If ItemModel.ErrorNumber Is Nothing Then Return Nothing
      Return ItemModel.ErrorNumber
    End Get
    Set(value As Integer?)
      ' Unlike ErrorMessage, a Nothing value is written through, which clears the number.
      If ItemModel Is Nothing Then Return
      Dim Before As Integer? = ItemModel.ErrorNumber
      If ChangePropertyValue(ItemModel.ErrorNumber, value, "ErrorNumber") Then
        RaisePropertyChanged("ErrorNumber")
        RaisePropertyChanged("ErrorNumber_Visible")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("ErrorNumber", Before, True)
    End Set
  End Property
  Public ReadOnly Property ErrorNumber_Label As String
    Get
      Dim Lab As String = ""
      If Not UserGetLabelDsc("ErrorNumber", Lab) Then
        Lab = XperiosLanguage.GetLanguageString("ErrorNumber", "Error Number")
      End If
      Return Lab
    End Get
  End Property
  Public Property ErrorNumber_IsChecked As Boolean
    Get
      ' The checkbox state comes only from whether a number is present. Setting it to False clears
      ' ErrorNumber. Setting it to True stores nothing and only raises notifications, so it stays
      ' unchecked until a number is entered.
      Return ErrorNumber IsNot Nothing
    End Get
    Set(value As Boolean)
      ' The previous checked state is captured before any clearing, so PropertyModified receives
      ' the old state.
      Dim Before As Boolean = ErrorNumber IsNot Nothing
      If value = False Then
        ErrorNumber = Nothing
      End If
      RaisePropertyChanged("ErrorNumber_IsChecked")
      RaisePropertyChanged("ErrorNumber_Visible")
      PropertyModified("ErrorNumber_IsChecked", Before, True)
    End Set
  End Property
  Public ReadOnly Property ErrorNumber_Visible As Boolean
    Get
      ' Follows the same NotVisible/Visible/MayBeVisible rule as ErrorMessage_Visible, applied to
      ' the number.
      Select Case UserCodeCheckVisibility("ErrorNumber")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.MayBeVisible
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            If ErrorNumber = False Then
              Return False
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
  Public ReadOnly Property ErrorNumber_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("ErrorNumber")
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter ErrorNumber"
      Return UserDefinedToolTip
    End Get
  End Property


  <VSEditor("", "NoOfDiaryRecordsAdded")>
  Public Property NoOfDiaryRecordsAdded As Integer
    Get
      If Bootstrapper.IsDesignMode Then Return 1

      ' Because this is a non-nullable Integer, returning Nothing yields 0 when there is no model.
      If ItemModel Is Nothing Then Return Nothing
      Return ItemModel.NoOfDiaryRecordsAdded
    End Get
    Set(value As Integer)
      If ItemModel Is Nothing Then Return
      Dim Before As Integer = ItemModel.NoOfDiaryRecordsAdded
      ' Only the value itself is notified here; NoOfDiaryRecordsAdded_Visible is not.
      If ChangePropertyValue(ItemModel.NoOfDiaryRecordsAdded, value, "NoOfDiaryRecordsAdded") Then
        RaisePropertyChanged("NoOfDiaryRecordsAdded")
      End If
      ItemModel.MarkAsModified()
      If Attached Then ParentCollection.Modified = True
      Modified = True
      PropertyModified("NoOfDiaryRecordsAdded", Before, True)
    End Set
  End Property
  Public ReadOnly Property NoOfDiaryRecordsAdded_Label As String
    Get
      Dim Lab As String = ""
      If Not UserGetLabelDsc("NoOfDiaryRecordsAdded", Lab) Then
        Lab = XperiosLanguage.GetLanguageString("NoOfDiaryRecordsAdded", "No Of Diary Records Added")
      End If
      Return Lab
    End Get
  End Property
  Public ReadOnly Property NoOfDiaryRecordsAdded_Visible As Boolean
    Get
      Select Case UserCodeCheckVisibility("NoOfDiaryRecordsAdded")
        Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
          Return False
        Case TortenixCoreEnums.CheckVisibilityEnum.Visible
          Return True
        Case TortenixCoreEnums.CheckVisibilityEnum.MayBeVisible
          If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
            ' Visual Basic treats False as 0 in this comparison. So with MayBeVisible in View
            ' mode, a count of 0 hides the field and a count such as 3 shows it.
            If NoOfDiaryRecordsAdded = False Then
              Return False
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
  Public ReadOnly Property NoOfDiaryRecordsAdded_ToolTip As String
    Get
      Dim UserDefinedToolTip As String = Me.UserDefinedToolTip("NoOfDiaryRecordsAdded")
      If UserDefinedToolTip = "" Then UserDefinedToolTip = "Enter NoOfDiaryRecordsAdded"
      Return UserDefinedToolTip
    End Get
  End Property



  Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
    Get
      ' Both parent links are delegated to the owning collection, so the item keeps no parents of
      ' its own.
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

#Region "CustomCode"

  Public Sub New(ParentCollection As TuitionApplicant_TransferPupilViewModelCollection, Attach As Boolean)
    MyBase.New()

    ' In the designer no collection is recorded and nothing is added to VmList. Outside the
    ' designer, Attach decides whether the item joins the list.
    If Not Bootstrapper.IsDesignMode Then
      ParentListCollection = ParentCollection
      Attached = Attach
      If Attach Then Me.ParentCollection.VmList.Add(Me)
    End If

    ' ItemTypeDsc is set before InitialiseViewModel and DefineMenuToolBar are called.
    ItemTypeDsc = "TuitionApplicant_TransferPupils"
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Shared ReadOnly Property TuitionApplicant_TransferPupilViewModel_DesignMode As TuitionApplicant_TransferPupilViewModel
    Get
      ' Sample item for the designer. It is given a throwaway collection and an empty model, so
      ' bindings have an object to bind to. In design mode the constructor skips attaching, so the
      ' throwaway collection stays empty.
      Dim Item As New TuitionApplicant_TransferPupilViewModel(New TuitionApplicant_TransferPupilViewModelCollection, True)
      Dim M As New TuitionApplicant_TransferPupilModel
      Item.ItemModelBase = M
      Return Item
    End Get
  End Property

#End Region

End Class
