' Reads, saves and synchronises one note-of-interest area record through NoteOfInterestAreaProxy.
' GetItemAsync loads lookups, fetches the model into ItemModel and runs the load hooks.
' SaveDataAsync wraps the proxy update in before and after user-code hooks, then calls
' UpdateLKDataAsync. UpdateLKDataAsync sends a copy of the record to the proxy's sync calls and
' adds, updates or removes the matching entry in the console's lookup collection, which it finds
' with FindNoteOfInterestAreaViewModel. The read and save paths each create their own proxy and
' pass it on.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class NoteOfInterestAreaViewModel
	Inherits RecordCardBaseViewModel(Of NoteOfInterestAreaModel)

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload, and the proxy call inside it,
        ' read it from Me.ID.
        Me.ID = ID
        Return Await Me.GetItemAsync(IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        ' When UpdateRequiredAsync reports that no reload is needed, an empty reply is returned
        ' and ItemModel stays as it was.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        ' LoadLookupsAsync returns True on every path, so this marks lookups as loaded even when
        ' the form fetch was skipped or failed.
        Me.LookupsLoaded = Await LoadLookupsAsync()

        Call Me.BeforeGetItem()

        Dim NoteOfInterestAreaProxy As New NoteOfInterestAreaProxy(UseMaster, False)
        Dim ReplyContext As ServerModelReplyContext(Of NoteOfInterestAreaModel) = Await NoteOfInterestAreaProxy.GetNoteOfInterestAreaModelAsync(Me.ID)

        If ReplyContext.Success Then
            ' A successful call with no model means the key matched no record. The reply is turned
            ' into a failure carrying a not-found message, so callers only need to test Success.
            If ReplyContext.Model Is Nothing Then
                ReplyContext.ResultInformation = ""
                ReplyContext.Success = False
                ReplyContext.ErrorContext = New ErrorContext(String.Format("NoteOfInterestArea with ID {0} not found", Me.ID), "", "")
                Return ReplyContext.ToServerReplyContext
            End If
            Me.ItemModel = ReplyContext.Model

            ' Linked tables load before AfterGetItemAsync, so the hook sees them. For this record
            ' LoadLinkedTablesAsync returns an empty reply without loading anything.
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync()

            ' Modified is cleared last, so changes made by the load hooks do not leave the freshly
            ' read record marked as modified.
            Modified = False
        End If

        ' On a failed call the proxy's error is passed through unchanged, and ItemModel keeps its
        ' previous value.
        Return ReplyContext.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup entry is fetched only once. While LKViewModel is set, the call does nothing
        ' and returns an empty reply.
        If LKViewModel Is Nothing Then
            Using NoteOfInterestAreaProxy As New NoteOfInterestAreaProxy(UseMaster, False)
                Dim ReplyContext As ServerLKModelReplyContext(Of LKNoteOfInterestAreaModel) = Await NoteOfInterestAreaProxy.NoteOfInterestAreaLookupItemAsync(Me.ID)
                If ReplyContext.Success Then
                    Me.LKViewModel = New LKNoteOfInterestAreaViewModel With {.LKNoteOfInterestAreaModel = ReplyContext.Model}
                    ' Lookups load after LKViewModel is assigned. Because of the LookupsLoaded
                    ' flag, the form fetch itself happens at most once per instance.
                    Await LoadLookupsAsync()
                End If
                ' The reply is returned from inside the Using block, so the proxy is disposed
                ' after the reply is taken.
                Return ReplyContext
            End Using
        End If
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' The pre-process hook gates the whole save: if it fails, nothing is sent and its reply is
        ' returned as is.
        Dim ReplyContext As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If ReplyContext.Success Then
            Dim NoteOfInterestAreaProxy As New NoteOfInterestAreaProxy(UseMaster, False)
            Dim LKNoteOfInterestAreaViewModelCollection As LKNoteOfInterestAreaViewModelCollection = Nothing

            ' The server update is skipped when the model holds no added, modified or deleted
            ' state. The after-process hook then still runs on the reply from the pre-process
            ' hook.
            If ItemModel.IsAddedOrModifiedOrDeleted Then
                ReplyContext = Await BeforeUpdateUserCodeAsync()

                ' Exactly one stage is counted around the single proxy update: UpdateStages is
                ' raised before the call and UpdateProgress after it.
                UpdateStages += 1
                ReplyContext = Await NoteOfInterestAreaProxy.UpdateNoteOfInterestAreaModelAsync(ItemModel)
                UpdateProgress += 1

                If ReplyContext.Success Then
                    ReplyContext = Await AfterUpdateUserCodeAsync()
                    If ReplyContext.Success Then
                        Modified = False
                        LKNoteOfInterestAreaViewModelCollection = Nothing
                        ' The console's lookup collection is used only when it holds
                        ' note-of-interest area entries. Otherwise Nothing is passed on, and only
                        ' the sync calls run.
                        If TypeOf (XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection) Is LKNoteOfInterestAreaViewModelCollection Then
                            LKNoteOfInterestAreaViewModelCollection = CType(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKNoteOfInterestAreaViewModelCollection)
                        End If

                        ' This must run before AcceptAllChanges, because it branches on WasAdded,
                        ' WasAddedOrModified and WasDeleted, which describe the change just saved.
                        Await UpdateLKDataAsync(NoteOfInterestAreaProxy, LKNoteOfInterestAreaViewModelCollection)

                        If LKNoteOfInterestAreaViewModelCollection IsNot Nothing Then
                            ' The lookup list is refreshed after UpdateLKDataAsync has added,
                            ' updated or removed the entry, so the list shows the result.
                            LKNoteOfInterestAreaViewModelCollection.RefreshLookupList()
                        End If
                        RaisePropertyChanged("LKViewModel")

                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            If ReplyContext.Success Then
                ReplyContext = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Sends a copy of the saved record to the proxy's sync calls and mirrors the change in the
    ''' given lookup collection. An addition is appended and made current, an edit replaces the
    ''' matching entry's model, and a deletion removes the entry and resets the selection before the
    ''' delete is sent. A Nothing collection limits the work to the sync calls.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(NoteOfInterestAreaProxy As NoteOfInterestAreaProxy, LKNoteOfInterestAreaViewModelCollection As LKNoteOfInterestAreaViewModelCollection) As Task
        If ItemModel.WasAddedOrModified Then
            ' The copy carries only the fields set here plus Archive and AllowOrganisation. Any
            ' other field of NoteOfInterestAreaModel keeps its default in the item sent for sync.
            Dim LKNoteOfInterestAreaItem As New NoteOfInterestAreaModel With {
                .NoteOfInterestArea = Me.NoteOfInterestArea _
                ,
                        .NoteOfInterestDsc = Me.NoteOfInterestDsc _
                ,
                        .NoteOfInterestFullDsc = Me.NoteOfInterestFullDsc _
                ,
                        .TortenixForm = Me.TortenixForm _
                ,
                        .NoteOfInterestProgressInfo = Me.NoteOfInterestProgressInfo _
                ,
                        .ServiceTypeNoteOfInterest = Me.ServiceTypeNoteOfInterest _
                ,
                        .ShowInCatalog = Me.ShowInCatalog
                    }
            LKNoteOfInterestAreaItem.Archive = Me.Archive
            LKNoteOfInterestAreaItem.AllowOrganisation = Me.AllowOrganisation

            Await NoteOfInterestAreaProxy.UpdateNoteOfInterestAreaToSyncAsync(True, LKNoteOfInterestAreaItem)

            If LKNoteOfInterestAreaViewModelCollection IsNot Nothing Then
                ' The lookup entry is read back from the server by the record key, so the
                ' collection receives the server's lookup model rather than one built locally.
                Dim ReplyContext As ServerLKModelReplyContext(Of LKNoteOfInterestAreaModel) = Await NoteOfInterestAreaProxy.NoteOfInterestAreaLookupItemAsync(Me.NoteOfInterestArea)
                If ReplyContext.Success AndAlso ReplyContext.Model IsNot Nothing Then
                    Dim NoteOfInterestAreaModel As LKNoteOfInterestAreaModel = ReplyContext.Model
                    ' A new record has no entry yet, so one is created, appended and selected. An
                    ' edited record instead updates the entry whose ID matches the key.
                    If ItemModel.WasAdded Then
                        If LKNoteOfInterestAreaViewModelCollection.VMLK IsNot Nothing Then
                            Dim NewVM As New LKNoteOfInterestAreaViewModel With {.LKNoteOfInterestAreaModel = NoteOfInterestAreaModel}

                            LKNoteOfInterestAreaViewModelCollection.VMLK.Add(NewVM)
                            Await LKNoteOfInterestAreaViewModelCollection.SetCurrentLKViewModelAsync(NewVM)

                        End If
                    Else
                        If LKNoteOfInterestAreaViewModelCollection IsNot Nothing AndAlso LKNoteOfInterestAreaViewModelCollection.VMLK IsNot Nothing Then
                            Dim TargetVM As LKNoteOfInterestAreaViewModel = LKNoteOfInterestAreaViewModelCollection.VMLK.Where(AddressOf Me.FindNoteOfInterestAreaViewModel).FirstOrDefault
                            If TargetVM IsNot Nothing Then
                                TargetVM.LKNoteOfInterestAreaModel = NoteOfInterestAreaModel
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then
            Dim TargetVM As LKNoteOfInterestAreaViewModel = Nothing
            If LKNoteOfInterestAreaViewModelCollection IsNot Nothing AndAlso LKNoteOfInterestAreaViewModelCollection.VMLK IsNot Nothing Then
                TargetVM = LKNoteOfInterestAreaViewModelCollection.VMLK.Where(AddressOf Me.FindNoteOfInterestAreaViewModel).FirstOrDefault
                If TargetVM IsNot Nothing Then
                    Dim TargetLKModel As LKNoteOfInterestAreaModel = TargetVM.LKNoteOfInterestAreaModel
                    LKNoteOfInterestAreaViewModelCollection.VMLK.Remove(TargetVM)
                    ' After the removal, an empty filtered list clears the current entry, and
                    ' otherwise the selection index is set to -1.
                    If LKNoteOfInterestAreaViewModelCollection.VMFilteredLK.Count = 0 Then
                        Await LKNoteOfInterestAreaViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                    Else
                        Await LKNoteOfInterestAreaViewModelCollection.SetSelectedAsync(-1)
                    End If
                End If
            End If

            ' The delete is sent after the collection is updated. It is also sent when no
            ' collection was given or no matching entry was found.
            Await NoteOfInterestAreaProxy.DeleteNoteOfInterestAreaToSyncAsync(True, Me.NoteOfInterestArea)

        End If
    End Function


    ''' <summary>
    ''' Performs the same sync as the other overload but leaves every lookup collection untouched.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(NoteOfInterestAreaProxy As NoteOfInterestAreaProxy) As Task
        If ItemModel.WasAddedOrModified Then
            Dim LKNoteOfInterestAreaItem As New NoteOfInterestAreaModel With {
                .NoteOfInterestArea = Me.NoteOfInterestArea _
                ,
                        .NoteOfInterestDsc = Me.NoteOfInterestDsc _
                ,
                        .NoteOfInterestFullDsc = Me.NoteOfInterestFullDsc _
                ,
                        .TortenixForm = Me.TortenixForm _
                ,
                        .NoteOfInterestProgressInfo = Me.NoteOfInterestProgressInfo _
                ,
                        .ServiceTypeNoteOfInterest = Me.ServiceTypeNoteOfInterest _
                ,
                        .ShowInCatalog = Me.ShowInCatalog
                    }
            LKNoteOfInterestAreaItem.Archive = Me.Archive
            LKNoteOfInterestAreaItem.AllowOrganisation = Me.AllowOrganisation

            Await NoteOfInterestAreaProxy.UpdateNoteOfInterestAreaToSyncAsync(True, LKNoteOfInterestAreaItem)

        ElseIf ItemModel.WasDeleted Then
            Await NoteOfInterestAreaProxy.DeleteNoteOfInterestAreaToSyncAsync(True, Me.NoteOfInterestArea)

        End If
    End Function


    ''' <summary>Picks the lookup entry that stands for this area.</summary>
    Private Function FindNoteOfInterestAreaViewModel(LKViewModel As LKNoteOfInterestAreaViewModel) As Boolean
        ' This is the Where predicate in both the edit and delete branches; FirstOrDefault then
        ' takes the first entry with a matching ID.
        Return LKViewModel.ID = Me.NoteOfInterestArea
    End Function

End Class
