Imports System.Windows.Controls

Partial Public Class LKActivitySectionView
    Inherits LKBaseView

    ''' <summary>
    ''' Loads the XAML layout that creates the search box, filter slot and list.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
