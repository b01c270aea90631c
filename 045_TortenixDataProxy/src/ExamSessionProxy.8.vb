' Returns the next exam session number, one above the largest numeric prefix of existing codes, in
' a reply context.
Imports System.Transactions
Imports Tortenix
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Partial Public Class ExamSessionProxy
    Inherits TortenixBaseProxy

    Public Async Function ExamSessionNextCodeAsync() As Task(Of Xperios.Core.ServerReplyContext)
        Dim scx As New Xperios.Core.ServerReplyContext
        ' Only codes containing a hyphen count, and the text before the first hyphen is compared
        ' as a number, e.g. "1000005-A" gives 1000006, while no such codes gives 1000001.
        Dim sql2 = "select ifnull(max(Cast(substr(ExamSessionCode,1,instr(ExamSessionCode,'-')-1) as decimal)),1000000)+1 from tblExamSession where ExamSessionCode like '%-%'"
        Dim cmd = New SqliteCommand(sql2, LocalDatabase.LocalDatabaseConnection)
        Try

            cmd.CommandType = System.Data.CommandType.Text
            Dim nextCode As Integer = Await cmd.ExecuteScalarAsync

            scx.ResultInformation = nextCode

            Return scx
        Catch ex As Exception

            scx.Success = False
            scx.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            scx.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
            Return scx
        Finally
            ' Only the command is disposed, because the connection belongs to LocalDatabase.
            cmd.Dispose()
        End Try

    End Function

End Class
