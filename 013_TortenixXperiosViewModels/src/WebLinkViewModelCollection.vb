' Keeps a list of web link view models that it loads through WebLinkProxy, supplies localized
' column labels for them, and saves their changes back in one bulk call. Each loader gets models
' from the proxy and builds one WebLinkViewModel per model, passing this collection as owner.
' Loaders then raise change notifications for VmList and VmFilteredList. UpdateListAsync sends
' changed models, runs per-item after-update hooks, and then accepts changes and drops deleted
' rows. IsDependancyViewModel decides whether lookups are loaded, and RootViewModel receives the
' stage and progress counts.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class WebLinkViewModelCollection
    Inherits ListBaseViewModelCollection(Of WebLinkViewModel)

    ''' <summary>
    ''' InitialiseViewModel runs last so that it already sees the root, the parent, the dependency
    ''' flag and ComplexViewModel = False.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        MyBase.InitialiseViewModel()
    End Sub

#Region "column labels"
    ''' <summary>
    ''' A label the user has set wins when UserGetLabelDsc returns True. Otherwise the language
    ''' string for the key is used, with "Expires Date Time" as the default text; the other
    ''' _ColLabel properties in this region work the same way.
    ''' </summary>
    Public ReadOnly Property ExpiresDateTime_ColLabel As String
        Get
            Dim UserSetLabel As String = ""
            If Not MyBase.UserGetLabelDsc("ExpiresDateTime", UserSetLabel) Then
                Return XperiosLanguage.GetLanguageString("ExpiresDateTime", "Expires Date Time")
            Else
                Return UserSetLabel
            End If
        End Get
    End Property

    Public ReadOnly Property OpenDate_ColLabel As String
        Get
            Dim UserSetLabel As String = ""
            If Not MyBase.UserGetLabelDsc("OpenDate", UserSetLabel) Then
                Return XperiosLanguage.GetLanguageString("OpenDate", "Open Date")
            Else
                Return UserSetLabel
            End If
        End Get
    End Property

    Public ReadOnly Property WebLink_ColLabel As String
        Get
            Dim UserSetLabel As String = ""
            If Not MyBase.UserGetLabelDsc("WebLink", UserSetLabel) Then
                Return XperiosLanguage.GetLanguageString("WebLink", "Web Link")
            Else
                Return UserSetLabel
            End If
        End Get
    End Property

    Public ReadOnly Property WebLinkInfo_ColLabel As String
        Get
            Dim UserSetLabel As String = ""
            If Not MyBase.UserGetLabelDsc("WebLinkInfo", UserSetLabel) Then
                Return XperiosLanguage.GetLanguageString("WebLinkInfo", "Web Link Info")
            Else
                Return UserSetLabel
            End If
        End Get
    End Property

    Public ReadOnly Property WebLinkKey_ColLabel As String
        Get
            Dim UserSetLabel As String = ""
            If Not MyBase.UserGetLabelDsc("WebLinkKey", UserSetLabel) Then
                Return XperiosLanguage.GetLanguageString("WebLinkKey", "Web Link Key")
            Else
                Return UserSetLabel
            End If
        End Get
    End Property

    Public ReadOnly Property WebLinkType_ColLabel As String
        Get
            Dim UserSetLabel As String = ""
            If Not MyBase.UserGetLabelDsc("WebLinkType", UserSetLabel) Then
                Return XperiosLanguage.GetLanguageString("WebLinkType", "Web Link Type")
            Else
                Return UserSetLabel
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Adds one stage for the whole collection, however many items changed: three modified items
    ''' still raise UpdateStages by only 1. It does nothing when there is no root.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If RootViewModel Is Nothing Then
            Exit Sub
        End If

        ' Items with no ItemModelBase are skipped here and in UpdateListAsync, so they never count
        ' as changed.
        If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If

    End Sub

#Region "GetFilteredList"

    ''' <summary>
    ''' Nothing is filtered out. Items are only sorted so that the latest ExpiresDateTime comes
    ''' first, and the query runs again each time the result is enumerated.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of WebLinkViewModel)

        '' If filtering needed it should be done here
        ''

        Return Me.VmList.OrderByDescending(Function(x) x.ExpiresDateTime)

    End Function

#End Region

#Region "Expires_ColLabel"

    ''' <summary>
    ''' Unlike the labels above, this one has no user-set override and always comes from the
    ''' language string.
    ''' </summary>
    Public ReadOnly Property Expires_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Expires", "Expires")
        End Get
    End Property

#End Region

#Region "Info_ColLabel"

    Public ReadOnly Property Info_ColLabel As String
        Get
            ' The lookup key is "Info_ColLabel", not "Info".
            Return XperiosLanguage.GetLanguageString("Info_ColLabel", "Info")
        End Get
    End Property

#End Region

    ''' <summary>
    ''' VmList is cleared only when the call succeeds and returns a model. On failure the current
    ''' list stays as it is, and the reply is returned in both cases.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of WebLinkModel)
        Using Proxy As New WebLinkProxy(MyBase.UseMaster, False)
            ServerReply = Await Proxy.GetWebLinkModelAsync(ID)
        End Using

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await New WebLinkViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return ServerReply

    End Function

#Region "WebLinkViewModelCollection loaders"

    ''' <summary>
    ''' An Offset of 0 counts as a first page and clears the list. For example, Offset 0 with Take
    ''' 50 replaces the list, while Offset 50 appends the next page. No lookups are loaded here.
    ''' </summary>
    Public Async Function GetListAsync(ByVal [Offset] As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using WebLinkProxy = New WebLinkProxy(UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of WebLinkModel) = Await WebLinkProxy.GetWebLinkModelListAsync(XperiosViewModel.IncludeArchive, [Offset], Take)

            Await Me.LoadListAsync(ServerReply, [Offset] = 0)

            Return ServerReply.ToServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' ClearList defaults to False, so results are added to what is already loaded unless the
    ''' caller asks for a clear.
    ''' </summary>
    Public Async Function GetItemsByWebLinkTypeWebLinkKeyAsync(ByVal WebLinkType As Integer, ByVal WebLinkKey As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of WebLinkModel))

        Dim ServerReply As ServerModelListReplyContext(Of WebLinkModel)
        Using Proxy As New WebLinkProxy(MyBase.UseMaster, False)
            ServerReply = Await Proxy.GetWebLinkModelListByWebLinkTypeWebLinkKeyAsync(WebLinkType, WebLinkKey)
        End Using

        Await Me.LoadListAsync(ServerReply, ClearList)

        ' This check sits outside the success test in LoadListAsync, so lookups load even when the
        ' server reply failed.
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' A failed reply leaves VmList unchanged and raises no notifications. On success, both VmList
    ''' and VmFilteredList are notified so that bound views refresh.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of WebLinkModel), Optional ByVal ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each Model As WebLinkModel In ServerReply.ModelList
                Await New WebLinkViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Models are matched to existing items by their WebLink value. With duplicate values,
    ''' FirstOrDefault picks the first match, and that item gets the new ItemModel. Each item is
    ''' initialised and then has its linked tables fetched, one at a time. No property change is
    ''' raised.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of WebLinkModel)) As Task

        For Each Model As WebLinkModel In ItemList

            Dim ItemViewModel As WebLinkViewModel = Me.VmList.Where(Function(x) x.WebLink = Model.WebLink).FirstOrDefault
            If ItemViewModel Is Nothing Then
                ItemViewModel = New WebLinkViewModel(Me, True, Model, Nothing, False)
            Else
                ItemViewModel.ItemModel = Model
            End If

            Await ItemViewModel.InitialiseDataloadAsync()

            Await ItemViewModel.GetLinkedTablesAsync

        Next

    End Function

#End Region

#Region "UpdateListAsync"

    ''' <summary>
    ''' There are three phases. First, a bulk send plus hooks for each changed item. Second, a
    ''' post-update hook for every item. Third, changes are accepted and deleted rows are removed.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.None) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext

        '' bulk update any changed items
        ''
        Using Proxy As New WebLinkProxy(UseMaster, False)
        With Proxy

            ' Which items are selected depends on ObjectStateAction, through IsUpdateRequired on
            ' each model.
            Dim ToUpdateList As List(Of WebLinkModel) = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(WebLinkViewModel) WebLinkViewModel.ItemModel).ToList
            If ToUpdateList.Count > 0 Then      ''*** Use Bulk Update logic for any updatable row to lower the number of calls to server
                ReplyContext = Await .UpdateWebLinkModelListAsync(ToUpdateList)

                ' An early return here skips AcceptAllChanges, so the items keep their pending
                ' state and can be sent again.
                If Not ReplyContext.Success Then
                    Return ReplyContext
                End If

                For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    ReplyContext = Await ItemViewModel.AfterUpdateUserCodeAsync
                    If Not ReplyContext.Success Then
                        Return ReplyContext
                    End If
                Next

                ' Progress moves forward only when something was actually sent.
                If MyBase.RootViewModel IsNot Nothing Then
                    MyBase.RootViewModel.UpdateProgress += 1
                End If
            End If

        End With
        End Using

        ' This loop runs over every item, even when nothing was sent. A failure clears Modified on
        ' that item and stops the loop.
        For Each ItemViewModel In Me.VmList
            ReplyContext = Await ItemViewModel.AfterUpdateProcessUserCodeAsync
            If Not ReplyContext.Success Then
                ItemViewModel.Modified = False
                Return ReplyContext
            End If
        Next

        ' ToList takes a snapshot, so removing deleted items inside the loop does not change the
        ' sequence being enumerated.
        For Each WebLinkViewModel As WebLinkViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            WebLinkViewModel.ItemModel.AcceptAllChanges()

            If WebLinkViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(WebLinkViewModel)
            End If
        Next

        ' Returns the last reply received. If no call was made, it is the new ServerReplyContext
        ' created at the start.
        Return ReplyContext

    End Function

#End Region

    ''' <summary>
    ''' No lookups exist for this collection, so the result is always True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Return Await Task.FromResult(True)

    End Function

End Class
