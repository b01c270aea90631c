Imports System.Windows.Controls

Partial Public Class LKAreaView
    Inherits LKBaseView

    ''' <summary>
    ''' The rows are search box, filters, then a list that fills the remaining height.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
