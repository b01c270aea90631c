Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Markup uses Details and Contacts tabs holding grids Tab0_Col0 and Tab1_Col0.
''' </summary>
Public Class MarketingListView
    Inherits UserControlBaseView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
