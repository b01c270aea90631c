Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Markup's Tab0_Col0 grid is 1100 wide, against 400 on the sibling screens.
''' </summary>
Public Class MessageContentTemplateView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
