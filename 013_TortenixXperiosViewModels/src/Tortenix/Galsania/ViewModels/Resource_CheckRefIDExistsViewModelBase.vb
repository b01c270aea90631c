' Wraps the server's answer to a resource reference-ID check in view models for binding. The
' collection fetches a list through ResourceProxy.CheckRefIDExistsAsync, rebuilds its VmList with
' one attached item view model per returned model, and moves the current record to the first
' entry. Each item exposes the model's nullable MatchingResources count, with label, checkbox,
' visibility and tooltip helpers. Setting the count marks the model, the item and its parent
' collection as modified. Items reach their container and updateable parents only through the
' collection.
Imports Tortenix.Xperios.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
  Public Class Resource_CheckRefIDExistsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Resource_CheckRefIDExistsViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds a top-level collection with no updateable or plain parent, so only the container is
    ''' linked; the parent links are assigned before InitialiseViewModel and DefineMenuToolBar run.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
      Me.ParentUpdateableViewModel = Nothing
      Me.ParentViewModel = Nothing
      MyBase.IsDependancyViewModel = False
      Me.ParentContainerViewModel = ParentContainerViewModel
      InitialiseViewModel()
      DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
      MyBase.New()
      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      ' When no separate ParentViewModel is passed, the updateable parent also serves as the plain
      ' parent.
      If ParentViewModel Is Nothing Then
        Me.ParentViewModel = ParentUpdateableViewModel
      Else
        Me.ParentViewModel = ParentViewModel
      End If
      Me.ParentContainerViewModel = ParentContainerViewModel
      InitialiseViewModel()
      DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' The item constructor with Attach = True already appends the item to VmList, so no explicit
    ''' add is needed here; ItemModel is assigned only after that append.
    ''' </summary>
    Public Function Add(Resource_CheckRefIDExistsModel As Resource_CheckRefIDExistsModel) As Resource_CheckRefIDExistsViewModel
      Return New Resource_CheckRefIDExistsViewModel(Me, True) With {.ItemModel = Resource_CheckRefIDExistsModel}
    End Function
    ''' <summary>
    ''' The arguments go unchanged to the proxy, and the raw reply is returned even when it failed,
    ''' so callers can check Success themselves.
    ''' </summary>
    Public Async Function GetItemsAsync(Prefix As String, Padding As Integer, FirstID As Integer, Count As Integer) As Task(Of ServerModelListReplyContext(Of Resource_CheckRefIDExistsModel))
      Dim xResource_CheckRefIDExistsClient = New DataProxy.ResourceProxy(UseMaster, False)

      Dim ServerReply = Await xResource_CheckRefIDExistsClient.CheckRefIDExistsAsync(Prefix, Padding, FirstID, Count)

      Await LoadListAsync(ServerReply)

      Return ServerReply

    End Function
    ''' <summary>
    ''' On a failed reply VmList keeps its previous items; on success it is cleared and refilled in
    ''' server order, each item being attached by its own constructor and initialised one at a time.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Resource_CheckRefIDExistsModel)) As Task
      If ServerReply.Success Then
        VmList.Clear()

        For Each xResource_CheckRefIDExistsModel In ServerReply.ModelList
          Await (New Resource_CheckRefIDExistsViewModel(Me, True) With {.ItemModel = xResource_CheckRefIDExistsModel}).InitialiseDataloadAsync
        Next

        ' Make sure property is set
        Me.RaisePropertyChanged("vmList")

      End If

      ' Runs whether or not the reply succeeded, so the current record is reset to the first entry
      ' either way.
      Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

  End Class

  Public Class Resource_CheckRefIDExistsViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Design-mode items skip setting ParentListCollection in the constructor, so code using this
    ''' must allow for Nothing.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Resource_CheckRefIDExistsViewModelCollection
      Get
        Return Me.ParentListCollection
      End Get
    End Property

    Public Property ItemModel As Resource_CheckRefIDExistsModel
      Get
        Return Me.ItemModelBase
      End Get
      Set(value As Resource_CheckRefIDExistsModel)
        Me.ItemModelBase = value
      End Set
    End Property

    <VSEditor("", "MatchingResources")>
    Public Property MatchingResources() As Integer?
      Get
        ' Design mode shows a sample value of 1 instead of reading the model.
        If Bootstrapper.IsDesignMode Then
          Return 1
        ElseIf ItemModel IsNot Nothing Then
          If ItemModel.MatchingResources.HasValue Then
            Return (ItemModel.MatchingResources)
          Else
            Return Nothing
          End If
        Else
          Return Nothing
        End If
      End Get
      Set(value As Integer?)
        ' With no ItemModel the assignment is ignored; the old value is captured first so
        ' PropertyModified can receive it.
        If ItemModel IsNot Nothing Then
          Dim oldMatchingResourcesValue = ItemModel.MatchingResources
          ' Change notifications are raised only when ChangePropertyValue returns True, but the
          ' modified flags below are set on every assignment, including one with an unchanged
          ' value.
          If ChangePropertyValue(ItemModel.MatchingResources, value, "MatchingResources") Then
            Me.RaisePropertyChanged("MatchingResources")
            Me.RaisePropertyChanged("MatchingResources_Visible")
          End If
          ItemModel.MarkAsModified()
          ' Only an attached item flags its parent collection as modified.
          If Me.Attached Then Me.ParentCollection.Modified = True
          Me.Modified = True
          Me.PropertyModified("MatchingResources", oldMatchingResourcesValue, True)
        End If
      End Set
    End Property

    Public ReadOnly Property MatchingResources_Label As String
      Get
        Dim xDYN_VM_LABEL As String = ""
        ' A user-defined label wins; otherwise the language lookup falls back to the default text
        ' "Matching Resources".
        If Me.UserGetLabelDsc("MatchingResources", xDYN_VM_LABEL) Then
          Return xDYN_VM_LABEL
        Else
          Return GalsaniaLanguage.GetLanguageString("MatchingResources", "Matching Resources")
        End If
      End Get
    End Property

    Public Property MatchingResources_IsChecked() As Boolean
      Get
        Return Me.MatchingResources.HasValue
      End Get
      Set(ByVal value As Boolean)
        Dim oldMatchingResources_IsCheckedValue As Boolean = Me.MatchingResources.HasValue
        ' Checking the box assigns no value, so IsChecked stays False until a count is set;
        ' unchecking clears the count to Nothing.
        If Not value Then
          Me.MatchingResources = Nothing
        End If
        Me.RaisePropertyChanged("MatchingResources_IsChecked")
        Me.RaisePropertyChanged("MatchingResources_Visible")
        Me.PropertyModified("MatchingResources_IsChecked", oldMatchingResources_IsCheckedValue, True)
      End Set
    End Property

    Public ReadOnly Property MatchingResources_Visible As Boolean
      Get
        ' Example: under VisibleOnInsert, an item in Insert mode with no count is hidden, while
        ' the same item in any other mode is shown; results not listed here are hidden.
        Select Case MyBase.UserCodeCheckVisibility("MatchingResources")
          Case TortenixCoreEnums.CheckVisibilityEnum.HiddenDesigner
            Return False
          Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
            Return True
          Case TortenixCoreEnums.CheckVisibilityEnum.VisibleOnInsert
            If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Insert Then
              Select Case Me.MatchingResources.HasValue
                Case False
                  Return False
                Case Else
                  Return True
              End Select
            Else
              Return True
            End If
          Case Else
            Return False
        End Select
      End Get
    End Property

    Public ReadOnly Property MatchingResources_ToolTip As String
      Get
        Dim xToolTip As String = MyBase.UserDefinedToolTip("MatchingResources")
        ' Because VB string comparison treats Nothing as equal to "", a missing user tooltip also
        ' falls back to the fixed text.
        If xToolTip = "" Then xToolTip = "Enter MatchingResources"
        Return xToolTip
      End Get
    End Property


    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
      Get
        ' Both parent accessors return Nothing for an item without a collection.
        If Me.ParentCollection Is Nothing Then
          Return Nothing
        Else
          Return Me.ParentCollection.ParentUpdateableViewModel
        End If
      End Get
    End Property

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
      Get
        If Me.ParentCollection Is Nothing Then
          Return Nothing
        Else
          Return Me.ParentCollection.ParentContainerViewModel
        End If
      End Get
    End Property


    Public Sub New(ParentCollection As Resource_CheckRefIDExistsViewModelCollection, Attach As Boolean)
      ' In design mode the item is neither linked to nor added to any collection.
      If Not Bootstrapper.IsDesignMode Then
        MyBase.ParentListCollection = ParentCollection
        Attached = Attach
        If Attach Then
          Me.ParentCollection.VmList.Add(Me)
        End If
      End If
      Me.ItemTypeDsc = "Resource_CheckRefIDExistss"
      InitialiseViewModel()
      DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property Resource_CheckRefIDExistsViewModel_DesignMode As Resource_CheckRefIDExistsViewModel
      Get
        ' The Attach flag is passed as True, but in design mode the constructor skips attaching,
        ' so the item ends up with an empty model and no parent.
        Dim xViewModel = New Resource_CheckRefIDExistsViewModel(New Resource_CheckRefIDExistsViewModelCollection(), True)
        Dim xModel As New Resource_CheckRefIDExistsModel
        xViewModel.ItemModelBase = xModel
        Return xViewModel
      End Get
    End Property

  End Class

End Namespace
