Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Only the Tab0 grid sits under the View; the search box is outside it.
''' </summary>
Public Class LibraryItemView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
