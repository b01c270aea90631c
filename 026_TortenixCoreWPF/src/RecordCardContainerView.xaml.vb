' Hosts a supplied record card view in RecordCardContentControl and exposes tooltip texts looked
' up through CoreViewModel with English defaults.
Imports System.Windows.Controls

Public Class RecordCardContainerView
    Inherits DisplayPanelChildBaseView

    ''' <summary>
    ''' Object-typed, so GetTextString binds late; set it before reading either tooltip.
    ''' </summary>
    Public Property CoreViewModel As Object

    Public Sub SetContent(RecordCardView As UserControl)
        RecordCardContentControl.Content = RecordCardView
    End Sub

    Public ReadOnly Property Help_ToolTip As String
        Get
            Return CoreViewModel.GetTextString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property

    Public ReadOnly Property GetAssistance_ToolTip As String
        Get
            Return CoreViewModel.GetTextString("GetAssistance_ToolTip", "Get Assistance")
        End Get
    End Property



End Class
