Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Class ActivityPlan_ProgressSchedulesViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlan_ProgressSchedulesViewModel)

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
        ActivityPlan_ProgressSchedulesModel As ActivityPlan_ProgressSchedulesModel
    ) As ActivityPlan_ProgressSchedulesViewModel

        Dim Item As New ActivityPlan_ProgressSchedulesViewModel(Me, True) With {.ItemModel = _
                ActivityPlan_ProgressSchedulesModel}
        Return Item
    End Function

#End Region


#Region "Get Items Methods"

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' The reply is returned even when Success is False, so the caller can inspect the failure.
    ''' The list is updated only on success.
    ''' </summary>
    Public Async Function GetItemsAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlan_ProgressSchedulesModel))
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

        'Call the Dataproxy - Get all the records from the CAData database

        Dim ServerReply As ServerModelListReplyContext(Of ActivityPlan_ProgressSchedulesModel)
        ServerReply = Await New DataProxy.ActivityPlanProxy(UseMaster, False).ProgressSchedulesAsync(AcademicYear)

        'Load the Business Model from the list of ActivityPlan_ProgressSchedules
        Await LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' On a failed reply the list is not cleared, so earlier rows stay and the current record
    ''' is reset to the top of those old rows.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ActivityPlan_ProgressSchedulesModel)) As Task
        'Check the results from the server
        If ServerReply.Success = True Then
            'We have download some objects - now clear the Business Collection
            VmList.Clear()

            ' Each item adds itself to VmList in its constructor, before ItemModel is
            ' assigned. Data loads run one at a time, in server order.
            For Each ProgressSchedule In ServerReply.ModelList
                Dim Item As New ActivityPlan_ProgressSchedulesViewModel(Me, True) With {.ItemModel = ProgressSchedule}
                'Perform the InitialiseDataload that each ProgressSchedules_ViewModel will perform on its own Data-load
                Await Item.InitialiseDataloadAsync()
            Next ProgressSchedule
            RaisePropertyChanged("vmList")
        End If
        'Set the current record to the first record in the Business Collection
        RefreshCollectionList(SetCurrentRecordEnum.SetTopListItem)
    End Function

#End Region

End Class
