' Turns a list of session-number models into item view models, each of which adds itself to VmList
' when constructed with Attach set to True. Each item is given its model and awaited through
' InitialiseDataloadAsync in turn, then the list change is announced.
Option Explicit On
Option Infer Off
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class ConsultationEventBooking_SelectPupilSummary_SessionNoViewModelCollection
    Inherits ListBaseViewModelCollection(Of ConsultationEventBooking_SelectPupilSummary_SessionNoViewModel)

    Public Sub New()
        IsDependancyViewModel = False
        InitialiseViewModel() 'required VSEditor
    End Sub

    ' Constructor
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        MyBase.New() ' always call first
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel() 'required VSEditor
    End Sub


#Region "** Public Methods **"

    ''' <summary>
    ''' Clearing first makes a reload replace the items, and an empty list leaves none. The first
    ''' record is selected only after every item has finished loading.
    ''' </summary>
    Protected Friend Async Function LoadListAsync(ModelList As List(Of ConsultationEventBooking_SelectPupilSummary_SessionNoModel)) As Task
        VmList.Clear()
        For Each record As ConsultationEventBooking_SelectPupilSummary_SessionNoModel In ModelList
            Await New ConsultationEventBooking_SelectPupilSummary_SessionNoViewModel(Me, True) With {.ItemModel = record}.InitialiseDataloadAsync()
        Next
        'Raise the changed property event
        RaisePropertyChanged("VmList")

        'Set the select record to the first record
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SelectFirstRecord)

    End Function

#End Region


End Class
