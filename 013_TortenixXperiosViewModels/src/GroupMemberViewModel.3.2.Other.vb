Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupMemberViewModel

    Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' Loads by the GroupMemberID held in the lookup view model.
        Return Await GetItemAsync()
    End Function

    Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' An attached view model that already holds its model has nothing to fetch. Both checks
        ' are evaluated here, because And does not short-circuit.
        If Attached And Not ItemModelBase Is Nothing Then
            Return New ServerReplyContext With {.Success = True}
        End If
        If ViewModelLoaded = True Then
            Return New ServerReplyContext With {.Success = True}
        End If
        ' Another call is already loading. This thread blocks in 10 ms steps until ModelLoading
        ' clears. It then reports success whatever that other load returned.
        If ModelLoading = True Then
            Do
                System.Threading.Thread.Sleep(10)
            Loop Until ModelLoading = False
            Return New ServerReplyContext With {.Success = True}
        End If
        ModelLoading = True
        ModelAvailable = False
        Reply = Await GetLinkedTablesAsync()
        If Reply.Success = True Then
            ' The ID comes from the lookup view model. LKViewModel must therefore be set and be an
            ' LKGroupMemberViewModel, or this line throws.
            Reply = Await GetItem(CType(LKViewModel, LKGroupMemberViewModel).GroupMemberID)
            If Reply.Success = True Then
                Return Reply
            End If
        End If
        ' Reached only on failure. Clearing ModelLoading lets a later call retry, and the error
        ' text is shown through Document.
        ModelLoading = False
        Document = Reply.FormatError
        Return Reply
    End Function


    Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' Same guards as the parameterless overload, but the ID is given by the caller instead of
        ' being read from the lookup view model.
        If Attached And Not ItemModelBase Is Nothing Then Return New ServerReplyContext With {.Success = True}
        If ViewModelLoaded = True Then Return New ServerReplyContext With {.Success = True}
        If ModelLoading = True Then
            Do
                System.Threading.Thread.Sleep(10)
            Loop Until ModelLoading = False
            Return New ServerReplyContext With {.Success = True}
        End If
        ModelLoading = True
        ModelAvailable = False
        Reply = Await GetLinkedTablesAsync()
        If Reply.Success = True Then
            Reply = Await GetItem(ID)
            If Reply.Success = True Then
                Return Reply
            End If
        End If
        ' Reached only on failure. Clearing ModelLoading lets a later call retry, and the error
        ' text is shown through Document.
        ModelLoading = False
        Document = Reply.FormatError
        Return Reply
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Dim ItemModelPrior As GroupMemberModel = CType(ItemModel, GroupMemberModel)
        ' The pupil-activity tables are loaded through a helper view model built over the same
        ' model and lookup, with no parent and not attached. This view model's own tables are
        ' loaded only if that step succeeds. The first failing reply is returned.
        Dim VMPupilActivity As New PupilActivityViewModel(Nothing, False, ItemModelPrior, LKViewModel)
        Dim Reply As ServerReplyContext = Await VMPupilActivity.GetLinkedTablesAsync()
        If Reply.Success = True Then
            Reply = Await LoadLinkedTablesAsync()
        End If
        Return Reply
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await MyBase.LoadLinkedTablesAsync()
    End Function


    Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        ' The pupil-activity part is saved first through an unattached helper view model. The
        ' group-member data is saved only when that succeeds. On failure the base reply is
        ' returned and nothing at this level is written.
        Dim VMPupilActivity As New PupilActivityViewModel(Nothing, False, ItemModel, LKViewModel)
        Reply = Await VMPupilActivity.SaveDataAsync()
        If Reply.Success = True Then
            Return Await SaveViewModelData()
        Else
            Return Reply
        End If
    End Function

    Public Overloads Async Function UpdateLKDataAsync(ByVal GroupMemberProxy As GroupMemberProxy) As Task
        ' The pupil-activity lookup fields are refreshed first from the nested proxy. A Nothing
        ' GroupMemberProxy throws here, before any group-member field is touched.
        Await MyBase.UpdateLKPupilActivityDataAsync(GroupMemberProxy.PupilActivityProxy)
        With LKGroupMemberViewModel
            .LKGroupMemberModel.GroupMemberID = GroupMemberProxy.GroupMemberID
            .LKGroupMemberModel.Group_ID = GroupMemberProxy.Group_ID
            .LKGroupMemberModel.ServiceUserID = GroupMemberProxy.ServiceUserID
            .LKGroupMemberModel.StartDate = GroupMemberProxy.StartDate
            .LKGroupMemberModel.Concession = GroupMemberProxy.Concession
            .LKGroupMemberModel.Concession_Formatted = GroupMemberProxy.Concession_Formatted
            .LKGroupMemberModel.VATRate = GroupMemberProxy.VATRate
            .LKGroupMemberModel.VATValue = GroupMemberProxy.VATValue
        End With
    End Function
    Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' ItemModel must be a GroupMemberModel and LKViewModel an LKGroupMemberViewModel, or these
        ' casts fail.
        Dim LK As LKGroupMemberModel = CType(LKViewModel, LKGroupMemberViewModel).LKGroupMemberModel
        Dim ItemModelPrior As GroupMemberModel = CType(ItemModel, GroupMemberModel)
        ' Lookups load in two stages. The base pupil-activity lookups load through a helper view
        ' model. The group-member fields are copied from the item model only if that succeeds, so
        ' on failure LK keeps its previous values. The caller gets the base result unchanged.
        Dim VM As New PupilActivityViewModel(Nothing, False, ItemModelPrior)
        Dim Result As Boolean = Await VM.LoadLookupsAsync()
        If Result = True Then
            LK.Group_ID = ItemModelPrior.Group_ID
            LK.ServiceUserID = ItemModelPrior.ServiceUserID
            LK.StartDate = ItemModelPrior.StartDate
            LK.Concession = ItemModelPrior.Concession
            LK.Concession_Formatted = ItemModelPrior.Concession_Formatted
            LK.VATRate = ItemModelPrior.VATRate
            LK.VATValue = ItemModelPrior.VATValue
        End If
        Return Result
    End Function

End Class
