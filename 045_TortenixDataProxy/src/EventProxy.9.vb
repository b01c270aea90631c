' Computes the next numeric event code from the local SQLite database and returns it, or error
' details, in a reply context.
Imports System.Transactions
Imports Microsoft.Data.Sqlite

''' <summary>
''' Events Interface.
''' </summary>
''' <remarks></remarks>
Partial Public Class EventProxy
	Inherits TortenixBaseProxy

       Public Async Function EventNextCodeAsync() As Task(Of Xperios.Core.ServerReplyContext)
           Dim context As New Xperios.Core.ServerReplyContext
           ' Takes the highest number before the first hyphen in EventCode and adds one:
           ' "1000042-A" gives 1000043; with no hyphenated codes, ifnull supplies 1000000, giving
           ' 1000001.
           Dim cmd As New SqliteCommand("select ifnull(max(Cast(substr(EventCode,1,instr(EventCode,'-')-1) as decimal)),1000000)+1 from tblEvent where EventCode like '%-%'", LocalDatabase.LocalDatabaseConnection)
           '
           ' Set the command's type to be text.
           '
           Try
               cmd.CommandType = CommandType.Text
               Dim code As Integer = Await cmd.ExecuteScalarAsync
               context.ResultInformation = code
           Catch ex As Exception
               context.Success = False
               context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
               ' Attaches the command text so the failing SQL can be inspected.
               context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
           Finally
               ' Only the command is disposed; the shared connection is left to its owner.
               cmd.Dispose()
           End Try

           Return context
       End Function

End Class
