''' <summary>
''' Visible only within its assembly; construction simply calls InitializeComponent.
''' </summary>
Friend Class frmFindCheque
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
