' Loads portal tracking records through PortalTrackingProxy, wraps each PortalTrackingModel in a
' PortalTrackingViewModel that gets this collection as its parent, and sends changed items back to
' the server. Single-item, paged and filtered reads each use a new proxy and then raise change
' notifications for VmList and VmFilteredList. Saving runs in a fixed order: send the batch, run
' per-item hooks, accept changes, then drop deleted rows. The root view model's UpdateStages and
' UpdateProgress counters are shared, and this collection adds at most one to each per save cycle.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Supplies column captions for a portal tracking grid as well as the load and save operations for
''' its rows.
''' </summary>
Public Class PortalTrackingViewModelCollection
    Inherits ListBaseViewModelCollection(Of PortalTrackingViewModel)

#Region " Properties and Methods "

    ''' <summary>
    ''' The ViewModelCollection is based around a "ViewModelCollection" collection of relatively rich "PortalTrackingViewModel" objects, 
    ''' each of which wraps a simple "PortalTrackingModel" data object.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False
        ' Initialisation runs last so that it can see the root, parent and dependency flag that
        ' were set above.
        Me.InitialiseViewModel()
    End Sub


    ''' <summary>
    ''' Each caption getter first asks UserGetLabelDsc for a user label for the field name. If that
    ''' returns False, it uses the language string for the same key with the English text as the
    ''' default. For example, with no user label for BrowserFamily the result is the language
    ''' lookup, which defaults to "Browser Family".
    ''' </summary>
    Public ReadOnly Property BrowserFamily_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("BrowserFamily", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("BrowserFamily", "Browser Family")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property DurationSeconds_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("DurationSeconds", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("DurationSeconds", "Duration Seconds")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property IPAddress_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("IPAddress", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("IPAddress", "IPAddress")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property IsMobile_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("IsMobile", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("IsMobile", "Is Mobile")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property OperatingSystem_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("OperatingSystem", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("OperatingSystem", "Operating System")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PageUrl_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PageUrl", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("PageUrl", "Page Url")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property PortalTracking_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("PortalTracking", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("PortalTracking", "Portal Tracking")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property ReferrerUrl_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("ReferrerUrl", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("ReferrerUrl", "Referrer Url")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property SchoolbleID_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("SchoolbleID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("SchoolbleID", "Schoolble ID")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property SessionID_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("SessionID", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("SessionID", "Session ID")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property UserAgent_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("UserAgent", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("UserAgent", "User Agent")
            End If
            Return Label
        End Get
    End Property

    Public ReadOnly Property VisitTimestamp_ColLabel As String
        Get
            Dim Label As String = ""
            If UserGetLabelDsc("VisitTimestamp", Label) = False Then
                Label = XperiosLanguage.GetLanguageString("VisitTimestamp", "Visit Timestamp")
            End If
            Return Label
        End Get
    End Property

    ''' <summary>Increments the number of upload code update stages that're stored in the Root Parent Viewmodel</summary>
    Public Sub IncrementUpdateStages()
        ' Check Parent Reference
        If (Me.RootViewModel Is Nothing) Then
            ' With no root there is no counter to change, so the call does nothing.
            Exit Sub
        End If

        ' Adjust Total number of update stages
        Dim ltModified As Boolean = (From x As PortalTrackingViewModel In Me.VmList Where (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count <> 0
        If (ltModified) Then
            Me.RootViewModel.UpdateStages += 1
        End If

    End Sub

    ''' <summary>
    ''' On failure, or when the reply holds no model, the list is left untouched and the reply is
    ''' returned unchanged.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of PortalTrackingModel) = Await New PortalTrackingProxy(Me.UseMaster, False).GetPortalTrackingModelAsync(ID)

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            ' The list is cleared before the fetched record's view model is built, so afterwards
            ' it holds only that record.
            Me.VmList.Clear()
            Await New PortalTrackingViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

            ' Lookups load only for a collection that is not a dependency. Otherwise LookupsLoaded
            ' keeps its earlier value.
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            ' Both lists are notified so that bound views of the full list and the filtered list
            ' refresh.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        ' The proxy is disposed when the Using block ends, which happens after the list has loaded
        ' and the reply has been converted.
        Using Proxy As New PortalTrackingProxy(Me.UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of PortalTrackingModel) = Await Proxy.GetPortalTrackingModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' The list is cleared only when Offset is 0. For example, Offset 0 with Take 50
            ' replaces the contents, while Offset 50 appends the next page. This path never loads
            ' lookups.
            Await Me.LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext()
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False, so repeated calls add to the list unless the caller asks for a
    ''' clear. A null SchoolbleID is passed to the proxy as it stands.
    ''' </summary>
    Public Async Function GetItemsBySchoolbleIDAsync(SchoolbleID As Guid?, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PortalTrackingModel))
        Dim ServerReply As ServerModelListReplyContext(Of PortalTrackingModel) = Await New PortalTrackingProxy(Me.UseMaster, False).GetPortalTrackingModelListBySchoolbleIDAsync(SchoolbleID)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsByIPAddressAsync(IPAddress As String, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PortalTrackingModel))
        Dim ServerReply As ServerModelListReplyContext(Of PortalTrackingModel) = Await New PortalTrackingProxy(Me.UseMaster, False).GetPortalTrackingModelListByIPAddressAsync(IPAddress)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' A failed reply changes nothing, not even a requested clear, and raises no notifications.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of PortalTrackingModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If

            ' Every model gets a new view model. No check against existing entries is made here,
            ' unlike LoadDependantListAsync.
            For Each Item As PortalTrackingModel In ServerReply.ModelList
                Await New PortalTrackingViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges models into the list by their PortalTracking value. A matching view model has its
    ''' ItemModel replaced, and an unmatched model gets a new view model. Both kinds then reload
    ''' their data and linked tables. The list is never cleared and no change notification is
    ''' raised.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of PortalTrackingModel)) As Task
        For Each Item As PortalTrackingModel In ItemList
            Dim ItemViewModel As PortalTrackingViewModel = Me.VmList.Where(Function(x) x.PortalTracking = Item.PortalTracking).FirstOrDefault()

            If ItemViewModel Is Nothing Then
                ItemViewModel = New PortalTrackingViewModel(Me, True, Item, Nothing, False)
            Else
                ItemViewModel.ItemModel = Item
            End If

            Await ItemViewModel.InitialiseDataloadAsync()
            Await ItemViewModel.GetLinkedTablesAsync()
        Next
    End Function

    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext()
        Dim Proxy As New PortalTrackingProxy(Me.UseMaster, False)

        ' ObjectStateAction limits which pending states count as needing an update. The default,
        ' All, takes every changed row.
        Dim UpdateList As List(Of PortalTrackingModel) = (From PortalTrackingViewModel In Me.VmList
                                                          Where PortalTrackingViewModel.ItemModelBase IsNot Nothing AndAlso PortalTrackingViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                                          Select PortalTrackingViewModel.ItemModel).ToList()

        ' With nothing to send, the server call, the after-update hooks and the progress step are
        ' all skipped. The process hooks and the accept step still run.
        If UpdateList.Count > 0 Then
            ServerReply = Await Proxy.UpdatePortalTrackingModelListAsync(UpdateList)
            ' Returning here comes before any AcceptAllChanges, so the models keep their pending
            ' states.
            If Not ServerReply.Success Then
                Return ServerReply
            End If

            ' Only rows reported as added, modified or deleted get AfterUpdateUserCodeAsync. The
            ' first failing hook ends the save and its reply is returned.
            For Each ItemViewModel As PortalTrackingViewModel In (From x As PortalTrackingViewModel In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync()
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next

            ' One progress step per saved batch matches the single stage that
            ' IncrementUpdateStages adds.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' Runs for every row, including unchanged ones. On the first failure that row's Modified
        ' flag is cleared, later rows are skipped and no changes are accepted.
        For Each ItemViewModel As PortalTrackingViewModel In Me.VmList
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync()
            If Not ServerReply.Success Then
                ItemViewModel.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot so that removing rows from VmList does not disturb the loop.
        ' Removal depends on ObjectState still reading Deleted after AcceptAllChanges has run.
        For Each ItemViewModel As PortalTrackingViewModel In (From x As PortalTrackingViewModel In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            ItemViewModel.ItemModel.AcceptAllChanges()
            If ItemViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Me.VmList.Remove(ItemViewModel)
            End If
        Next

        ' Returns the last reply assigned. When the list is empty and nothing was sent, this is
        ' the ServerReplyContext created at the start.
        Return ServerReply
    End Function

    ''' <summary>
    ''' There are no lookups to fetch, so this always reports True and callers set LookupsLoaded to
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
