' Loads the due-payment rows for a given due date from a card-schedule server query into this
' list's view model collection. GetItems awaits the proxy and passes the reply to LoadList. On
' success LoadList clears vmList and raises change notifications for vmList and vmFilteredList.
' GetItems then returns the reply to its caller. The constructors record the parent record card,
' parent view model and container that the base list works with.
Option Strict On
Option Explicit On
Option Infer Off

Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class CardSchedule_SelectDuePaymentsViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of CardSchedule_SelectDuePaymentsViewModel)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        MyBase.New()
        ' Container-only construction has no parent record card or parent view model, and the list
        ' is not marked as a dependency.
        ParentRecordCardViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no explicit parent, the record card itself serves as the parent view model. An
        ' explicit parent that is not an IUpdateableViewModel makes the CType throw
        ' InvalidCastException.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "Lists"

    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of CardSchedule_SelectDuePaymentsModel))
        ' A failed reply leaves vmList and its notifications untouched.
        If ServerReply.Success Then
            vmList.Clear()
            For Each m As CardSchedule_SelectDuePaymentsModel In ServerReply.ModelList
                Dim nvm As New CardSchedule_SelectDuePaymentsViewModel(Me, True) With {.ItemModel = m}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' This runs whether or not the reply succeeded, so after a failed reload the selection is
        ' still reset over any items already in the list.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    Public Function Add(CardSchedule_SelectDuePaymentsModel As CardSchedule_SelectDuePaymentsModel) As CardSchedule_SelectDuePaymentsViewModel
        Dim nvm As New CardSchedule_SelectDuePaymentsViewModel(Me, True) With {.ItemModel = CardSchedule_SelectDuePaymentsModel}
        Return nvm
    End Function

    ''' <summary>
    ''' No per-item refresh is done for this list.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

#End Region

#Region "Shared Methods And Functions"

    Public Shared ReadOnly Property CardSchedule_SelectDuePaymentsViewModelCollection_DesignMode As CardSchedule_SelectDuePaymentsViewModelCollection
        Get
            ' The cast to IContainerViewModel picks the container-only constructor with no
            ' container, giving a parentless instance that holds one design-time item.
            Dim mvm As New CardSchedule_SelectDuePaymentsViewModelCollection(CType(Nothing, IContainerViewModel))
            mvm.vmList.Add(CardSchedule_SelectDuePaymentsViewModel.CardSchedule_SelectDuePaymentsViewModel_DesignMode)
            Return mvm
        End Get
    End Property

#End Region

#Region "Server I/O"

#Region "Load Data From Server"

#End Region

#Region "Send Data To Server"

#End Region

#End Region

    ''' <summary>
    ''' The reply is returned as well as loaded, so the caller can check Success or read other reply
    ''' data.
    ''' </summary>
    Public Async Function GetItems(DueDate As Date) As Task(Of ServerModelListReplyContext(Of CardSchedule_SelectDuePaymentsModel))
        Dim mproxy As New CardScheduleProxy
        Dim smr As ServerModelListReplyContext(Of CardSchedule_SelectDuePaymentsModel) = Await mproxy.SelectDuePaymentsAsync(DueDate, False)
        LoadList(smr)
        Return smr
    End Function

    ''' <summary>
    ''' This list has no lookups, so this completes at once with True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
