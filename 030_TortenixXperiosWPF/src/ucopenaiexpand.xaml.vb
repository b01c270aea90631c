' Modal window that ucOpenAI fills with the latest chat reply through txtChat before calling
' ShowDialog.
Imports System.Windows

Partial Public Class ucOpenAIExpand
    Inherits Window

    ''' <summary>
    ''' InitializeComponent has to run here so txtChat exists before the caller assigns its Text.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
