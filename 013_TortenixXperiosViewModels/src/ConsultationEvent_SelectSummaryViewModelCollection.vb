Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ConsultationEvent_SelectSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEvent_SelectSummaryViewModel)

    ''' <summary>
    ''' Initialises a new instance of a consultation event summary collection
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Initialises a new instance of a consultation event summary collection
    ''' </summary>
    ''' <param name="RootViewModel">A reference to the root view model controlling this collection</param>
    ''' <param name="ParentViewModel">A reference to the parent view model containing this collection</param>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub

#Region " Data Collection Methods "

    ''' <summary>
    ''' Appends a new view model to the collection
    ''' </summary>
    Public Overloads Function Add(ByVal ConsultationEvent_SelectSummaryModel As ConsultationEvent_SelectSummaryModel) As ConsultationEvent_SelectSummaryViewModel
        Dim res As New ConsultationEvent_SelectSummaryViewModel(Me, True)
        res.ItemModel = ConsultationEvent_SelectSummaryModel
        Return res
    End Function

#End Region

#Region " Data Binding "

    ''' <summary>
    ''' Loads the current list from the database and returns any server messages with the results
    ''' </summary>
    Public Async Function GetItemsAsync(ConsultationEvent As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEvent_SelectSummaryModel))
        Dim Results = Await New ConsultationEventProxy(Me.UseMaster, False).SelectSummaryAsync(ConsultationEvent, TeacherID)
        Await Me.LoadListAsync(Results)
        ' The reply is returned even on failure so the caller can read the server messages.
        Return Results
    End Function

    ''' <summary>
    ''' Reloads the view model list (VmList) with the result of the server's data list (ModelList)
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ConsultationEvent_SelectSummaryModel)) As Task
        If ServerReply.Success Then
            ' Cleared only on success, so a failed reply leaves the previous items in place.
            Me.VmList.Clear()
            For Each Model In ServerReply.ModelList
                Dim ViewModel = New ConsultationEvent_SelectSummaryViewModel(Me, True)
                ViewModel.ItemModel = Model
                ' Each item's data load is awaited before the next item is created, so items
                ' initialise one at a time in server order.
                Await ViewModel.InitialiseDataloadAsync()
            Next
            ' Raised once after the whole list has loaded rather than once per item.
            Me.RaisePropertyChanged(NameOf(VmList))
        End If
        ' Runs whether or not the reply succeeded, so a failed load still refreshes the list and
        ' selects the first of whatever items it holds.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetFirstRecord)
    End Function

#End Region

End Class
