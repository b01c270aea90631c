Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

''' <summary>
''' The resources assigned to one hire (the parent view model).
''' </summary>
Public Class HireAssignmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of HireAssignmentViewModel)

    Public Sub New(
      ByVal RootViewModel As IUpdateableViewModel,
      ByVal ParentViewModel As IUpdateableViewModel,
      Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Public ReadOnly Property AssignmentsVisible As Boolean
        Get
            Return VmFilteredList.Any
        End Get
    End Property

    ''' <summary>
    ''' Loads the assignments of the parent hire.
    ''' </summary>
    Public Async Function LoadAsync() As Task(Of ServerReplyContext)
        Return Await LoadAssignmentsByHireIDLookupAsync(CType(ParentViewModel, HireViewModel).HireID)
    End Function

    Private LoadingAssignments As Boolean = False

    Public Async Function LoadAssignmentsByHireIDLookupAsync(HireID As Guid) As Task(Of ServerReplyContext)

        ' Only one load runs at a time; a waiting caller checks the flag again every second.
        While LoadingAssignments
            Await Task.Delay(1000)
        End While
        LoadingAssignments = True
        Dim reply = Await New HireAssignmentProxy().HireAssignmentLookupByHireIDAsync(HireID)
        If reply.Success Then
            For Each Item In reply.ModelList
                If VmList.Any(Function(x) x.LKHireAssignmentViewModel IsNot Nothing AndAlso x.LKHireAssignmentViewModel.ID = Item.HireAssignment) = False Then
                    Dim LKObj As New LKHireAssignmentViewModel With {
                    .LKHireAssignmentModel = Item}
                    Dim NewItem As New HireAssignmentViewModel(Me, True, Nothing, LKObj)
                End If
            Next
        End If
        RaisePropertyChanged(NameOf(AssignmentsVisible))

        LoadingAssignments = False
        Return reply
    End Function

End Class
