Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Markup holds a Tab0_Col0 grid with five option checkboxes across six rows.
''' </summary>
Public Class IssueView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
