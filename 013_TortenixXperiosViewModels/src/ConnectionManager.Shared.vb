' Fetches the server's system maintenance date and time through ConnectionManagerProxy, copies it
' into the shared XperiosViewModel and sets the console maintenance text from it. A failed server
' reply is returned unchanged and leaves the view model untouched; on success a new
' ServerReplyContext is returned.
Imports System.Threading.Tasks

Imports Tortenix.Core
Imports Tortenix.Core.Database
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Core.ViewModels

Public Class ConnectionManager


#Region "Check Connection"

    Public Async Function CheckSystemMaintenanceModeAsync() As Task(Of ServerReplyContext)

        Dim MaintDateTime As DateTime = Nothing

        'REM Get Maintenance System Mode
        Using Proxy As New ConnectionManagerProxy
            Dim Reply As ServerObjectReplyContext(Of DateTime?) = Await Proxy.GetMaintenanceModeDateTimeAsync()
            If (Not Reply.Success) Then
                Return Reply
            Else
                ' A null reply becomes DateTime's default value, which VB's Nothing equals, so no
                ' date reads as no maintenance.
                MaintDateTime = Reply.ReplyObject.GetValueOrDefault()
            End If
        End Using

        'REM Set Maintenance DateTime ViewModel 
        If (Not XperiosViewModel.SystemMaintenanceDateTime = MaintDateTime) Then
            XperiosViewModel.SystemMaintenanceDateTime = MaintDateTime

            'REM Display Maintenance Text, if set
            If (XperiosViewModel.SystemMaintenanceDateTime = Nothing) Then
                XperiosViewModel.ConsoleViewModel.SystemMaintenanceMode = ""
            Else
                XperiosViewModel.ConsoleViewModel.SystemMaintenanceMode = "| System Maintenance = " & XperiosViewModel.SystemMaintenanceDateTime.ToString
            End If

        End If

        Return New ServerReplyContext

    End Function

#End Region

End Class
