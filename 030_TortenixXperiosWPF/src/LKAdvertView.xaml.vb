Imports System.Windows.Controls

Public Class LKAdvertView
	Inherits LKBaseView

    ''' <summary>
    ''' InitializeComponent also creates ExtendedSearchArea, which sits between the search box and
    ''' filters.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
