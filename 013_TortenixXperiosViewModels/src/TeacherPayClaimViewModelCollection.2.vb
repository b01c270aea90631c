' Loads teacher pay claim lookup data through TeacherPayClaimProxy and turns each returned model
' into a TeacherPayClaimViewModel owned by this collection. Each proxy is opened with UseMaster
' and disposed when its call ends. Each row is built by wrapping its model in an
' LKTeacherPayClaimViewModel and awaiting InitialiseDataloadAsync. A proxy failure ends the call
' early with the proxy's error in the reply. The list methods either clear VmList first or append
' to it, and the filtered lookups skip IDs already present when appending.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModelCollection

#Region "Lookups"

    ''' <summary>
    ''' Fetches one claim by ID, loads its view model and makes it the current list item. On failure
    ''' the reply carries only the proxy's error and ReplyObject stays unset.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TeacherPayClaimViewModel))

        Dim result As New ServerObjectReplyContext(Of TeacherPayClaimViewModel)
        Dim objectVM As TeacherPayClaimViewModel
        Using proxy As New TeacherPayClaimProxy(UseMaster)
            Dim itemData = Await proxy.TeacherPayClaimLookupItemAsync(ID)
            If Not itemData.Success Then
                result.SetError(itemData.ErrorContext)
                Return result
            End If

            ' This collection is the owner and True the second argument, the same shape every
            ' lookup below uses to build a row.
            objectVM = New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = itemData.Model})
            Await objectVM.InitialiseDataloadAsync
            result.ReplyObject = objectVM

            ' Runs only after the data load has finished, so the item made current is already
            ' populated.
            Await SetCurrentListItemAsync(objectVM)
        End Using

        Return result

    End Function

    ''' <summary>
    ''' Predicate is passed to the proxy unchanged, and an empty string is the default.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using TeacherPayClaimProxy As New TeacherPayClaimProxy(UseMaster)
            Dim itemData = Await TeacherPayClaimProxy.TeacherPayClaimLookupAsync(Predicate)
            If Not itemData.Success Then
                ' When ClearList is True the list was emptied before this return, so a failed call
                ' leaves it empty.
                Return itemData.ToServerReplyContext
            End If

            For Each modelData In itemData.ModelList
                ' The loop keeps no reference to the new view model; it is built with this
                ' collection as its first argument and then awaited until loaded.
                Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = modelData}).InitialiseDataloadAsync
            Next
        End Using

        ' Only this lookup refreshes the collection afterwards, with NoSet so the current record
        ' is left as it is.
        RefreshCollectionList(SetCurrentRecordEnum.NoSet)

        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByActivityPlanYearAsync(ActivityPlanYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using TeacherPayClaimProxy As New TeacherPayClaimProxy(UseMaster)
            Dim itemData = Await TeacherPayClaimProxy.TeacherPayClaimLookupByActivityPlanYearAsync(ActivityPlanYear)
            If Not itemData.Success Then
                Return itemData.ToServerReplyContext
            End If

            For Each modelData In itemData.ModelList
                ' IDs are checked only when appending. If the list holds ID A and the reply has A
                ' and B, only B gets a new view model.
                If Not ClearList AndAlso VmList.Any(Function(x) x.LKTeacherPayClaimViewModel.LKTeacherPayClaimModel.ID = modelData.ID) Then
                    Continue For
                End If

                Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = modelData}).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Follows the same flow as the activity plan year lookup, keyed by diary ID instead.
    ''' </summary>
    Public Async Function GetLookupByDiaryIDAsync(DiaryID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using TeacherPayClaimProxy As New TeacherPayClaimProxy(UseMaster)
            Dim itemData = Await TeacherPayClaimProxy.TeacherPayClaimLookupByDiaryIDAsync(DiaryID)
            If Not itemData.Success Then
                Return itemData.ToServerReplyContext
            End If

            For Each modelData In itemData.ModelList
                If Not ClearList AndAlso VmList.Any(Function(x) x.LKTeacherPayClaimViewModel.LKTeacherPayClaimModel.ID = modelData.ID) Then
                    Continue For
                End If

                Await New TeacherPayClaimViewModel(Me, True, Nothing, New LKTeacherPayClaimViewModel With {.LKTeacherPayClaimModel = modelData}).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

#End Region

End Class
