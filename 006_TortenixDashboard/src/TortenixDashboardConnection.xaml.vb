' Hides the connection message in this user control when the host calls ClearConnectionMessage,
' and reports any failure through the shared error dialog.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Effects
Imports Tortenix.CoreV4

Public Partial Class TortenixDashboardConnection
    Inherits UserControl

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Friend Sub ClearConnectionMessage()

        Try
            ' If no element has this name, FindName gives Nothing and the next line throws, which
            ' ends up in the Catch below.
            Dim txtConnecting As TextBlock = Me.FindName("txtConnecting")
            txtConnecting.Visibility = Visibility.Hidden

        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("Error : " & ex.Message, "TortenixDashboardConnection")
        End Try

    End Sub

End Class
