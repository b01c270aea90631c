' Handles the "Post" command for an invoice line after the base view model has declined the
' command. Posting first asks OKToSaveAsync for approval, then hands this line to PostAction; a
' failed check is returned as the command's reply. Any other command string is reported back as
' not processed.
Imports Tortenix.Xperios.ClassExtensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.ClientSystemMessageContext
Imports Tortenix.Xperios.Core.ServerSystemMessageContext
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.DLInvoiceLineStorageModel

Partial Public Class DLInvoiceLineViewModel

#Region "Command Handling"

    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
        ' The base class gets the first chance at every command, so a command it handles never
        ' reaches the Post case below.
        Dim CommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If CommandReply.CommandProcessed Then
            Return CommandReply

        End If

        Select Case CStr(Param)
            Case "Post"
                Dim SaveReply As ServerReplyContext = Await OKToSaveAsync()
                If SaveReply.Success Then
                    ' PostAction receives this view model itself and runs only after the save
                    ' check succeeds.
                    PostAction.Invoke(Me)
                    Return New CommandReplyContext(True)

                Else
                    ' The save failure is turned into the command reply, so the caller still
                    ' learns that the command was handled.
                    Return SaveReply.ToCommandReplyContext(True)

                End If

            Case Else
                Return New CommandReplyContext(False)

        End Select

    End Function

#End Region '/Command Handling

End Class
