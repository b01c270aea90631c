' Loads the pupil summary rows for one consultation event booking from the server and exposes them
' as a list of item view models. Each item view model carries two nested child collections.
' GetItemsAsync fetches the rows through the booking proxy and passes the reply to LoadListAsync.
' LoadListAsync rebuilds VmList on success and then refreshes the collection's current-record
' state.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Managers
Imports Tortenix.Xperios.Core.DataEnums

Public Class ConsultationEventBooking_SelectPupilSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventBooking_SelectPupilSummaryViewModel)

    Public Sub New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)

        MyBase.New()

        ' Root and parent are assigned before InitialiseViewModel, so both are already set when
        ' initialisation runs. The parameterless constructor leaves them unset.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False

        Me.InitialiseViewModel()

    End Sub

    Public Function Add(ConsultationEventBooking_SelectPupilSummaryModel As ConsultationEventBooking_SelectPupilSummaryModel) As ConsultationEventBooking_SelectPupilSummaryViewModel
        ' Only creates an item view model and binds it to the model. The item is not added to
        ' VmList, not initialised, and gets no child collections.
        Return New ConsultationEventBooking_SelectPupilSummaryViewModel(Me, True) With {
            .ItemModel = ConsultationEventBooking_SelectPupilSummaryModel
            }
    End Function

    Public Async Function GetItemsAsync(ConsultationEventBooking As Guid) As Task(Of ServerModelListReplyContext(Of ConsultationEventBooking_SelectPupilSummaryModel))

        Dim ServerReply = Await New ConsultationEventBookingProxy(Me.UseMaster, False).SelectPupilSummaryAsync(ConsultationEventBooking)

        Await LoadListAsync(ServerReply)

        ' The reply is returned as received, so the caller can check Success. A failed fetch
        ' leaves the existing list untouched.
        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ConsultationEventBooking_SelectPupilSummaryModel)) As Task

        If ServerReply.Success Then

            Me.VmList.Clear()

            For Each item In ServerReply.ModelList

                Dim VM As ConsultationEventBooking_SelectPupilSummaryViewModel = New ConsultationEventBooking_SelectPupilSummaryViewModel(Me, True)
                VM.ItemModel = item
                ' Items are built one after another, each step awaited. The child collections get
                ' the root and this collection as their parent, not the item.
                Await VM.InitialiseDataLoadAsync()
                VM.ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection = New ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection(Me.RootViewModel, Me)
                Await VM.ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection.LoadListAsync(item.ConsultationEventBooking_SelectPupilSummary_SessionNoModelList)
                VM.ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection = New ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection(Me.RootViewModel, Me)
                Await VM.ConsultationEventBooking_SelectPupilSummary_ExamRecordViewModelCollection.LoadListAsync(item.ConsultationEventBooking_SelectPupilSummary_ExamRecordModelList)

            Next

            RaisePropertyChanged("VmList")

        End If

        ' Runs whether or not the fetch succeeded.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentOnSave)

    End Function

End Class
