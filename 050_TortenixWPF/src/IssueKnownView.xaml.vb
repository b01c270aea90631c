Imports System.Windows
Imports Tortenix.Core.WPF
Public Class IssueKnownView
    Inherits UserControlBaseView
    ''' <summary>
    ''' The DateExpected and DateResolved checkboxes are Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
