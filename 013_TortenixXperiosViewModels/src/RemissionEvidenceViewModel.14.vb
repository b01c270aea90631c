' Loads one remission evidence record and its applicant lookup item through data proxies.
' GetItemAsync by ID records the dependants mask and returns early when UpdateRequiredAsync
' reports no update is needed. It loads lookups only when no parent collection is set, then
' fetches the model and turns a missing model into a failed reply. On success it stores the model,
' runs linked-table loading and the after-load hook, and clears Modified. EnsureItemLoadedAsync
' fetches only when no model is held yet.
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    Public Async Function EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync() As System.Threading.Tasks.Task

        ' With no applicant selected there is nothing to look up, so the current lookup view model
        ' stays as it is.
        If TuitionApplicant Is Nothing Then Exit Function
        Dim replyContext = Await (New TuitionApplicantProxy(Me.UseMaster)).TuitionApplicantLookupItemAsync(TuitionApplicant.Value)
        ' A null or unsuccessful reply also leaves the existing lookup untouched.
        If replyContext IsNot Nothing AndAlso replyContext.Success Then
            TuitionApplicant_TuitionApplicantLK = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = replyContext.Model}
        End If

    End Function
    Public Async Function EnsureItemLoadedAsync() As Threading.Tasks.Task(Of ServerReplyContext)

        ' Any held model counts as loaded, so this returns a new reply without a server call.
        If ItemModel IsNot Nothing Then
            Return New ServerReplyContext
        End If

        Return Await GetItemAsync()

    End Function
#Region "Tables"

    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of ServerReplyContext)
        Return Await GetItemAsync(RemissionEvidence, IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Threading.Tasks.Task(Of ServerReplyContext)

        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is needed, the current ItemModel and Modified flag are kept.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim replyContext As ServerModelReplyContext(Of RemissionEvidenceModel) = Await New RemissionEvidenceProxy(Me.UseMaster, False).GetRemissionEvidenceModelAsync(ID)

        If replyContext.Success Then
            ' A successful call that finds no record is reported as a failure naming the requested
            ' ID.
            If replyContext.Model Is Nothing Then
                replyContext.ResultInformation = ""
                replyContext.Success = False
                replyContext.ErrorContext = New ErrorContext(String.Format("RemissionEvidence with ID {0} not found", ID), "", "")
                Return replyContext.ToServerReplyContext
            Else
                Me.ItemModel = replyContext.Model

                Dim lkReplyContext As ServerReplyContext = Await LoadLinkedTablesAsync()

                Await AfterGetItemAsync()

                ' Modified is cleared after the hooks, so changes they make do not mark the item
                ' as edited.
                Me.Modified = False

            End If
        End If

        Return replyContext.ToServerReplyContext

    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        Return Await Threading.Tasks.Task.FromResult(New ServerReplyContext)
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        Return Await Threading.Tasks.Task.FromResult(New ServerReplyContext)
    End Function

#End Region

End Class
