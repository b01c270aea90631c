' Loads one debtor through DebtorProxy into ItemModel, fetches its lookup view model on demand,
' and saves edits back. Loading checks whether an update is needed, loads lookups, then calls the
' before-get hook, the proxy, linked tables and the after-get hook in that order. Saving wraps the
' proxy update in before and after user-code hooks, then refreshes the shared debtor lookup list.
' ItemModel, LKViewModel and Modified are the state these methods share.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DebtorViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel


    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, a new reply is returned and neither lookups nor the debtor are
        ' loaded.
        If (Await UpdateRequiredAsync() = False) Then Return New ServerReplyContext()
        LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()
        ' Perform data access tasks
        Dim L_svrResponse = Await New DebtorProxy(UseMaster, False).GetDebtorModelAsync(ID, IncludeContact)
        If (L_svrResponse.Success) Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error, so callers never get success with an empty ItemModel.
            If (L_svrResponse.Model Is Nothing) Then
                L_svrResponse.ResultInformation = ""
                L_svrResponse.Success = False
                L_svrResponse.ErrorContext = New ErrorContext(String.Format("Debtor with ID {0} not found", ID), "", "")
                Return L_svrResponse.ToServerReplyContext
            Else
                ItemModel = L_svrResponse.Model
            End If
            Await LoadLinkedTablesAsync()
            Await AfterGetItemAsync
            ' Cleared last so the freshly loaded state, including changes made by the after-get
            ' hook, starts as unmodified.
            Modified = False
        End If
        Return L_svrResponse.ToServerReplyContext
    End Function


    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' The lookup item is fetched only once; when LKViewModel already exists, a new reply is
        ' returned without a server call.
        If (LKViewModel Is Nothing) Then
            Using dataProxy As New DebtorProxy(UseMaster, False)
                Dim L_svrResponse = Await dataProxy.DebtorLookupItemAsync(ID)
                If (L_svrResponse.Success) Then

                    LKViewModel = New LKDebtorViewModel With {
                        .LKDebtorModel = L_svrResponse.Model
                    }
                    Await LoadLookupsAsync()
                End If
                Return L_svrResponse
            End Using
        End If
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim L_svrResponse = Await BeforeUpdateProcessUserCodeAsync()
        If (L_svrResponse.Success) Then

            Dim l_svrDebtor As New DebtorProxy(UseMaster, False)

            If (ItemModel.IsAddedOrModifiedOrDeleted()) Then
                L_svrResponse = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages rises before the server call and UpdateProgress after it, so
                ' progress counts completed stages.
                UpdateStages += 1
                L_svrResponse = Await l_svrDebtor.UpdateDebtorModelAsync(ItemModel)
                UpdateProgress += 1
                If (L_svrResponse.Success) Then

                    L_svrResponse = Await AfterUpdateUserCodeAsync()
                    If (L_svrResponse.Success) Then
                        Modified = False
                        Dim l_LkDebtorList As LKDebtorViewModelCollection = Nothing
                        ' Only a debtor lookup collection on the display container is refreshed;
                        ' otherwise Nothing is passed on.
                        If (TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKDebtorViewModelCollection) Then

                            l_LkDebtorList = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If

                        Await UpdateLKDataAsync(l_svrDebtor, l_LkDebtorList)

                        If (l_LkDebtorList IsNot Nothing) Then
                            l_LkDebtorList.RefreshLookupList()
                        End If

                        RaisePropertyChanged("LKViewModel")
                        ' Accepting changes clears the added, modified and deleted flags, so the
                        ' next save skips the update unless new edits occur.
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If
            ' This hook also runs when the model had no changes, as long as the reply is still
            ' successful.
            If (L_svrResponse.Success) Then
                L_svrResponse = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If
        Return L_svrResponse
    End Function

End Class
