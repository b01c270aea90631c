' Fetches a user's withdrawal-request task records through ServiceTypeProxy and turns them into a
' bindable list of item view models. GetItems awaits the proxy, hands the reply to LoadList and
' then returns the same reply, so callers can still check Success. LoadList replaces the items
' only on success, then raises change notifications for vmList and vmFilteredList and selects a
' row. The constructors only set the parent links, and the design-mode property builds a one-item
' list with no container.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public Class ServiceType_SelectWithdrawalRequestTasksViewModelCollection
    Inherits ListBaseViewModelCollection(Of ServiceType_SelectWithdrawalRequestTasksViewModel)


#Region "              *** ViewModels ***                 "

#Region "      *** Constructors ***           "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Used for lists hosted directly in a container, with no record card or parent view model; the
    ''' design-mode instance comes through here.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        Me.ParentRecordCardViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False

        ' here we set the root DIRECT parent container 
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card is cast and used as the parent too, so a
    ''' caller passing only a card gets it in both roles.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = CType(ParentRecordCardViewModel, ICommonViewModel)
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "       *** Load List Data ***          "

    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel))
        ' On a failed reply the current items stay as they were, since clearing happens only after
        ' success.
        If ServerReply.Success Then
            ' *** clean *** items from earlier PageInstanceID
            vmList.Clear()
            ' add *all* items
            For Each m As ServiceType_SelectWithdrawalRequestTasksModel In ServerReply.ModelList
                Dim newservicetypevm As ServiceType_SelectWithdrawalRequestTasksViewModel = New ServiceType_SelectWithdrawalRequestTasksViewModel(Me, True) With {.ItemModel = m}
            Next
            ' raise *List changed* events (List, FilteredList)
            RaisePropertyChanged("vmList")
            ' Both notifications are raised once after the loop rather than once per item.
            RaisePropertyChanged("vmFilteredList")
        End If
        ' select 1st row 
        If vmList.Count > 0 Then
            ' This runs even when the reply failed, so items still held from an earlier load get
            ' selected again.
            SetSelected(-1, True)
        End If
    End Sub

#End Region

#Region "   *** Add new List Item ***    "

    ''' <summary>
    ''' Builds each view model the same way LoadList does, with this collection as parent and the
    ''' same True flag.
    ''' </summary>
    Public Function Add(ServiceType_SelectWithdrawalRequestTasksModel As ServiceType_SelectWithdrawalRequestTasksModel) As ServiceType_SelectWithdrawalRequestTasksViewModel
        ' *** create ViewModel from model ***
        Dim newServiceTypeVM As ServiceType_SelectWithdrawalRequestTasksViewModel = New ServiceType_SelectWithdrawalRequestTasksViewModel(Me, True) With {.ItemModel = ServiceType_SelectWithdrawalRequestTasksModel}

        Return newServiceTypeVM
    End Function

#End Region

#Region "       *** Refresh Modified Item ***      "

    ' *** refresh from item change message     
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

    End Sub

#End Region

#Region "       *** Other Actions ***          "


#End Region

#End Region

#Region "            *** DesignMode support ***          "

    Public Shared ReadOnly Property ServiceType_SelectWithdrawalRequestTasksViewModelCollection_DesignMode() As ServiceType_SelectWithdrawalRequestTasksViewModelCollection
        Get
            ' Casting Nothing to IContainerViewModel picks the container constructor over the
            ' parameterless one.
            Dim designVMColl As New ServiceType_SelectWithdrawalRequestTasksViewModelCollection(CType(Nothing, IContainerViewModel))
            designVMColl.vmList.Add(ServiceType_SelectWithdrawalRequestTasksViewModel.ServiceType_SelectWithdrawalRequestTasksViewModel_DesignMode)
            Return designVMColl
        End Get
    End Property

#End Region

#Region "           *** ViewModel Functions & Routines ***          "

    Public Async Function GetItems(ByVal UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel))


        Dim dataProxy As New ServiceTypeProxy()
        Dim reply As ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel) = Await dataProxy.SelectWithdrawalRequestTasksAsync(UserID, False)
        ' LoadList updates the bound list before the reply is returned, so the new items are in
        ' place by the time a caller's await completes.
        LoadList(reply)
        Return reply
    End Function

#End Region

#Region "           *** Business Object Support Reference Collections ***           "

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' There are no lookups to load, so this finishes at once with True.
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
