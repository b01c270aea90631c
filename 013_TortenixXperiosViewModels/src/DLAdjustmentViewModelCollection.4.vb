' Loads adjustment lookup records through DLAdjustmentProxy and builds a DLAdjustmentViewModel for
' each returned model, wrapped in an LKDLAdjustmentViewModel and created with this collection as
' its owner. Each method opens its own proxy with UseMaster, awaits one lookup call and passes a
' failed reply back to the caller. Each new view model has InitialiseDataloadAsync awaited before
' the next step. The three list loaders empty VmList first unless ClearList is False.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Recordset
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class DLAdjustmentViewModelCollection

    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of DLAdjustmentViewModel))
        Dim SR As New ServerObjectReplyContext(Of DLAdjustmentViewModel)

        Using Proxy As New DLAdjustmentProxy(UseMaster, False)
            Dim Response = Await Proxy.DLAdjustmentLookupItemAsync(ID)
            If Not Response.Success Then
                ' On failure the reply carries the proxy's error context and no view model is
                ' attached, so callers must check the reply before reading ReplyObject.
                SR.SetError(Response.ErrorContext, "")
                Return SR
            End If

            Dim VM As New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {
                .LKDLAdjustmentModel = Response.Model
            }, False)

            Await VM.InitialiseDataloadAsync()

            SR.ReplyObject = VM

            ' The item becomes current only after its data load has finished.
            Await SetCurrentListItemAsync(VM)
        End Using

        Return SR
    End Function

    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                              Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Unlike the academic-year loaders, this one does no ID check before building view models
        ' when ClearList is False.
        If ClearList Then VmList.Clear()

        Using Proxy As New DLAdjustmentProxy(UseMaster, False)
            Dim Response = Await Proxy.DLAdjustmentLookupAsync(Predicate)
            ' The list may already be cleared here, so a failed call with the default ClearList
            ' leaves it empty.
            If Not Response.Success Then Return Response.ToServerReplyContext

            For Each Model In Response.ModelList
                Dim VM As New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {
                    .LKDLAdjustmentModel = Model
                }, False)
                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        ' Only this loader refreshes the list and moves to its first record.
        RefreshCollectionList(SetCurrentRecordEnum.FetchFirst)

        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByAcademicYearAsync(ByVal AcademicYear As Guid,
                                                        Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using Proxy As New DLAdjustmentProxy(UseMaster, False)
            Dim Response = Await Proxy.DLAdjustmentLookupByAcademicYearAsync(AcademicYear)
            If Not Response.Success Then Return Response.ToServerReplyContext

            For Each Model In Response.ModelList
                If Not ClearList Then
                    ' When merging, an ID already in VmList is skipped: if VmList holds A and B
                    ' and the reply returns A and C, only C gets a new view model.
                    If Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
                End If

                Dim VM As New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {
                    .LKDLAdjustmentModel = Model
                }, False)

                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByAcademicYearTermAsync(ByVal AcademicYearTerm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using Proxy As New DLAdjustmentProxy(UseMaster, False)
            Dim Response = Await Proxy.DLAdjustmentLookupByAcademicYearTermAsync(AcademicYearTerm)
            If Not Response.Success Then Return Response.ToServerReplyContext

            For Each Model In Response.ModelList
                If Not ClearList Then
                    ' The same merge rule as the academic-year loader applies, keyed on the model
                    ' ID.
                    If Me.VmList.Any(Function(x) x.ID = Model.ID) Then Continue For
                End If

                Dim VM As New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {
                    .LKDLAdjustmentModel = Model
                }, False)

                Await VM.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function


End Class
