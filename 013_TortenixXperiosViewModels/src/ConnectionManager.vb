' Asks the server for the maintenance date and copies it into shared view-model state, rewriting
' the console's maintenance label only when the value changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class ConnectionManager
  Public Async Function CheckSystemMaintenanceModeAsync() As Task(Of ServerReplyContext)

    Dim _DateTime As Date = Nothing

    Using ConnectionManagerProxy As New ConnectionManagerProxy
      Dim ReplyContext = Await ConnectionManagerProxy.GetMaintenanceModeDateTimeAsync
      If ReplyContext.Success Then
        _DateTime = ReplyContext.ReplyObject.GetValueOrDefault()
      Else
        ' On failure the server's reply is returned as it is, and no shared state is touched.
        Return ReplyContext
      End If
    End Using

    If XperiosViewModel.SystemMaintenanceDateTime <> _DateTime Then
      XperiosViewModel.SystemMaintenanceDateTime = _DateTime
      ' A missing date arrives as the default Date from GetValueOrDefault, and that value clears
      ' the label.
      If XperiosViewModel.SystemMaintenanceDateTime = Nothing Then
        XperiosViewModel.ConsoleViewModel.SystemMaintenanceMode = ""
      Else
        XperiosViewModel.ConsoleViewModel.SystemMaintenanceMode = "| System Maintenance = " & XperiosViewModel.SystemMaintenanceDateTime.ToString
      End If
    End If

    Return New ServerReplyContext

  End Function
End Class
