' Hosts a record card view in its content control and supplies tooltip texts looked up by key
' through CoreViewModel, with built-in defaults.
Imports System.Windows.Controls

Public Class RecordCardContainerView
    Inherits DisplayPanelChildBaseView


    ''' <summary>
    ''' The property is untyped, so GetTextString is late-bound, and it must be set before either
    ''' tooltip is read.
    ''' </summary>
    Property CoreViewModel

    Public Sub New()
        InitializeComponent()

    End Sub
    Public Sub SetContent(RecordCardView As UserControl)
        RecordCardContentControl.Content = RecordCardView
    End Sub
    Public ReadOnly Property Help_ToolTip() As String
        Get
            Return CoreViewModel.GetTextString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property

    Public ReadOnly Property GetAssistance_ToolTip() As String
        Get
            Return CoreViewModel.GetTextString("GetAssistance_ToolTip", "Get Assistance")
        End Get
    End Property
End Class
