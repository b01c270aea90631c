#Region "Imports"


Imports Tortenix.Core
Imports Tortenix.Core.API
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.Implementation
Imports Tortenix.Core.Services
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Imports System.Net.Mail

#End Region

Partial Public Class DLAdjustmentViewModel

    Public Overrides Async Function ExecuteCommandAsync(pCommand As Object) As Task(Of CommandReplyContext)

        Dim lCommandReply = Await MyBase.ExecuteCommandAsync(pCommand)

        ' The base class gets the first chance at every command. Only commands it does not
        ' process reach Reject and Authorise.
        If lCommandReply.CommandProcessed Then Return lCommandReply

        Select Case CStr(pCommand)
            Case "Reject"
                lCommandReply = Await Me.RejectAuthoriseCreditAsync()
            Case "Authorise"
                lCommandReply = Await Me.AuthoriseCreditAsync()
            Case Else
                lCommandReply = Await MyBase.ExecuteCommandAsync(pCommand)
        End Select

        Return lCommandReply

    End Function

End Class
