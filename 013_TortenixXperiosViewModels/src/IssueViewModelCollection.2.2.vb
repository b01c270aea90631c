' Saves the collection's issue view models through an IssueProxy in a fixed order of stages, and
' stops at the first stage whose ServerReplyContext is not successful. Process hooks run for all
' items first, then pre-update hooks for added or modified items. Changed models go to the proxy
' in one batch, then lookup models are refreshed and sync lists are sent. After-update and process
' hooks follow. Deleted items accept their changes last and leave VmList.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

    Public Async Function UpdateListAsync(Optional ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.UseBaseModelState) As Task(Of Core.ServerReplyContext)
        ' The reply is reassigned at each stage, so the caller gets whatever the last stage
        ' returned, or this fresh reply if no stage runs.
        Dim Srep As New Core.ServerReplyContext()
        Dim DProxy As New Tortenix.Xperios.DataProxy.IssueProxy(UseMaster:=Me.UseMaster)
        Dim ModelList As List(Of Models.IssueModel) = New List(Of Models.IssueModel)
        Dim DeletedModelList As List(Of Guid) = New List(Of Guid)

        ' Every item runs this hook, even unchanged ones, so a failure here stops the save before
        ' any data is sent.
        For Each item In Me.VmList
            Srep = Await item.BeforeUpdateProcessUserCodeAsync
            If Not Srep.Success Then
                Return Srep
            End If
        Next
        For Each item In Me.VmList.Where(Function(x) x.ItemModel.IsAddedOrModified())
            Srep = Await item.BeforeUpdateUserCodeAsync
            If Not Srep.Success Then
                Return Srep
            End If
        Next

        ' When no model is added or modified, the whole server, sync and after-update block below
        ' is skipped, including the progress step.
        Dim ModifiedModels = Me.VmList.Where(Function(x) x.ItemModel.IsAddedOrModified()).Select(Function(IssueViewModel) IssueViewModel.ItemModel).ToList
        If ModifiedModels.Count > 0 Then
            Srep = Await DProxy.UpdateIssueModelListAsync(ModifiedModels)
            If Not Srep.Success Then
                Return Srep
            End If

            If Srep.Success Then
                For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' Each saved item's lookup model is fetched again by IssueID. A failed reply
                    ' or a null model keeps the current LKIssueModel and does not fail the save.
                    Dim lr As ServerLKModelReplyContext(Of Models.LKIssueModel) = Await DProxy.IssueLookupItemAsync(item.IssueID)
                    If lr.Success Then
                        If item.LKIssueViewModel IsNot Nothing AndAlso lr.Model IsNot Nothing Then
                            item.LKIssueViewModel.LKIssueModel = lr.Model
                        End If
                    End If
                Next
            Else
                Return Srep
            End If

            For Each item In Me.VmList
                ' Items with no lookup view model, or whose lookup view model does not allow
                ' property changes, are kept out of both sync lists.
                If item.LKIssueViewModel Is Nothing OrElse item.LKIssueViewModel.ModifyProperties = False Then
                    Continue For
                End If
                ' Because of the ElseIf, an item is queued for sync deletion only when it is not
                ' also added or modified. Its fields are copied into a new IssueModel instead of
                ' sending ItemModel itself.
                If item.ItemModel.IsAddedOrModified Then
                    Dim CustomerModel As New Models.IssueModel
                    CustomerModel.IssueID = item.IssueID
                    CustomerModel.IssueSummary = item.IssueSummary
                    CustomerModel.IssueNo = item.IssueNo
                    CustomerModel.CustomerID = item.CustomerID
                    CustomerModel.RaisedByZendevioID = item.RaisedByZendevioID
                    CustomerModel.RaisedByName = item.RaisedByName
                    CustomerModel.RaisedByEmail = item.RaisedByEmail
                    CustomerModel.IssueDateTime = item.IssueDateTime
                    CustomerModel.LastUpdateDateTime = item.LastUpdateDateTime
                    CustomerModel.IssueStatus = item.IssueStatus
                    CustomerModel.IssueSeverity = item.IssueSeverity
                    CustomerModel.IssueClassification = item.IssueClassification
                    CustomerModel.IssueTeam = item.IssueTeam
                    CustomerModel.IssueArea = item.IssueArea
                    CustomerModel.ResolvedDate = item.ResolvedDate
                    CustomerModel.AllocatedToContactID = item.AllocatedToContactID
                    CustomerModel.Rating = item.Rating
                    CustomerModel.Archive = item.Archive
                    ModelList.Add(CustomerModel)
                ElseIf item.ItemModelBase.IsDeleted Then
                    DeletedModelList.Add(item.IssueID)
                End If
            Next

            If ModelList.Count > 0 Then
                ' Sync updates are sent before sync deletes, and each call is skipped when its
                ' list is empty.
                Srep = Await DProxy.UpdateIssueListToSyncAsync(True, ModelList)
                If Not Srep.Success Then
                    Return Srep
                End If
            End If
            If DeletedModelList.Count > 0 Then
                Srep = Await DProxy.DeleteIssueListToSyncAsync(True, DeletedModelList)
                If Not Srep.Success Then
                    Return Srep
                End If
            End If

            For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                Srep = Await item.AfterUpdateUserCodeAsync
                If Not Srep.Success Then
                    Return Srep
                End If
            Next
            If Me.RootViewModel IsNot Nothing Then
                ' Progress moves by one per collection save, and only when modified models were
                ' sent.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each item In Me.VmList
            ' On failure, only the failing item's Modified flag is cleared before returning.
            Srep = Await item.AfterUpdateProcessUserCodeAsync
            If Not Srep.Success Then
                item.Modified = False
                Return Srep
            End If
        Next

        'Bit of a patch for now
        For Each item As IssueViewModel In Me.VmList.Where(Function(x) x.ItemModel.IsDeleted).ToList
            ' The loop walks a ToList copy, so removing from VmList is allowed. An item is removed
            ' only if its state still reads Deleted after AcceptAllChanges.
            item.ItemModel.AcceptAllChanges()
            If item.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(item)
            End If
        Next
        Return Srep
    End Function

End Class
