' Gives typed async access to teacher contract year allowance records. Each call builds an
' endpoint path and a query string and passes both to the inherited GetAsync, GetListAsync,
' UpdateAsync and UpdateListAsync helpers. Read methods return the base proxy's reply context
' unchanged. The update methods clear the models' change tracking only after the server reports
' success, so a failed save leaves the edits marked as pending. UseMaster is passed straight
' through to the base helpers.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Public Class TeacherContractYearAllowanceProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The parameterless base constructor still runs implicitly before APIKey is assigned.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    Public Overloads Async Function GetTeacherContractYearAllowanceListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractYearAllowanceModel))

        ' Booleans and integers use their default formatting, so True, 0 and 50 give
        ' IncludeArchive=True&Offset=0&Take=50.
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Return Await GetListAsync(Of TeacherContractYearAllowanceModel)("TeacherContractYearAllowance/GetTeacherContractYearAllowanceListAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Overloads Async Function GetTeacherContractYearAllowanceAsync(Allowance As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of TeacherContractYearAllowanceModel))

        Dim Parameters As String = $"Allowance={Allowance}"

        ' Unlike the list lookups, the single-record fetch passes only the resource name as its
        ' path.
        Return Await GetAsync(Of TeacherContractYearAllowanceModel)("TeacherContractYearAllowance", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Overloads Async Function GetTeacherContractYearAllowanceByTeacherContractYearAsync(TeacherContractYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractYearAllowanceModel))

        Dim Parameters As String = $"TeacherContractYear={TeacherContractYear}"

        Return Await GetListAsync(Of TeacherContractYearAllowanceModel)("TeacherContractYearAllowance/GetTeacherContractYearAllowanceByTeacherContractYearAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Overloads Async Function GetTeacherContractYearAllowanceByAllowanceAsync(Allowance As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractYearAllowanceModel))

        Dim Parameters As String = $"Allowance={Allowance}"

        Return Await GetListAsync(Of TeacherContractYearAllowanceModel)("TeacherContractYearAllowance/GetTeacherContractYearAllowanceByAllowanceAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Overloads Async Function UpdateTeacherContractYearAllowanceAsync(TeacherContractYearAllowanceModel As TeacherContractYearAllowanceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim Reply As ServerReplyContext

        Reply = Await UpdateAsync(Of TeacherContractYearAllowanceModel)("TeacherContractYearAllowance", TeacherContractYearAllowanceModel, UseMaster).ConfigureAwait(False)

        If Reply.Success Then TeacherContractYearAllowanceModel.AcceptAllChanges()

        Return Reply

    End Function


    Public Overloads Async Function UpdateTeacherContractYearAllowanceListAsync(TeacherContractYearAllowanceModels As List(Of TeacherContractYearAllowanceModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        If TeacherContractYearAllowanceModels.Count > 0 Then

            Dim Reply As ServerReplyContext

            ' Only added, modified or deleted models are sent, so unchanged items add nothing to
            ' the request.
            Dim m = TeacherContractYearAllowanceModels.Where(Function(ff) ff.IsAddedOrModified() OrElse ff.IsDeleted()).ToList()

            Reply = Await UpdateListAsync(Of TeacherContractYearAllowanceModel)("TeacherContractYearAllowance", m, UseMaster).ConfigureAwait(False)

            If Reply.Success Then
                ' Changes are accepted on every model in the input list, including the unchanged
                ' ones that were filtered out of the request.
                For Each Item In TeacherContractYearAllowanceModels
                    Item.AcceptAllChanges()
                Next
            End If

            Return Reply

        End If

        ' An empty list makes no server call and returns a newly constructed reply.
        Return New ServerReplyContext()

    End Function

End Class
