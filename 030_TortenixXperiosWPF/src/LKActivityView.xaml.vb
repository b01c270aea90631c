Imports System.Windows.Controls

Partial Public Class LKActivityView
    Inherits LKBaseView

    ''' <summary>
    ''' Setup touching lkListBox or txtSearchText must come after InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
