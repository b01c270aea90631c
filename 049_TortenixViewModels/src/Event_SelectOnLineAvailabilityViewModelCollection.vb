' Holds view models for online-availability event records that are fetched from the server.
' GetItems asks an EventProxy for the records and passes the reply to LoadList. On a successful
' reply, LoadList clears vmList and raises change notices for vmList and vmFilteredList, then
' selects when the list holds entries. The constructors only set the parent links, and the shared
' design-mode property builds a one-item list for designers.
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Public Class Event_SelectOnLineAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Event_SelectOnLineAvailabilityViewModel)


#Region "Costructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Used where there is no record card: both parent links are cleared and the collection is not
    ''' marked as a dependency, leaving only the container link.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent is given, the record card also serves as the parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region


#Region "Load Data"


    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel))
        ' A failed reply leaves the list as it was, yet the selection step below still runs if the
        ' list holds entries.
        If ServerReply.Success Then
            vmList.Clear()
            For Each itm In ServerReply.ModelList

                Dim itmVM = New Event_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = itm}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        If vmList.Count > 0 Then SetSelected(-1, True)

    End Sub

    Public Function Add(ByVal Event_SelectOnLineAvailabilityModel As Tortenix.Models.Event_SelectOnLineAvailabilityModel) As Tortenix.ViewModels.Event_SelectOnLineAvailabilityViewModel

        ' Wraps the given model in a view model tied to this collection and hands it back to the
        ' caller.
        Dim vm = New Event_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = Event_SelectOnLineAvailabilityModel}
        Return vm
    End Function

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    End Sub

    Public Shared ReadOnly Property Event_SelectOnLineAvailabilityViewModelCollection_DesignMode As Event_SelectOnLineAvailabilityViewModelCollection
        Get
            ' The cast makes the single-container constructor the explicit target.
            Dim rvm As New Event_SelectOnLineAvailabilityViewModelCollection(CType(Nothing, IContainerViewModel))
            rvm.vmList.Add(Event_SelectOnLineAvailabilityViewModel.Event_SelectOnLineAvailabilityViewModel_DesignMode)
            Return rvm
        End Get
    End Property

    Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of Event_SelectOnLineAvailabilityModel))

        Dim instructorProxy As New EventProxy
        ' The reply is both loaded here and returned, so callers can still check Success.
        Dim ServerReply = Await instructorProxy.SelectOnLineAvailabilityAsync(False)
        LoadList(ServerReply)
        Return ServerReply

    End Function
#End Region


#Region "Lookup Collections"

    ''' <summary>
    ''' No lookups are loaded; the task completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'Load any lookup ViewModelCollections here

        Return Await Task.FromResult(True)

    End Function

#End Region


End Class
