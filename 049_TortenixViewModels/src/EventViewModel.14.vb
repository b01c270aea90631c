' Event record card: loads an event by ID through the event proxy, fetches the instructions and
' evidence description text on request, loads its lookup entry and saves edits. GetItem checks
' UpdateRequired, loads lookups, then replaces ItemModel and notifies every binding. Save runs a
' fixed sequence: validation, before-update user code, the server update, after-update user code,
' then the lookup refresh. A failed step ends the screen update and returns that step's reply. The
' *_Reading flags bracket each text read.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Constants
Imports Tortenix.Models

Partial Public Class EventViewModel
    Inherits RecordCardBaseViewModel(Of EventModel)





    ''' <summary>
    ''' Instructions_Reading is set before the await and cleared after either branch. Being Async
    ''' Sub, this cannot be awaited by callers, so the flag marks that a read is in progress.
    ''' </summary>
    Private Async Sub ReadInstructions()
        ItemModel.Instructions_Reading = True
        Dim proxy As New DataProxy.EventProxy
        Dim FolderContext = Await proxy.GetEventInstructionsAsync(EventID, False)
        If FolderContext.Success Then
            ItemModel.Instructions_Read = True
            ItemModel.Instructions = FolderContext.ReplyObject
            RaisePropertyChanged("Instructions")
            RaisePropertyChanged("Instructions_Visible")
            PropertyModified("Instructions", "", False)
        Else
            BaseViewModel.DisplayErrorMessage("Get Event Instructions", FolderContext.ErrorContext, Nothing)
        End If
        ItemModel.Instructions_Reading = False
    End Sub

    ''' <summary>
    ''' Evidence description counterpart of ReadInstructions, with the same flag and notification
    ''' sequence.
    ''' </summary>
    Private Async Sub ReadEvidenceDsc()
        ItemModel.EvidenceDsc_Reading = True
        Dim proxy As New DataProxy.EventProxy
        Dim FolderContext = Await proxy.GetEventEvidenceDscAsync(EventID, False)
        If FolderContext.Success Then
            ItemModel.EvidenceDsc_Read = True
            ItemModel.EvidenceDsc = FolderContext.ReplyObject
            RaisePropertyChanged("EvidenceDsc")
            RaisePropertyChanged("EvidenceDsc_Visible")
            PropertyModified("EvidenceDsc", "", False)
        Else
            BaseViewModel.DisplayErrorMessage("Get Event EvidenceDsc", FolderContext.ErrorContext, Nothing)
        End If
        ItemModel.EvidenceDsc_Reading = False
    End Sub

    ''' <summary>
    ''' Stores the ID first because the other overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItem(IncludeDependantsMask)
    End Function


    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When no update is needed, a fresh default reply is returned without contacting the
        ' server or loading lookups.
        If Not UpdateRequired() Then
            Return New ServerReplyContext
            Exit Function
        End If

        LookupsLoaded = Await LoadLookups()

        Me.BeforeGetItem()
        Dim Proxy As New DataProxy.EventProxy
        Dim ModelContext = Await Proxy.GetEventAsync(Me.ID, False)
        If ModelContext.Success Then
            ' A successful call that returns no model becomes a failure with a not-found message,
            ' so callers only need to check Success.
            If ModelContext.Model Is Nothing Then
                ModelContext.ResultInformation = ""
                ModelContext.Success = False
                ModelContext.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(String.Format("Event with ID {0} not found", Me.ID), "", "")
                Return ModelContext.ToServerReplyContext
            End If
            ItemModel = ModelContext.Model
            LoadLinkedTables()
            AfterGetItem()
            ' An empty property name refreshes all bindings. Modified is reset afterwards so the
            ' freshly loaded record does not count as edited.
            RaisePropertyChanged("")
            Modified = False
        End If
        Return ModelContext.ToServerReplyContext
    End Function


    Public Overrides Async Function GetLookupItem() As Task(Of ServerReplyContext)
        Dim ModelContext As ServerLKModelReplyContext(Of LKEventModel)
        ' The lookup entry is fetched only once. Later calls return a new reply without a server
        ' call, and the Using block disposes the proxy after the return.
        If LKViewModel Is Nothing Then
            Using Proxy = New DataProxy.EventProxy
                ModelContext = Await Proxy.EventLookupItemAsync(ID, False)
                If ModelContext.Success Then
                    LKViewModel = New LKEventViewModel With {.LKEventModel = ModelContext.Model}
                    Await LoadLookups()
                End If
                Return ModelContext
            End Using
        Else
            Return New ServerReplyContext
        End If
    End Function

    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext
        ReplyContext = OKToSave()
        If Not ReplyContext.Success Then
            Return ReplyContext
            Exit Function
        End If

        StartScreenUpdate($"Updating {Me.DisplayName}", 0)

        ReplyContext = Await Me.BeforeUpdateUserCode

        If Not ReplyContext.Success Then
            EndScreenUpdate()
            Return ReplyContext
            Exit Function
        End If

        Dim Proxy As New DataProxy.EventProxy

        ' When nothing was added, modified or deleted, the reply from BeforeUpdateUserCode is
        ' returned and no server call is made.
        If Not ItemModel.IsAddedOrModifiedOrDeleted() Then
            EndScreenUpdate()
            Return ReplyContext
            Exit Function
        End If

        ' UpdateStages is raised before the server call and UpdateProgress after it, one step per
        ' update.
        UpdateStages += 1
        ReplyContext = Await Proxy.UpdateEventAsync(ItemModel, False)

        UpdateProgress += 1

        If Not ReplyContext.Success Then
            EndScreenUpdate()
            Return ReplyContext
            Exit Function
        End If

        Dim LKList As LKEventViewModelCollection = Nothing
        ' The console's lookup list is kept only when it holds events. Otherwise LKList stays
        ' Nothing and the list refresh below is skipped.
        If TypeOf (EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection) Is LKEventViewModelCollection Then
            LKList = EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel.LKViewModelCollection
        End If
        ReplyContext = Await Me.AfterUpdateUserCode

        If Not ReplyContext.Success Then
            EndScreenUpdate()
            Return ReplyContext
            Exit Function
        End If

        ' Modified is cleared only after both user-code hooks and the server update succeed.
        ' AcceptAllChanges then resets the model's change tracking last.
        Modified = False
        Await UpdateLKData(Proxy, LKList)

        If LKList IsNot Nothing Then
            LKList.RefreshLookupList()
        End If

        RaisePropertyChanged("LKViewModel")

        Me.ItemModel.AcceptAllChanges()
        EndScreenUpdate()
        Return ReplyContext
    End Function

End Class
