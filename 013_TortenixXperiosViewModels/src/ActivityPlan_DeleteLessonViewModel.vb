Imports System.ComponentModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class ActivityPlan_DeleteLessonViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlan_DeleteLessonViewModel)

#Region "Fields"

#End Region


#Region "Constructors"
    ''' <summary>
    '''   Standard Constructor - This NEW should never be called by XAML
    ''' </summary>
    ''' <note>Classes created with this constructor can not be linked to the PropertyBag</note>
    Public Sub New()
        'Do not call initialiseViewModel() here - it is called elsewhere
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        ' Only this constructor sets IsDependancyViewModel explicitly. Both parent links are
        ' Nothing, so items see only the container.
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public Sub New(
        ParentUpdateableViewModel As IUpdateableViewModel,
        ParentContainerViewModel As IContainerViewModel,
        Optional ParentViewModel As IUpdateableViewModel = Nothing
    )
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate ParentViewModel is given, the updateable parent serves as both.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region


#Region "Add Methods"

    ''' <summary>
    ''' The returned item is already in VmList, because its constructor attaches it.
    ''' </summary>
    Public Function Add(
        ActivityPlan_DeleteLessonModel As ActivityPlan_DeleteLessonModel
    ) As ActivityPlan_DeleteLessonViewModel

        Dim Item As New ActivityPlan_DeleteLessonViewModel(Me, True) With {.ItemModel = _
                ActivityPlan_DeleteLessonModel}
        Return Item
    End Function

#End Region


#Region "Get Items Methods"

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' The reply is returned even when Success is False, so the caller can inspect the failure.
    ''' The list is updated only on success.
    ''' </summary>
    Public Async Function GetItemsAsync(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlan_DeleteLessonModel))
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        'Call the Dataproxy - Get all the records from the CAData database

        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlan_DeleteLessonModel)
        ServerReply = Await New DataProxy.ActivityPlanProxy(UseMaster, False).DeleteLessonAsync(ActivityPlan)

        'Load the Business Model from the list of ActivityPlan_DeleteLesson
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' On a failed reply the list is not cleared, so earlier rows stay and the current record
    ''' is reset to the top of those old rows.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ActivityPlan_DeleteLessonModel)) As Task
        'Check the results from the server
        If ServerReply.Success = True Then
            'We have download some objects - now clear the Business Collection
            VmList.Clear()

            ' Each item adds itself to VmList in its constructor, before the With block
            ' assigns ItemModel. The await runs each InitialiseDataloadAsync one at a time, in
            ' server order.
            For Each DeleteLesson In ServerReply.ModelList
                Dim Item As New ActivityPlan_DeleteLessonViewModel(Me, True) With {.ItemModel = DeleteLesson}
                'Perform the InitialiseDataload that each DeleteLessons_ViewModel will perform on its own Data-load
                Await Item.InitialiseDataloadAsync()
            Next DeleteLesson
            RaisePropertyChanged("vmList")
        End If
        'Set the current record to the first record in the Business Collection
        RefreshCollectionList(SetCurrentRecordEnum.SetTopListItem)
    End Function

#End Region

End Class

''' <summary>
''' One row of the reply to deleting a lesson. The constructor adds the item to its parent's
''' VmList, so creating an item with Attach = True is enough to show it.
''' </summary>
Public Class ActivityPlan_DeleteLessonViewModel
    Inherits ListItemBaseViewModel

#Region "Class Fields"

    ''' <summary>
    ''' A new detached item with an empty model is built on every read, for designer previews
    ''' only.
    ''' </summary>
    Public Shared ReadOnly Property ActivityPlan_DeleteLessonViewModel_DesignMode() As ActivityPlan_DeleteLessonViewModel
        Get
            Dim Item As New ActivityPlan_DeleteLessonViewModel(New ActivityPlan_DeleteLessonViewModelCollection, True)
            Dim Model = New ActivityPlan_DeleteLessonModel()
            Item.ItemModelBase = Model
            Return Item
        End Get
    End Property

#End Region


#Region "Constructor"
    Public Sub New(
        ParentCollection As ActivityPlan_DeleteLessonViewModelCollection,
        Attach As Boolean
    )

        ' In design mode the item has no parent and is not attached, so ParentCollection and
        ' the parent helpers return Nothing.
        If Bootstrapper.IsDesignMode = False Then
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach = True Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ItemTypeDsc = "ActivityPlan_DeleteLessons"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

#End Region


#Region "ItemModel"
    Public ReadOnly Property ParentCollection As ActivityPlan_DeleteLessonViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    Public Overloads Property ItemModel As ActivityPlan_DeleteLessonModel
        Get
            Return ItemModelBase
        End Get
        Set(value As ActivityPlan_DeleteLessonModel)
            ItemModelBase = value
        End Set
    End Property
#End Region

#Region "VM Property Error Message"

    <VSEditor("", "ErrorMessage", MaxLength:=1)>
    Public Property ErrorMessage() As String
        Get
            ' Sample text so the designer shows something without a model.
            If Bootstrapper.IsDesignMode Then Return "(ErrorMessage Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ErrorMessage
            Else
                Return Nothing
            End If
        End Get
        Set(value As String)
            'If ItemModel is nothing then do nothing
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            'Capture the current value
            Dim previousValue = ItemModel.ErrorMessage

            'Update the Model with the incoming value
            If ChangePropertyValue(ItemModel.ErrorMessage, value, "ErrorMessage") Then
                'Update the vm less dependancy
                RaisePropertyChanged("ErrorMessage")
            End If

            'Mark the model as modified
            ItemModel.MarkAsModified()

            'Inform the controlling collection viewmodel that this viewmodel has been modified
            'Only if the viewmodel is already attacched
            'Viewmodel may be updated by loadlistasync but is not yet attached to the collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            'Reverse the changes if there is a validation error and inform the user
            PropertyModified("ErrorMessage", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ErrorMessage_Label As String
        Get
            Dim LabelDsc As String = ""
            ' A user-defined label wins. Otherwise the language lookup is used, with the
            ' English text as its default.
            If UserGetLabelDsc("ErrorMessage", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ErrorMessage", "Error Message")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ErrorMessage_Visible As Boolean
        Get
            ' An explicit Hide or Show from user code wins. Undefined shows the field unless
            ' it is empty in print view. Any other value hides it.
            Select Case UserCodeCheckVisibility("ErrorMessage")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.Print Then
                        ' In VB, "" equals both Nothing and an empty string, so a null or
                        ' empty message is hidden in print view.
                        If ErrorMessage = "" Then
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

    Public ReadOnly Property ErrorMessage_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ErrorMessage")
            ' A Nothing or empty user tooltip falls back to fixed English text that is not run
            ' through the language lookup.
            If ToolTipText = "" Then
                Return "Enter ErrorMessage"
            Else
                Return ToolTipText
            End If
        End Get
    End Property
#End Region

#Region "VM Property Error Number"

    <VSEditor("", "ErrorNumber")>
    Public Property ErrorNumber() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1 'Use this to set up some sample designtime data
            If ItemModel IsNot Nothing Then
                Return ItemModel.ErrorNumber
            Else
                ' Nothing converts to 0 here, so a missing model reads as error number 0.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            'If ItemModel is nothing then do nothing
            If ItemModel Is Nothing Then Exit Property

            'Capture the current value
            Dim previousValue = ItemModel.ErrorNumber

            'Update the Model with the incoming value
            If ChangePropertyValue(ItemModel.ErrorNumber, value, "ErrorNumber") Then
                'Update the vm less dependancy
                RaisePropertyChanged("ErrorNumber")
            End If

            'Mark the model as modified
            ItemModel.MarkAsModified()

            'Inform the controlling collection viewmodel that this viewmodel has been modified
            'Only if the viewmodel is already attacched
            'Viewmodel may be updated by loadlistasync but is not yet attached to the collection.
            If Attached Then ParentCollection.Modified = True
            Modified = True

            'Reverse the changes and inform the user
            PropertyModified("ErrorNumber", previousValue, True)
        End Set
    End Property

    Public ReadOnly Property ErrorNumber_Label As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ErrorNumber", LabelDsc) = False Then
                Return XperiosLanguage.GetLanguageString("ErrorNumber", "Error Number")
            End If

            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ErrorNumber_Visible As Boolean
        Get
            ' Same rules as ErrorMessage_Visible, with 0 counting as empty.
            Select Case UserCodeCheckVisibility("ErrorNumber")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Undefined
                    If ViewMode = ViewModeEnum.Print Then
                        ' For an Integer, Nothing is 0, so an error number of zero is hidden
                        ' in print view.
                        If ErrorNumber = Nothing Then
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

    Public ReadOnly Property ErrorNumber_ToolTip As String
        Get
            Dim ToolTipText As String = UserDefinedToolTip("ErrorNumber")
            If ToolTipText = "" Then
                Return "Enter ErrorNumber"
            Else
                Return ToolTipText
            End If
        End Get
    End Property
#End Region

#Region "VM Property Helper"

    ''' <summary>
    ''' Read through the collection, so this is Nothing when the item has no collection.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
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


End Class
