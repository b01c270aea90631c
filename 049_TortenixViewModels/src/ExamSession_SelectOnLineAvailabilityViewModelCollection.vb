' Fetches exam-session online-availability records from the server through ExamSessionProxy and
' keeps view models for them in the inherited list. GetItems awaits the proxy call, passes the
' reply to LoadList and then returns the same reply to its caller. On a successful reply, LoadList
' clears the list, builds one view model per returned model and raises change notices for vmList
' and vmFilteredList. Constructors set the parent record card, view model and container links, and
' a shared design-mode property supplies a sample instance.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class ExamSession_SelectOnLineAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamSession_SelectOnLineAvailabilityViewModel)

#Region "constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Container-only form: the record card and parent view model links are cleared and the
    ''' collection is marked as not a dependency.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent is given, the record card itself serves as the parent view
        ' model.
        If (ParentViewModel Is Nothing) Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "helper functions"

    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ExamSession_SelectOnLineAvailabilityModel))
        ' A failed reply leaves the current list untouched.
        If (ServerReply.Success) Then
            vmList.Clear()
            For Each xModel As ExamSession_SelectOnLineAvailabilityModel In ServerReply.ModelList
                Dim xViewModel As New ExamSession_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = xModel}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' This check runs whether or not the reply succeeded, so an empty list never reaches
        ' SetSelected.
        If (vmList.Count > 0) Then
            SetSelected(-1, True)
        End If
    End Sub

#End Region

#Region "exposed functions"

    ''' <summary>
    ''' Wraps the model in a view model owned by this collection and returns it to the caller.
    ''' </summary>
    Public Function Add(ExamSession_SelectOnLineAvailabilityModel As ExamSession_SelectOnLineAvailabilityModel) As ExamSession_SelectOnLineAvailabilityViewModel
        Dim xViewModel As New ExamSession_SelectOnLineAvailabilityViewModel(Me, True) With {.ItemModel = ExamSession_SelectOnLineAvailabilityModel}
        Return xViewModel
    End Function


#End Region

#Region "base over-rides"

    ''' <summary>
    ''' The ID is ignored, so a refresh request for a modified item changes nothing here.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'for future override

    End Sub

#End Region

#Region "design mode code"

    ''' <summary>
    ''' Each read builds a new instance with no container and one design-mode item.
    ''' </summary>
    Public Shared ReadOnly Property ExamSession_SelectOnLineAvailabilityViewModelCollection_DesignMode As ExamSession_SelectOnLineAvailabilityViewModelCollection
        Get
            Dim xVMC As New ExamSession_SelectOnLineAvailabilityViewModelCollection(CType(Nothing, IContainerViewModel))
            xVMC.vmList.Add(ExamSession_SelectOnLineAvailabilityViewModel.ExamSession_SelectOnLineAvailabilityViewModel_DesignMode)
            Return xVMC
        End Get
    End Property

#End Region

#Region "data access"

    ''' <summary>
    ''' The reply is loaded before it is returned, so callers can still check Success themselves.
    ''' </summary>
    Public Async Function GetItems() As Task(Of ServerModelListReplyContext(Of ExamSession_SelectOnLineAvailabilityModel))
        Dim xProxy As New ExamSessionProxy()
        Dim xserverresponce = Await xProxy.SelectOnLineAvailabilityAsync(False)
        LoadList(xserverresponce)
        Return xserverresponce
    End Function

    ''' <summary>
    ''' There are no lookups to load, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
