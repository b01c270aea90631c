Imports System.Windows
Imports Tortenix.Core.WPF
Public Class IssueView
    Inherits UserControlBaseView
    ''' <summary>
    ''' All four row checkboxes are Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
