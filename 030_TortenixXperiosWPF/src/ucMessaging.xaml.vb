' Code-behind for a messaging user control. It exposes its DataContext typed as a
' CommunicationsViewModel.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Core.WPF
Imports Tortenix.Xperios.ViewModels

Public Class ucMessaging
    Inherits Tortenix.Core.WPF.UserControlBaseView
    Private Const VideoCallContainerId As String = "videoCallContainer"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Nothing when DataContext is unset or another type, because TryCast returns Nothing instead
    ''' of throwing.
    ''' </summary>
    Private ReadOnly Property ViewModel As CommunicationsViewModel
        Get
            Return TryCast(Me.DataContext, CommunicationsViewModel)
        End Get
    End Property

End Class
