' Holds a list of remission-evidence item view models for request connections and moves them
' between the screen and the server through RequestConnectionRemissionEvidenceProxy. The load
' methods fetch either full models or lighter lookup models and wrap each one in an item view
' model that is given Me as its owner; most of them then raise change notices for VmList and
' VmFilteredList. UpdateListAsync pushes changes back in a fixed order: user hooks, one bulk
' update, a lookup refresh, sync calls, more hooks, and then change acceptance.
' IsDependancyViewModel, set in the constructor, decides whether the RequestConnection lookup
' lists are held here or read from ParentViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class RequestConnectionRemissionEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of RequestConnectionRemissionEvidenceViewModel)

    Private m_RequestConnectionLK As List(Of LKRequestConnectionViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a caller that passes only the two view models
    ''' gets the mode where lookups are read from the parent instead of being loaded here.
    ''' </summary>
    Sub New(ByVal RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        ' InitialiseViewModel runs last, after the root, the parent, the dependency flag and
        ' ComplexViewModel have all been assigned.
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each _ColLabel property follows the same pattern: it first asks UserGetLabelDsc for a label
    ''' keyed by the column name, and only if that returns False does it fall back to the language
    ''' string with the English default. For example, when no user label exists for
    ''' DateEvidenceProvided, the result is the language text or "Date Evidence Provided".
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_ColLabel As String
        Get
            Dim ColLabel As String = ""
            ' ColLabel is passed in so UserGetLabelDsc can fill it, and its value is kept only
            ' when the call reports True.
            If UserGetLabelDsc("DateEvidenceProvided", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property FileExtension_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("FileExtension", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property LinkURL_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("LinkURL", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property MediaType_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("MediaType", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property RemissionEvidenceDsc_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("RemissionEvidenceDsc", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("RemissionEvidenceDsc", "Remission Evidence")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property RequestConnectionID_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("RequestConnectionID", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("RequestConnectionID", "Request Connection ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property RequestConnectionRemissionEvidence_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If UserGetLabelDsc("RequestConnectionRemissionEvidence", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("RequestConnectionRemissionEvidence", "Request Connection Remission Evidence")
            End If
            Return ColLabel
        End Get
    End Property

    ''' <summary>
    ''' Adds exactly one stage to the root when at least one item has an added, modified or deleted
    ''' model, no matter how many do: three changed items still add 1. Items whose ItemModelBase is
    ''' Nothing are not counted.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If RootViewModel IsNot Nothing Then

            ' The inline If guards against a Nothing ItemModelBase by treating that item as
            ' unchanged.
            If VmList.Where(Function(x) If(x.ItemModelBase Is Nothing = False, x.ItemModelBase.IsAddedOrModifiedOrDeleted, False)).Count() <> 0 Then

                RootViewModel.UpdateStages += 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' In dependency mode the getter ignores m_RequestConnectionLK and reads the parent's
    ''' "RequestConnectionLK" value by name, so a value set here is only visible when the collection
    ''' stands alone.
    ''' </summary>
    Public Property RequestConnectionLK As List(Of LKRequestConnectionViewModel)
        Get
            If IsDependancyViewModel Then

                Return ParentViewModel.GetValue(Of List(Of LKRequestConnectionViewModel))("RequestConnectionLK")

            End If

            Return m_RequestConnectionLK

        End Get
        Set(value As List(Of LKRequestConnectionViewModel))
            m_RequestConnectionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing is cached here: the standalone branch recomputes the filtered list from
    ''' RequestConnectionLK on every read, and the dependency branch asks the parent each time.
    ''' </summary>
    Public ReadOnly Property AvailableRequestConnectionLK As List(Of LKRequestConnectionViewModel)
        Get

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKRequestConnectionViewModel))("AvailableRequestConnectionLK")
            Else
                Return FilterLookup(Of LKRequestConnectionViewModel)("RequestConnection", RequestConnectionLK)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Fetches a single lookup model by ID, wraps it in an item view model that has no full model
    ''' (Nothing), and makes it the current list item. VmList is not cleared first.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of RequestConnectionRemissionEvidenceViewModel))

        Dim ServerReply As New ServerObjectReplyContext(Of RequestConnectionRemissionEvidenceViewModel)

        Using Proxy As New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False)

            Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKRequestConnectionRemissionEvidenceModel) = Await Proxy.RequestConnectionRemissionEvidenceLookupItemAsync(ID)

            If ServerLKModelReply.Success = False Then
                ' When the server call fails, the error context is copied with an empty message
                ' and the reply is returned without any ReplyObject.
                ServerReply.SetError(ServerLKModelReply.ErrorContext, "")
                Return ServerReply
            End If

            Dim NewVm As New RequestConnectionRemissionEvidenceViewModel(Me, True,
                                                                            Nothing, New LKRequestConnectionRemissionEvidenceViewModel() With {.LKRequestConnectionRemissionEvidenceModel = ServerLKModelReply.Model}, False)
            Await NewVm.InitialiseDataloadAsync

            ServerReply.ReplyObject = NewVm

            ' The item becomes current only after its data load has finished.
            Await SetCurrentListItemAsync(NewVm)

        End Using

        Return ServerReply

    End Function

    ' Get the Lookup List Async
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server call, so a failed fetch with ClearList True
        ' returns with an empty list.
        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using Proxy As New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False)

            Dim ServerReplyLK As ServerLKModelListReplyContext(Of LKRequestConnectionRemissionEvidenceModel) = Await Proxy.RequestConnectionRemissionEvidenceLookupAsync(Predicate)

            If ServerReplyLK.Success = False Then
                ' An early return here skips RefreshCollectionList.
                Return ServerReplyLK.ToServerReplyContext()
            End If

            For Each ItemModel In ServerReplyLK.ModelList

                ' The new view model is not added to VmList in this loop; its only link to the
                ' collection is the Me argument it receives.
                Await New RequestConnectionRemissionEvidenceViewModel(Me, True, Nothing, New LKRequestConnectionRemissionEvidenceViewModel With {.LKRequestConnectionRemissionEvidenceModel = ItemModel}, False).InitialiseDataloadAsync()

            Next

        End Using

        RefreshCollectionList()

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads the lookup models for one request connection. With ClearList False it appends and
    ''' skips any record whose RequestConnectionRemissionEvidence ID is already in VmList.
    ''' </summary>
    Public Async Function GetLookupByRequestConnectionIDAsync(ByVal RequestConnectionID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Me.VmList.Clear()
        End If

        Using Proxy As New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False)

            Dim ServerReplyLK As ServerLKModelListReplyContext(Of LKRequestConnectionRemissionEvidenceModel) = Await Proxy.RequestConnectionRemissionEvidenceLookupByRequestConnectionIDAsync(RequestConnectionID)

            If ServerReplyLK.Success = False Then
                Return ServerReplyLK.ToServerReplyContext()
            End If

            For Each ItemModel In ServerReplyLK.ModelList

                ' The duplicate check runs only when appending, because after a clear the list is
                ' assumed to be empty.
                If ClearList = False AndAlso Me.VmList.Any(Function(x) x.RequestConnectionRemissionEvidence = ItemModel.RequestConnectionRemissionEvidence) Then Continue For
                Await New RequestConnectionRemissionEvidenceViewModel(Me, True, Nothing, New LKRequestConnectionRemissionEvidenceViewModel With {.LKRequestConnectionRemissionEvidenceModel = ItemModel}, False).InitialiseDataloadAsync()

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads one full model by ID. The list is cleared only after the server returns a model, so a
    ''' failed call or a missing record leaves the current items unchanged and returns the server
    ''' reply as it stands.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim ModelReply As ServerModelReplyContext(Of RequestConnectionRemissionEvidenceModel)

        ' No Using wraps this proxy, unlike the proxies in the lookup methods.
        ModelReply = Await New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False).GetRequestConnectionRemissionEvidenceModelAsync(ID)

        If ModelReply.Success = False OrElse ModelReply.Model Is Nothing Then
            Return ModelReply
        End If

        Me.VmList.Clear()
        Await New RequestConnectionRemissionEvidenceViewModel(Me, True, ModelReply.Model, Nothing, False).InitialiseDataloadAsync()

        If Me.IsDependancyViewModel = False Then

            ' LoadLookupsAsync always returns True in this class, so this assignment leaves
            ' LookupsLoaded True.
            Me.LookupsLoaded = Await LoadLookupsAsync()

        End If

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

        Return ModelReply

    End Function


    ''' <summary>
    ''' Loads one page of full models, including archived ones when XperiosViewModel.IncludeArchive
    ''' is set.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Int32, Take As Int32) As Task(Of ServerReplyContext)

        Dim ServerModelReply As ServerModelListReplyContext(Of RequestConnectionRemissionEvidenceModel)

        Using Proxy As New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False)

            ServerModelReply = Await Proxy.GetRequestConnectionRemissionEvidenceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Only the first page replaces the list: Offset 0 passes ClearList True, while Offset
            ' 50 passes False and appends that page to the rows already loaded.
            Await LoadListAsync(ServerModelReply, Offset = 0)

            Return ServerModelReply.ToServerReplyContext

        End Using

    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so the models for this request connection are appended to
    ''' whatever VmList already holds.
    ''' </summary>
    Public Async Function GetItemsByRequestConnectionIDAsync(ByVal RequestConnectionID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of RequestConnectionRemissionEvidenceModel))

        Dim ServerModelReply As ServerModelListReplyContext(Of RequestConnectionRemissionEvidenceModel)

        ServerModelReply = Await New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False).GetRequestConnectionRemissionEvidenceModelListByRequestConnectionIDAsync(RequestConnectionID)

        Await LoadListAsync(ServerModelReply, ClearList)

        If Me.IsDependancyViewModel = False Then

            Me.LookupsLoaded = Await LoadLookupsAsync()

        End If

        Return ServerModelReply

    End Function


    ' Should be a private function
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of RequestConnectionRemissionEvidenceModel), Optional ByVal ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList = True Then
                Me.VmList.Clear()
            End If

            For Each ViewModelItem In ServerReply.ModelList
                ' Each model becomes a full-model view model with a Nothing lookup view model,
                ' which is the reverse of what the lookup loaders build.
                Await New RequestConnectionRemissionEvidenceViewModel(Me, True, ViewModelItem, Nothing, False).InitialiseDataloadAsync()
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges models supplied by a caller instead of the server, matching on the
    ''' RequestConnectionRemissionEvidence ID. Items already in VmList whose ID is absent from
    ''' ItemList are left untouched, and an empty ItemList changes nothing.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of RequestConnectionRemissionEvidenceModel)) As Task

        For Each ModelItem In ItemList

            Dim ItemVm As RequestConnectionRemissionEvidenceViewModel = VmList.FirstOrDefault(Function(x) x.RequestConnectionRemissionEvidence = ModelItem.RequestConnectionRemissionEvidence)

            If ItemVm Is Nothing Then
                ItemVm = New RequestConnectionRemissionEvidenceViewModel(Me, True, ModelItem, Nothing, False)
            Else
                ' Reusing the existing view model keeps it in place and only swaps in the new
                ' model.
                ItemVm.ItemModel = ModelItem
            End If

            Await ItemVm.InitialiseDataloadAsync

            ' Linked tables are loaded for each item after its own data load has completed.
            Await ItemVm.GetLinkedTablesAsync

        Next

    End Function

    ''' <summary>
    ''' The stages run in a fixed order and the method returns on the first failed reply. The filter
    ''' IsUpdateRequired(ObjectStateAction), which defaults to ModifiedandChildren, decides which
    ''' items take part in the hooks, the bulk update, the sync calls and the final acceptance.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.ModifiedandChildren) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New DataProxy.RequestConnectionRemissionEvidenceProxy(UseMaster, False)
        Dim ModelList As List(Of RequestConnectionRemissionEvidenceModel)
        Dim LKModelList As New List(Of RequestConnectionRemissionEvidenceModel)
        Dim ModelIDs As New List(Of Guid)

        ' Perform BeforeUpdateProcessUserCodeAsync
        For Each RequestConnectionRemissionEvidenceViewModel In Me.VmList

            ServerReply = Await RequestConnectionRemissionEvidenceViewModel.BeforeUpdateProcessUserCodeAsync

            If ServerReply.Success = False Then
                Return ServerReply
            End If

        Next

        ' Perform BeforeUpdateUserCodeAsync
        For Each RequestConnectionRemissionEvidenceViewModel In Me.VmList.Where(Function(x) If(x.ItemModelBase Is Nothing = False, x.ItemModelBase.IsUpdateRequired(ObjectStateAction), False))

            ServerReply = Await RequestConnectionRemissionEvidenceViewModel.BeforeUpdateUserCodeAsync

            If ServerReply.Success = False Then
                Return ServerReply
            End If

        Next

        ' Perform Default Update
        ModelList = (From RequestConnectionRemissionEvidenceViewModel In Me.VmList
                     Where If(RequestConnectionRemissionEvidenceViewModel.ItemModelBase Is Nothing = False, RequestConnectionRemissionEvidenceViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction), False)
                     Select RequestConnectionRemissionEvidenceViewModel.ItemModel).ToList

        ' When no model needs an update, the server stages and the progress step are skipped, but
        ' the process hooks and the acceptance loop below still run.
        If ModelList.Count > 0 Then

            ServerReply = Await Proxy.UpdateRequestConnectionRemissionEvidenceModelListAsync(ModelList)

            If ServerReply.Success = False Then
                Return ServerReply
            End If

            If ServerReply.Success = True Then
                ' Refresh the Lookup Models of the Added or Modified Items
                For Each RequestConnectionRemissionEvidenceViewModel In Me.VmList.Where(Function(x) If(x.ItemModelBase Is Nothing = False, x.ItemModelBase.WasAddedOrModified, False))

                    Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKRequestConnectionRemissionEvidenceModel) = Await Proxy.RequestConnectionRemissionEvidenceLookupItemAsync(RequestConnectionRemissionEvidenceViewModel.RequestConnectionRemissionEvidence)
                    If ServerLKModelReply.Success AndAlso RequestConnectionRemissionEvidenceViewModel.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing AndAlso ServerLKModelReply.Model IsNot Nothing Then
                        RequestConnectionRemissionEvidenceViewModel.LKRequestConnectionRemissionEvidenceViewModel.LKRequestConnectionRemissionEvidenceModel = ServerLKModelReply.Model
                    End If

                Next
            Else
                Return ServerReply
            End If

            ' Update Any Complex Cell Components that need specific Update Code
            For Each RequestConnectionRemissionEvidenceViewModel In Me.VmList.Where(Function(x) If(x.ItemModelBase Is Nothing = False, x.ItemModelBase.IsUpdateRequired(ObjectStateAction), False))

                ' Only items whose lookup view model has ModifyProperties set take part in the
                ' sync lists.
                If RequestConnectionRemissionEvidenceViewModel.LKRequestConnectionRemissionEvidenceViewModel IsNot Nothing AndAlso RequestConnectionRemissionEvidenceViewModel.LKRequestConnectionRemissionEvidenceViewModel.ModifyProperties Then

                    If RequestConnectionRemissionEvidenceViewModel.ItemModel.IsAddedOrModified() Then

                        ' A new model is built from the view model's current field values, and
                        ' this copy is what goes to the sync update.
                        Dim LKModel As New RequestConnectionRemissionEvidenceModel
                        LKModel.RequestConnectionRemissionEvidence = RequestConnectionRemissionEvidenceViewModel.RequestConnectionRemissionEvidence
                        LKModel.RequestConnectionID = RequestConnectionRemissionEvidenceViewModel.RequestConnectionID
                        LKModel.RemissionEvidenceDsc = RequestConnectionRemissionEvidenceViewModel.RemissionEvidenceDsc
                        LKModel.MediaType = RequestConnectionRemissionEvidenceViewModel.MediaType
                        LKModel.FileExtension = RequestConnectionRemissionEvidenceViewModel.FileExtension
                        LKModel.LinkURL = RequestConnectionRemissionEvidenceViewModel.LinkURL
                        LKModel.DateEvidenceProvided = RequestConnectionRemissionEvidenceViewModel.DateEvidenceProvided
                        LKModelList.Add(LKModel)

                    ElseIf RequestConnectionRemissionEvidenceViewModel.ItemModelBase.IsDeleted() Then

                        ' Deleted items contribute only their IDs to the sync delete.
                        ModelIDs.Add(RequestConnectionRemissionEvidenceViewModel.RequestConnectionRemissionEvidence)

                    End If

                End If

            Next

            If LKModelList.Count > 0 Then

                ' The sync update runs before the sync delete; a failed update returns before any
                ' delete is sent.
                ServerReply = Await Proxy.UpdateRequestConnectionRemissionEvidenceListToSyncAsync(True, LKModelList)

                If ServerReply.Success = False Then
                    Return ServerReply
                End If

            End If

            If ModelIDs.Count > 0 Then

                ServerReply = Await Proxy.DeleteRequestConnectionRemissionEvidenceListToSyncAsync(True, ModelIDs)

                If ServerReply.Success = False Then
                    Return ServerReply
                End If

            End If

            ' Perform AfterUpdateUserCodeAsync
            For Each RequestConnectionRemissionEvidenceViewModel In Me.VmList.Where(Function(x) If(x.ItemModelBase Is Nothing = False, x.ItemModelBase.WasAddedOrModifiedOrDeleted, False))

                ServerReply = Await RequestConnectionRemissionEvidenceViewModel.AfterUpdateUserCodeAsync

                If ServerReply.Success = False Then
                    Return ServerReply
                End If

            Next

            ' Progress the Update Stage
            If Me.RootViewModel IsNot Nothing Then
                ' UpdateProgress grows by one per save that actually sends models, while
                ' IncrementUpdateStages counts by a different test, IsAddedOrModifiedOrDeleted.
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' Update the View Model Record Status based on the BusinessLogic
        For Each RequestConnectionRemissionEvidence In Me.VmList

            ServerReply = Await RequestConnectionRemissionEvidence.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                RequestConnectionRemissionEvidence.Modified = False
                Return ServerReply
            End If

        Next

        ' Accept the Changes for the View Models that are deemed ok to have changes accepted against them
        For Each RequestConnectionRemissionEvidenceViewModel In Me.VmList.Where(Function(x) If(x.ItemModelBase Is Nothing = False, x.ItemModelBase.IsUpdateRequired(ObjectStateAction), False)).ToList

            RequestConnectionRemissionEvidenceViewModel.ItemModel.AcceptAllChanges()

            If RequestConnectionRemissionEvidenceViewModel.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.DeletePending Then
                ' Items still DeletePending after their changes are accepted are removed from the
                ' list.
                Me.VmList.Remove(RequestConnectionRemissionEvidenceViewModel)
            End If

        Next

        ' When no hook or server call ran, this is the empty ServerReplyContext created at the
        ' start.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Runs at most once per collection: LookupsLoaded is set True even when the server call fails
    ''' or the collection is a dependency, so later calls return straight away without retrying.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If Me.LookupsLoaded = True Then
            Return True
        End If

        If Me.IsDependancyViewModel = False Then

            Dim ServerLKModelReply As ServerLKModelListReplyContext(Of LKRequestConnectionModel)
            Dim LKRequestConnectionVmList As List(Of LKRequestConnectionViewModel)

            ' The empty predicate requests the whole RequestConnection lookup, not a filtered one.
            ServerLKModelReply = Await New DataProxy.RequestConnectionProxy(UseMaster, False).RequestConnectionLookupAsync("")

            LKRequestConnectionVmList = New List(Of LKRequestConnectionViewModel)

            If ServerLKModelReply.Success Then

                For Each LKModel In ServerLKModelReply.ModelList
                    LKRequestConnectionVmList.Add(New LKRequestConnectionViewModel With {.LKRequestConnectionModel = LKModel})
                Next

                Me.RequestConnectionLK = LKRequestConnectionVmList

            Else

                ' No Data for Lookup
                Me.RequestConnectionLK = New List(Of LKRequestConnectionViewModel)

            End If

            ' These notices make bound views read the lookup-based values again now that the list
            ' has changed.
            RaisePropertyChanged("AvailableRequestConnectionLK")
            RaisePropertyChanged("RequestConnectionID_DisplayName")

        End If

        Me.LookupsLoaded = True

        Return True

    End Function


End Class
