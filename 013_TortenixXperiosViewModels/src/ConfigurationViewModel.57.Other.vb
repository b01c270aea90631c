Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Enums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class ConfigurationViewModel
            lServerReply = Await GetFeesAndFundingAsync()
    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        HTMLSave = True
        Dim lServerReply As ServerReplyContext = Await GetHTMLAsync()

        Return lServerReply
    End Function
        If lServerReply.Success Then

            lServerReply = Await GetFinanceInfoAsync()

            ' A finance reload failure returns at once, skipping the configuration reload, menu
            ' refresh, language save and cache refresh.
            If Not lServerReply.Success Then
                Return lServerReply
            End If

        End If
        ' Reached only after every local check passes.
        Return Await ValidateSettingsAsync()

End Class
