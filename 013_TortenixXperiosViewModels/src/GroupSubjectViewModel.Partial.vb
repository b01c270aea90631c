' Loads one GroupSubject record from the server, saves it back, and keeps the subject lookup list
' filled. GetItemAsync gates on UpdateRequiredAsync, loads lookups itself only when the item has
' no parent collection, then fetches the model, runs the linked-table and after-load hooks, and
' clears Modified. SaveDataAsync chains the before-update hook, the proxy update and the
' after-update hook, stopping at the first failure, then pushes the row to sync through
' UpdateLKDataAsync.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class GroupSubjectViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Server Data Access"


    ''' <summary>
    ''' Fetches only when no model is loaded. Otherwise it returns a new, unpopulated
    ''' ServerReplyContext without contacting the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync(0)
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses the GroupSubject key, which falls back to the lookup row's "ID" column when no
        ' model is loaded yet.
        Return Await GetItemAsync(Me.GroupSubject, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Await UpdateRequiredAsync() Then
            ' Standalone items load their own lookups. Items in a collection read SubjectLK from
            ' the collection instead.
            If ParentCollection Is Nothing Then
                Dim Vm As GroupSubjectViewModel = Me
                Vm.LookupsLoaded = Await LoadLookupsAsync()
                Vm = Nothing
            End If
            BeforeGetItem()
            Dim ServerReplyContext As ServerModelReplyContext(Of GroupSubjectModel) =
                        Await New GroupSubjectProxy(UseMaster, False).GetGroupSubjectModelAsync(ID)
            If ServerReplyContext.Success Then
                ' A successful reply without a model is turned into a failure with a not-found
                ' message, so callers see Success = False. A failed proxy reply is returned as it
                ' stands, and ItemModel is left unchanged.
                If ServerReplyContext.Model Is Nothing Then
                    ServerReplyContext.ResultInformation = ""
                    ServerReplyContext.Success = False
                    ServerReplyContext.ErrorContext = New ErrorContext($"GroupSubject with ID {ID} not found", "", "")
                    Return ServerReplyContext.ToServerReplyContext()
                Else
                    Me.ItemModel = ServerReplyContext.Model
                    Dim LinkedReplyContext As ServerReplyContext = Await LoadLinkedTablesAsync()
                    Dim ReplyContext As ServerReplyContext = Await AfterGetItemAsync()
                    ' Cleared after the hooks run, so the freshly loaded item reads as unmodified
                    ' even if the hooks assigned properties.
                    Me.Modified = False
                End If
            End If
            Return ServerReplyContext.ToServerReplyContext()
        Else
            Return New ServerReplyContext()
        End If
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    ''' <summary>
    ''' No linked tables are loaded for this row; the method returns a new reply at once.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim FuncReplyContext As ServerReplyContext = Await BeforeUpdateUserCodeAsync()
        If FuncReplyContext.Success Then
            Dim GroupSubjectProxy As GroupSubjectProxy = New GroupSubjectProxy(UseMaster, False)
            FuncReplyContext = Await GroupSubjectProxy.UpdateGroupSubjectModelAsync(ItemModel)
            If FuncReplyContext.Success Then
                FuncReplyContext = Await AfterUpdateUserCodeAsync()
                If FuncReplyContext.Success Then
                    Modified = False
                    ' Reuses the same proxy for the sync step. The returned context is still the
                    ' one from AfterUpdateUserCodeAsync.
                    Await UpdateLKDataAsync(GroupSubjectProxy)
                End If
            End If
        End If
        Return FuncReplyContext
    End Function

    '********************* LK ViewModel Update Support *********************************
    Public Async Function UpdateLKDataAsync(ByVal GroupSubjectProxy As GroupSubjectProxy) As Task
        ' Requires a loaded ItemModel. An added or modified row is copied into a new model holding
        ' only the three keys and sent for sync. A deleted row is removed by its GroupSubject key.
        ' Any other state sends nothing.
        If ItemModel.WasAddedOrModified() Then
            Dim NewItemModel As New GroupSubjectModel With {
                .GroupSubject = GroupSubject,
            .GroupID = GroupID,
            .Subject = Subject
            }
            Dim ReplyContext As ServerReplyContext = Await GroupSubjectProxy.UpdateGroupSubjectToSyncAsync(True, NewItemModel)
        ElseIf ItemModel.WasDeleted() Then
            Dim ReplyContext = Await GroupSubjectProxy.DeleteGroupSubjectToSyncAsync(True, GroupSubject)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            ' The flag is set before the first await, so a repeated call during loading skips the
            ' fetch.
            LookupsLoaded = True
            Dim SubjectReplyContext As ServerLKModelListReplyContext(Of LKSubjectModel)
            Dim SubjectVMs As List(Of LKSubjectViewModel)
            ' ConfigureAwait(False) lets the rest of this block run off the caller's context,
            ' including the property-change notifications.
            SubjectReplyContext = Await New SubjectProxy(UseMaster, False).SubjectLookupAsync("").ConfigureAwait(False)
            SubjectVMs = New List(Of LKSubjectViewModel)
            If SubjectReplyContext.Success Then
                For Each ModelItem As LKSubjectModel In SubjectReplyContext.ModelList
                    SubjectVMs.Add(New LKSubjectViewModel With {.LKSubjectModel = ModelItem})
                Next
                SubjectLK = SubjectVMs
            Else
                ' On failure an empty list is stored rather than Nothing, so AvailableSubjectLK
                ' filters an empty list.
                SubjectLK = New List(Of LKSubjectViewModel)
            End If
            RaisePropertyChanged("AvailableSubjectLK")
            RaisePropertyChanged("Subject_DisplayName")
        End If
        ' Runs on every call, even when the lookups were already loaded, and the method always
        ' returns True.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
