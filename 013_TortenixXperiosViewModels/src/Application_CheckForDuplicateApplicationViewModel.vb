' Wraps the results of a duplicate-application check in bindable view models. The collection asks
' ApplicationProxy for matching records by contact, pupil, activity, pupil name and service
' category. It then builds one item view model per returned model. Each attached item appends
' itself to its collection's VmList in its constructor, so the load loop only creates and
' initialises items. Items expose one integer Result with label, visibility and tooltip helpers,
' and they reach the parent view models through their collection.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Application_CheckForDuplicateApplicationViewModelCollection
    Inherits ListBaseViewModelCollection(Of Application_CheckForDuplicateApplicationViewModel)

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Container-only constructor: the updateable and parent view models are cleared and the
    ''' collection is marked as not a dependency. Initialisation and menu setup run only after these
    ''' links are set.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        MyBase.New()
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as the parent view
        ' model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Constructing with Attach True already appends the item to VmList, so Add must not add it
    ''' again. The model is assigned afterwards by the With initializer.
    ''' </summary>
    Public Function Add(Application_CheckForDuplicateApplicationModel As Application_CheckForDuplicateApplicationModel) As Application_CheckForDuplicateApplicationViewModel
        Dim Rtn As New Application_CheckForDuplicateApplicationViewModel(Me, True) With {
            .ItemModel = Application_CheckForDuplicateApplicationModel
        }
        Return Rtn
    End Function
    Public Async Function GetItemsAsync(ContactID As Guid, PupilID As Guid, ActivityID As Guid, PupilFirstName As String, PupilLastName As String, ServiceCategory As Integer) As Task(Of ServerModelListReplyContext(Of Application_CheckForDuplicateApplicationModel))
        ' The reply is loaded into the list before it is returned, so callers can still check
        ' Success and read the raw model list.
        Dim ServerReply As ServerModelListReplyContext(Of Application_CheckForDuplicateApplicationModel) = Await New ApplicationProxy(UseMaster, False).CheckForDuplicateApplicationAsync(ContactID, PupilID, ActivityID, PupilFirstName, PupilLastName, ServiceCategory)
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Application_CheckForDuplicateApplicationModel)) As Task

        ' A failed reply leaves the existing items in place; only a successful one replaces them.
        ' RefreshCollectionList runs in both cases.
        If ServerReply.Success = True Then
            VmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                ' The new item is not kept in a variable because its constructor already appended
                ' it to VmList. Each InitialiseDataloadAsync is awaited in turn, so items load one
                ' at a time in reply order.
                Await New Application_CheckForDuplicateApplicationViewModel(Me, True) With {
                    .ItemModel = ItemModel
                }.InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("vmList")
        End If
        Me.RefreshCollectionList(SetCurrentRecordEnum.CurrentReset)
    End Function
End Class

Public Class Application_CheckForDuplicateApplicationViewModel
    Inherits ListItemBaseViewModel
    Public ReadOnly Property ParentCollection() As Application_CheckForDuplicateApplicationViewModelCollection
        Get
            Return DirectCast(ParentListCollection, Application_CheckForDuplicateApplicationViewModelCollection)
        End Get
    End Property
    Public Property ItemModel() As Application_CheckForDuplicateApplicationModel
        Get
            Return DirectCast(ItemModelBase, Application_CheckForDuplicateApplicationModel)
        End Get
        Set(ByVal Value As Application_CheckForDuplicateApplicationModel)
            ItemModelBase = Value
        End Set
    End Property

    <VSEditor("", "Result")>
    Public Property Result() As Integer
        Get
            ' Design mode returns a fixed 1 so the designer shows a value without a model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.Result
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue writes the new one, so
                ' PropertyModified receives the previous value.
                Dim OldValue As Integer = ItemModel.Result
                If ChangePropertyValue(ItemModel.Result, Value, "Result") Then
                    RaisePropertyChanged("Result")
                    ItemModel.MarkAsModified()
                    ' Only an attached item flags its collection as modified; a detached item
                    ' changes only its own state.
                    If Attached Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    PropertyModified("Result", OldValue, True)
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property Result_Label() As String
        Get
            Dim Rtn As String = ""
            If UserGetLabelDsc("Result", Rtn) = False Then
                Rtn = XperiosLanguage.GetLanguageString("Result", "Result")
            End If
            Return Rtn
        End Get
    End Property
    Public ReadOnly Property Result_Visible As Boolean
        Get
            ' A visibility value that matches none of the cases falls through to False.
            Select Case UserCodeCheckVisibility("Result")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEditNew
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewExisting Then
                        ' For an Integer, Nothing compares as 0, so when viewing an existing
                        ' record a Result of 0 hides the field. For example, Result 0 is hidden
                        ' and Result 3 is shown.
                        If Result = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Result_ToolTip() As String
        Get
            Dim rtn As String = UserDefinedToolTip("Result")
            If rtn = "" Then rtn = "Enter Result"
            Return rtn
        End Get
    End Property
    Public ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
    Public Sub New(ParentCollection As Application_CheckForDuplicateApplicationViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode the item is not linked to a collection and is not added to any list,
        ' whatever Attach says.
        If Not Bootstrapper.IsDesignMode Then
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        Me.ItemTypeDsc = "Application_CheckForDuplicateApplications"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub
    ''' <summary>
    ''' Builds a sample item with an empty model for design-time binding. It is attached to a
    ''' throwaway collection created by the parameterless constructor.
    ''' </summary>
    Public Shared ReadOnly Property Application_CheckForDuplicateApplicationViewModel_DesignMode() As Application_CheckForDuplicateApplicationViewModel
        Get
            Dim vm As New Application_CheckForDuplicateApplicationViewModel(New Application_CheckForDuplicateApplicationViewModelCollection(), True)
            Dim model As New Application_CheckForDuplicateApplicationModel()
            vm.ItemModelBase = model
            Return vm
        End Get
    End Property
End Class
