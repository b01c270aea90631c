Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Markup names its seven-column grid Tab0, not Tab0_Col0, with one row.
''' </summary>
Public Class LeaveRequestInfoView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
