Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class IssueKnownViewModel

#Region "Update Methods"

    ''' <summary>
    ''' Saves the data monitored by this view model if the data has been changed.
    ''' </summary>
    ''' <returns>ServerReplyContext object based on ServerReplyContext containing information of the save</returns>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' User code can stop the save. When it does, nothing is sent and its reply is
        ' returned.
        Dim _Reply = Await BeforeUpdateProcessUserCodeAsync()
        If _Reply.Success = True Then

            Dim _Proxy As New DataProxy.IssueKnownProxy(Me.UseMaster, False)

            ' An unchanged model is not sent, but AfterUpdateProcessUserCodeAsync still runs
            ' below.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                _Reply = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages is counted before the call. UpdateProgress advances after it,
                ' whether or not the call succeeded.
                UpdateStages += 1
                _Reply = Await _Proxy.UpdateIssueKnownModelAsync(ItemModel)

                UpdateProgress += 1
                If _Reply.Success = True Then

                    ' Perform any post update processing
                    _Reply = Await AfterUpdateUserCodeAsync()

                    If _Reply.Success = True Then
                        ' If successful, reset the Modified flag to False.
                        Modified = False

                        ' Update the Lookup model.
                        Dim _LKOwner As LKIssueKnownViewModelCollection = Nothing
                        ' The lookup list is kept in step only when the console is showing an
                        ' IssueKnown lookup collection. Otherwise _LKOwner stays Nothing.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKIssueKnownViewModelCollection Then
                            _LKOwner = DirectCast(XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection, LKIssueKnownViewModelCollection)
                        End If

                        Await UpdateLKDataAsync(_Proxy, _LKOwner)

                        If _LKOwner IsNot Nothing Then
                            _LKOwner.RefreshLookupList()
                        End If

                        ' Raise the fact the LK Model has changed (probably descCustomer)
                        ' In some ways code a simple refresh on an objects description 
                        ' in the case of a change should be added to this list of 
                        ' changes being made.
                        RaisePropertyChanged("LKViewModel")
                        ' Kept after UpdateLKDataAsync, which branches on the model's
                        ' WasAdded, WasAddedOrModified and WasDeleted state.
                        ItemModel.AcceptAllChanges()
                    End If

                End If

            End If

            If _Reply.Success = True Then
                _Reply = Await AfterUpdateProcessUserCodeAsync()
            End If

        End If

        Return _Reply

    End Function

    ''' <summary>
    ''' Mirrors the saved record into the sync store and keeps the given lookup collection in
    ''' step. A new record is added and made current, a changed one has its row's model
    ''' replaced, and a deleted one is removed before the sync delete.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal IssueKnownProxy As DataProxy.IssueKnownProxy, ByVal LKIssueKnownViewModelCollection As LKIssueKnownViewModelCollection) As Task

        If ItemModel.WasAddedOrModified Then
            ' Check if the model exists, if so update, otherwise add
            Dim _NewRecord As Models.IssueKnownModel = New Models.IssueKnownModel With {.IssueKnown = Me.IssueKnown, .IssueDsc = Me.IssueDsc, .IssueFullDsc = Me.IssueFullDsc, .Status = Me.Status, .DateCreated = Me.DateCreated, .DateExpected = Me.DateExpected, .DateResolved = Me.DateResolved, .DateRead = Me.DateRead}
            _NewRecord.Archive = Archive

            Await IssueKnownProxy.UpdateIssueKnownToSyncAsync(True, _NewRecord)

            If LKIssueKnownViewModelCollection IsNot Nothing Then
                ' Get the LK value model
                Dim _LKIssueKnownProxyReply = Await IssueKnownProxy.IssueKnownLookupItemAsync(IssueKnown)

                If _LKIssueKnownProxyReply.Success = True AndAlso _LKIssueKnownProxyReply.Model IsNot Nothing Then
                    Dim _NewModel As Models.LKIssueKnownModel = _LKIssueKnownProxyReply.Model
                    If ItemModel.WasAdded Then
                        If LKIssueKnownViewModelCollection.VMLK Is Nothing Then Exit Function

                        Dim _NewLKRecord = New LKIssueKnownViewModel With {
                            .LKIssueKnownModel = _NewModel
                        }

                        LKIssueKnownViewModelCollection.VMLK.Add(_NewLKRecord)
                        Await LKIssueKnownViewModelCollection.SetCurrentLKViewModelAsync(_NewLKRecord)
                    Else
                        If LKIssueKnownViewModelCollection Is Nothing OrElse LKIssueKnownViewModelCollection.VMLK Is Nothing Then Exit Function

                        Dim _CurrentRecord = LKIssueKnownViewModelCollection.VMLK.Where(Function(x As LKIssueKnownViewModel) x.ID = Me.IssueKnown).FirstOrDefault

                        If _CurrentRecord Is Nothing Then Exit Function

                        _CurrentRecord.LKIssueKnownModel = _NewModel
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then

            Dim _CurrentLKModel As LKIssueKnownViewModel = Nothing
            If LKIssueKnownViewModelCollection IsNot Nothing Then
                _CurrentLKModel = LKIssueKnownViewModelCollection.VMLK.Where(Function(x As LKIssueKnownViewModel) x.ID = Me.IssueKnown).FirstOrDefault
                ' Check if the viewmodels associated with this Model (if any) are attached to this collection.

                Dim _LKModel = If(_CurrentLKModel Is Nothing, Nothing, _CurrentLKModel.LKIssueKnownModel)
                ' Remove this model from the collection
                LKIssueKnownViewModelCollection.VMLK.Remove(_CurrentLKModel)
                ' When the filtered list is empty the current lookup is cleared. Otherwise the
                ' selection is reset to none (-1).
                If LKIssueKnownViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKIssueKnownViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKIssueKnownViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' Now check if we need to delete the record from the source table.
            Await IssueKnownProxy.DeleteIssueKnownToSyncAsync(True, IssueKnown)

        End If

    End Function

    ''' <summary>
    ''' Sync-only overload for callers with no lookup collection to update.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ByVal IssueKnownProxy As DataProxy.IssueKnownProxy) As Task
        If ItemModel.WasAddedOrModified Then
            ' Check if the model exists, if so update, otherwise add
            Dim _NewRecord As Models.IssueKnownModel = New Models.IssueKnownModel With {.IssueKnown = Me.IssueKnown, .IssueDsc = Me.IssueDsc, .IssueFullDsc = Me.IssueFullDsc, .Status = Me.Status, .DateCreated = Me.DateCreated, .DateExpected = Me.DateExpected, .DateResolved = Me.DateResolved, .DateRead = Me.DateRead}
            _NewRecord.Archive = Archive
            Await IssueKnownProxy.UpdateIssueKnownToSyncAsync(True, _NewRecord)
        ElseIf ItemModel.WasDeleted Then
            ' Now check if we need to delete the record from the source table.
            Await IssueKnownProxy.DeleteIssueKnownToSyncAsync(True, IssueKnown)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' There are no lookups to load, so the flag is set and True is returned at once.
        LookupsLoaded = True
        Return Await Task.FromResult(True)
    End Function


#End Region

End Class
