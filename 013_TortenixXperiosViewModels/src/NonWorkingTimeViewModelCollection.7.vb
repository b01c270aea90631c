' Saves this collection's non-working-time view models through NonWorkingTimeProxy in numbered
' stages. Every failed ServerReplyContext is returned at once, and later stages do not run. Hooks
' run first, then qualifying item models are sent as one list, lookup models are refreshed, and
' lookup-driven copies and deletions are synced in separate calls. After-update hooks and a root
' progress step follow. AcceptAllChanges is called only in the final stage, after every stage that
' picks items by their added, modified or deleted state.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class NonWorkingTimeViewModelCollection
    Inherits ListBaseViewModelCollection(Of NonWorkingTimeViewModel)

#Region "Update List Method"

    ''' <summary>
    ''' ObjectStateAction is passed to CanSaveOnDataEntry and CanSaveAfterDataEntry to decide which
    ''' items take part. Server calls already made are not undone when a later stage fails.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext

        Dim _NonWorkingTimeProxy As New NonWorkingTimeProxy(Me.UseMaster, False)

        Dim _AddedModels As New List(Of NonWorkingTimeModel)
        Dim _DeletedModels As New List(Of Guid)

        '1. BeforeUpdateProcessUserCodeAsync()
        For Each _ViewModel In Me.VmList
            ' This hook runs for every view model, including ones that will not be saved, so a
            ' failure here stops the method before any server call.
            ReplyContext = Await _ViewModel.BeforeUpdateProcessUserCodeAsync()
            If ReplyContext.Success = False Then
                Return ReplyContext
            End If
        Next

        '2. BeforeUpdateUserCodeAsync()
        For Each _ViewModel In Me.VmList.Where(Function(x) x.CanSaveOnDataEntry(ObjectStateAction))
            ReplyContext = Await _ViewModel.BeforeUpdateUserCodeAsync()
            If ReplyContext.Success = False Then
                Return ReplyContext
            End If
        Next


        '3. Sync Added Items
        Dim _InsertModels = (From _ViewModel As NonWorkingTimeViewModel In Me.VmList Where _ViewModel.CanSaveOnDataEntry(ObjectStateAction) Select _ViewModel.ItemModel).ToList

        'Insert list
        If _InsertModels.Count > 0 Then
            ' If no item qualifies, no call is made and ReplyContext keeps the reply of the last
            ' hook.
            ReplyContext = Await _NonWorkingTimeProxy.UpdateNonWorkingTimeModelListAsync(_InsertModels)

            If ReplyContext.Success = False Then
                Return ReplyContext
            End If

            If ReplyContext.Success Then
                ' This loop filters by WasAddedOrModified, not by ObjectStateAction. Each item
                ' re-reads its lookup model by its NonWorkingTime key. A failed lookup is skipped
                ' without stopping the save.
                For Each _ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim _LKNonWorkingTimeModelServerReplyContext = Await _NonWorkingTimeProxy.NonWorkingTimeLookupItemAsync(_ViewModel.NonWorkingTime)
                    If _LKNonWorkingTimeModelServerReplyContext.Success AndAlso _ViewModel.LKNonWorkingTimeViewModel IsNot Nothing AndAlso _LKNonWorkingTimeModelServerReplyContext.Model IsNot Nothing Then
                        _ViewModel.LKNonWorkingTimeViewModel.LKNonWorkingTimeModel = _LKNonWorkingTimeModelServerReplyContext.Model
                    End If
                Next
            Else
                Return ReplyContext
            End If

        End If

        '4. Sync Models
        For Each _ViewModel In Me.VmList.Where(Function(x) x.CanSaveOnDataEntry(ObjectStateAction))
            ' Only items whose lookup view model has ModifyProperties set join this sync. An added
            ' or modified item is copied field by field into a new model. Otherwise, a deleted
            ' item contributes only its NonWorkingTime key.
            If _ViewModel.LKNonWorkingTimeViewModel IsNot Nothing AndAlso _ViewModel.LKNonWorkingTimeViewModel.ModifyProperties Then
                If _ViewModel.ItemModel.IsAddedOrModified Then
                    Dim NonWorkingTimeModel As New NonWorkingTimeModel
                    NonWorkingTimeModel.NonWorkingTime = _ViewModel.NonWorkingTime
                    NonWorkingTimeModel.ContactID = _ViewModel.ContactID
                    NonWorkingTimeModel.ServiceType = _ViewModel.ServiceType
                    NonWorkingTimeModel.AcademicYear = _ViewModel.AcademicYear
                    NonWorkingTimeModel.FromDate = _ViewModel.FromDate
                    NonWorkingTimeModel.ToDate = _ViewModel.ToDate
                    NonWorkingTimeModel.LeaveType = _ViewModel.LeaveType
                    NonWorkingTimeModel.Description = _ViewModel.Description
                    NonWorkingTimeModel.Approved = _ViewModel.Approved
                    NonWorkingTimeModel.Archive = _ViewModel.Archive

                    _AddedModels.Add(NonWorkingTimeModel)
                Else
                    If _ViewModel.ItemModelBase.IsDeleted Then
                        _DeletedModels.Add(_ViewModel.NonWorkingTime)
                    End If
                End If
            End If
        Next

        'Update list
        If _AddedModels.Count > 0 Then
            ' Both sync calls pass True, and each is skipped when its list is empty.
            ReplyContext = Await _NonWorkingTimeProxy.UpdateNonWorkingTimeListToSyncAsync(True, _AddedModels)

            If ReplyContext.Success = False Then
                Return ReplyContext
            End If
        End If

        'Delete list
        If _DeletedModels.Count > 0 Then
            ReplyContext = Await _NonWorkingTimeProxy.DeleteNonWorkingTimeListToSyncAsync(True, _DeletedModels)

            If ReplyContext.Success = False Then
                Return ReplyContext
            End If
        End If


        '5. Sync After Update Server Object
        For Each _ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
            ' Items are chosen by WasAddedOrModifiedOrDeleted, whatever ObjectStateAction is.
            ReplyContext = Await _ViewModel.AfterUpdateUserCodeAsync()

            If ReplyContext.Success = False Then
                Return ReplyContext
            End If
        Next

        If RootViewModel IsNot Nothing Then
            ' Progress advances once per call of this method, not once per item, and only after
            ' all earlier stages succeed.
            RootViewModel.UpdateProgress += 1
        End If

        '6. New users code after Start.
        For Each _ViewModel In Me.VmList
            ReplyContext = Await _ViewModel.AfterUpdateProcessUserCodeAsync()
            If ReplyContext.Success = False Then

                ' The failing item has Modified cleared before the failure is returned.
                _ViewModel.Modified = False

                Return ReplyContext
            End If
        Next


        '7. Accept Changes
        For Each LKLanguageViewModel In (From _ViewModel In Me.VmList
                                            Where _ViewModel.CanSaveAfterDataEntry(ObjectStateAction)).ToList
            ' ToList materialises the query first, so removing inactive items from VmList inside
            ' the loop does not break the enumeration.
            LKLanguageViewModel.ItemModel.AcceptAllChanges()
            'Remove if object has been inactivated
            If LKLanguageViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Inactive Then
                Me.VmList.Remove(LKLanguageViewModel)
            End If
        Next

        ' On success this is the reply from the last stage that assigned one, which may be a hook
        ' or a proxy call.
        Return ReplyContext

    End Function

#End Region


End Class
