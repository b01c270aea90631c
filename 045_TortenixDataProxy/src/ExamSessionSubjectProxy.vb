' Wraps the server's ExamSessionSubject endpoints in typed async calls. Each read builds a query
' string and passes it, with a route, to the inherited GetAsync or GetListAsync helper. Each write
' goes through UpdateAsync or UpdateListAsync, and the models' change flags are cleared with
' AcceptAllChanges only after the reply reports success, so a failed save leaves them marked as
' changed. UseMaster is passed through unchanged on every call.
Imports System.Collections.Generic
Imports System.Linq
Imports Tortenix.Models
Imports Tortenix.Core

Public Class ExamSessionSubjectProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    Public Sub New(APIKey As String)
        ' Sets the inherited APIKey property; the parameterless constructor leaves it untouched.
        Me.APIKey = APIKey
    End Sub

    'Get
    Public Async Function GetExamSessionSubjectListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
        ' String.Format writes the Boolean as True or False, so a call with True, 20 and 10 gives
        ' IncludeArchive=True&Offset=20&Take=10.
        Dim Parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject/GetExamSessionSubjectListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionSubjectAsync(ExamSessionSubject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamSessionSubjectModel))
        Dim Parameters = String.Format("ExamSessionSubject={0}", ExamSessionSubject)
        ' The single-item read uses the bare ExamSessionSubject route, while the list reads append
        ' the method name to it.
        Return Await GetAsync(Of ExamSessionSubjectModel)("ExamSessionSubject", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionSubjectByExamSessionAsync(ExamSession As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
        Dim Parameters = String.Format("ExamSession={0}", ExamSession)
        Return Await GetListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject/GetExamSessionSubjectByExamSessionAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetExamSessionSubjectBySubjectAsync(Subject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
        Dim Parameters = String.Format("Subject={0}", Subject)
        Return Await GetListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject/GetExamSessionSubjectBySubjectAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    'Get

    'Update
    Public Async Function UpdateExamSessionSubjectAsync(ExamSessionSubjectModel As ExamSessionSubjectModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ctx = Await UpdateAsync(Of ExamSessionSubjectModel)("ExamSessionSubject", ExamSessionSubjectModel, UseMaster).ConfigureAwait(False)
        If ctx.Success Then
            ExamSessionSubjectModel.AcceptAllChanges()
        End If
        Return ctx
    End Function

    Public Async Function UpdateExamSessionSubjectListAsync(ExamSessionSubjectModels As List(Of ExamSessionSubjectModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ExamSessionSubjectModels.Count > 0 Then
            ' Unchanged rows are filtered out, so only added, modified or deleted rows are sent;
            ' if none have changes, an empty list is still passed on.
            Dim lstModified As List(Of ExamSessionSubjectModel) = ExamSessionSubjectModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
            Dim ctx = Await UpdateListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject", lstModified, UseMaster).ConfigureAwait(False)
            If ctx.Success Then
                ' Only the rows that were sent have their changes accepted.
                For Each m In lstModified
                    m.AcceptAllChanges()
                Next
            End If
            Return ctx
        End If
        ' An empty input list makes no server call and returns a new ServerReplyContext with that
        ' type's default values.
        Return New ServerReplyContext()
    End Function
    'Update
End Class
