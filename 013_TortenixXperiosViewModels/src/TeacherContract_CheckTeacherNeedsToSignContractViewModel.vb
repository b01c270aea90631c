' Loads and presents the server's answer to whether a teacher must sign a contract, as a list of
' items that each expose one integer Required value. GetItemsAsync asks a TeacherContractProxy for
' the list for one teacher ID, and LoadListAsync then rebuilds VmList from the reply. Each item
' adds itself to its collection's VmList from its constructor when attached. Items build
' Required's label, visibility and tooltip by asking user hooks first. Edits to Required flag the
' model, the item and, when attached, the parent collection as modified.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class TeacherContract_CheckTeacherNeedsToSignContractViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContract_CheckTeacherNeedsToSignContractViewModel)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Top-level collection with no updateable parent, so both parent view model links are cleared
    ''' and it is not a dependency view model.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel falls back to the updateable parent, so both links point to the same
        ' object unless a separate parent is passed.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Function Add(TeacherContract_CheckTeacherNeedsToSignContractModel As TeacherContract_CheckTeacherNeedsToSignContractModel) As TeacherContract_CheckTeacherNeedsToSignContractViewModel
        ' Attach is True, so the constructor has already put the item in VmList; the returned item
        ' is only a handle and must not be added again.
        Dim TeacherContract_CheckTeacherNeedsToSignContractVM As New TeacherContract_CheckTeacherNeedsToSignContractViewModel(Me, True) With {.ItemModel = TeacherContract_CheckTeacherNeedsToSignContractModel}
        Return TeacherContract_CheckTeacherNeedsToSignContractVM
    End Function

    Public Async Function GetItemsAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherContract_CheckTeacherNeedsToSignContractModel))
        Dim Proxy As New TeacherContractProxy(UseMaster, False)
        Dim ServerReply As ServerModelListReplyContext(Of TeacherContract_CheckTeacherNeedsToSignContractModel) = Await Proxy.CheckTeacherNeedsToSignContractAsync(TeacherID)
        ' The reply is returned whether or not it succeeded, so callers can check Success
        ' themselves.
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherContract_CheckTeacherNeedsToSignContractModel)) As Task
        ' On a failed reply VmList keeps its previous items.
        If ServerReply.Success Then
            VmList.Clear()
            For Each Mdl As TeacherContract_CheckTeacherNeedsToSignContractModel In ServerReply.ModelList
                ' The item is not kept in a local because the attaching constructor already added
                ' it to VmList; each item's data load is awaited in turn before the next is built.
                Await New TeacherContract_CheckTeacherNeedsToSignContractViewModel(Me, True) With {.ItemModel = Mdl}.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        ' Runs on failure too, so the current record is reset to the first item in either case.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function

End Class

Partial Public Class TeacherContract_CheckTeacherNeedsToSignContractViewModel
    Inherits ListItemBaseViewModel

    Public ReadOnly Property ParentCollection As TeacherContract_CheckTeacherNeedsToSignContractViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Property ItemModel As TeacherContract_CheckTeacherNeedsToSignContractModel
        Get
            Return ItemModelBase
        End Get
        Set(value As TeacherContract_CheckTeacherNeedsToSignContractModel)
            ItemModelBase = value
        End Set
    End Property

    <VSEditor("", "Required")>
    Public Property Required As Integer
        Get
            ' Design mode returns a fixed sample value of 1.
            If Bootstrapper.IsDesignMode Then Return 1
            ' Nothing converts to 0 for an Integer property, so an item without a model reads as
            ' 0.
            If ItemModel Is Nothing Then Return Nothing
            Return ItemModel.Required
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            ' Captured before the change so PropertyModified receives the prior value.
            Dim OldValue As Integer = ItemModel.Required
            ' The flags and PropertyModified below run only when ChangePropertyValue
            ' reports a change.
            If ChangePropertyValue(ItemModel.Required, value, "Required") Then RaisePropertyChanged("Required") Else Exit Property
            ItemModel.MarkAsModified()
            ' Only attached items mark their collection as modified.
            If Attached Then ParentCollection.Modified = True
            Modified = True
            PropertyModified("Required", OldValue, True)
        End Set
    End Property

    Public ReadOnly Property Required_Label As String
        Get
            Dim Result As String = ""
            ' A user-supplied label takes precedence over the language lookup.
            If UserGetLabelDsc("Required", Result) Then Return Result
            Return XperiosLanguage.GetLanguageString("Required", "Required")
        End Get
    End Property

    Public ReadOnly Property Required_Visible As Boolean
        Get
            Dim ReturnValue As Boolean
            ' Conditional visibility hides the field only in Search mode when Required is 0. For
            ' example, Required 0 in Search is hidden, 2 in Search is shown, and 0 in any other
            ' mode is shown. Unlisted enum values hide it.
            Select Case UserCodeCheckVisibility("Required")
                Case = TortenixCoreEnums.CheckVisibilityEnum.HideAll
                    ReturnValue = False
                Case = TortenixCoreEnums.CheckVisibilityEnum.ShowAll
                    ReturnValue = True
                Case = TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Required = Nothing Then
                            ReturnValue = False
                        Else
                            ReturnValue = True
                        End If
                    Else
                        ReturnValue = True
                    End If
                Case Else
                    ReturnValue = False
            End Select
            Return ReturnValue
        End Get
    End Property

    Public ReadOnly Property Required_ToolTip As String
        Get
            Dim Result As String = UserDefinedToolTip("Required")
            ' An empty user tooltip falls back to the default text.
            If Result = "" Then Return "Enter Required"
            Return Result
        End Get
    End Property

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' Returns Nothing when the item has no parent collection, as for items built in design
            ' mode.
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

    Public Sub New(ParentCollection As TeacherContract_CheckTeacherNeedsToSignContractViewModelCollection, Attach As Boolean)
        ' In design mode the item is not linked to the collection or added to it.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Attached = Attach
            ' Attaching adds the item to the parent's VmList here, so callers must not add it
            ' again.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ItemTypeDsc = "TeacherContract_CheckTeacherNeedsToSignContracts"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Shared ReadOnly Property TeacherContract_CheckTeacherNeedsToSignContractViewModel_DesignMode As TeacherContract_CheckTeacherNeedsToSignContractViewModel
        Get
            ' Outside design mode this item attaches to a new, otherwise empty collection of its
            ' own.
            Dim ViewModel As TeacherContract_CheckTeacherNeedsToSignContractViewModel = New TeacherContract_CheckTeacherNeedsToSignContractViewModel(New TeacherContract_CheckTeacherNeedsToSignContractViewModelCollection(), True)
            Dim Model As New TeacherContract_CheckTeacherNeedsToSignContractModel
            ' Sets the base field directly with an empty model.
            ViewModel.ItemModelBase = Model
            Return ViewModel
        End Get
    End Property

End Class
