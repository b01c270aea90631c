' Holds the view models for online audition availability records and fills them from a server
' reply. GetItems asks the audition data proxy for the records and passes the reply to LoadList,
' which rebuilds the list and raises change notifications for vmList and vmFilteredList. GetItems
' then returns the same reply to its caller. The constructors set the record card, parent and
' container links, and each item view model is created with this collection as its owner.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class Audition_SelectOnLineAvailabilityViewModelCollection
    Inherits ListBaseViewModelCollection(Of Audition_SelectOnLineAvailabilityViewModel)


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Container-only construction: both parent links are cleared and the collection is marked as
    ''' not being a dependency view model.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        Me.ParentViewModel = Nothing

        MyBase.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    ''' <summary>
    ''' When no ParentViewModel is passed, the record card also serves as the parent, so this
    ''' overload leaves ParentViewModel as Nothing only if the record card is Nothing.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, _
                   ByVal ParentContainerViewModel As IContainerViewModel, _
                   Optional ByVal ParentViewModel As ICommonViewModel = Nothing)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

#Region " Property Widget Code "

    ''' <summary>
    ''' A failed reply leaves the existing list as it was, but the selection reset below still runs
    ''' whenever the list holds items, whether or not the reply succeeded.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of Audition_SelectOnLineAvailabilityModel))
        If ServerReply.Success Then
            vmList.Clear()

            For Each currentItemModel As Audition_SelectOnLineAvailabilityModel In ServerReply.ModelList
                Dim newVM As New Audition_SelectOnLineAvailabilityViewModel(Me, True)
                newVM.ItemModel = currentItemModel

            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

#End Region

#Region " Category Selection Code "

    Public Function Add(ByVal Audition_SelectOnLineAvailabilityModel As Audition_SelectOnLineAvailabilityModel) As Audition_SelectOnLineAvailabilityViewModel
        Dim returnValue As New Audition_SelectOnLineAvailabilityViewModel(Me, True)
        returnValue.ItemModel = Audition_SelectOnLineAvailabilityModel
        Return returnValue
    End Function

#End Region

#Region " Design Time Support "

    ''' <summary>
    ''' Builds a new collection with no container and one design-time item, for designer previews.
    ''' </summary>
    Public ReadOnly Shared Property Audition_SelectOnLineAvailabilityViewModelCollection_DesignMode() As Audition_SelectOnLineAvailabilityViewModelCollection
        Get
            Dim newVM As New Audition_SelectOnLineAvailabilityViewModelCollection(Nothing)
            newVM.vmList.Add(Audition_SelectOnLineAvailabilityViewModel.Audition_SelectOnLineAvailabilityViewModel_DesignMode)
            Return newVM
        End Get
    End Property

#End Region

#Region " Methods "


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

#End Region

#Region " Refresh "

    ''' <summary>
    ''' No lookups are loaded here, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Shadows the base GetItems so that the typed reply is returned after LoadList has applied it,
    ''' and callers can check Success on that reply.
    ''' </summary>
    Public Shadows Async Function GetItems() As Task(Of ServerModelListReplyContext(Of Audition_SelectOnLineAvailabilityModel))

        Dim proxy As New DataProxy.AuditionProxy
        Dim serverReply = Await proxy.SelectOnLineAvailabilityAsync(False)

        LoadList(serverReply)

        Return serverReply
    End Function

#End Region

End Class
