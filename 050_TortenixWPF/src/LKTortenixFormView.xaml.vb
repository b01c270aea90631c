Imports System.Windows.Controls
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.WPF

''' <summary>
''' Interaction logic for LKTortenixFormView.xaml
''' </summary>
Partial Public Class LKTortenixFormView
    Inherits LKBaseView

    ''' <summary>
    ''' Code using txtSearchText or AdditionalFilterArea must follow InitializeComponent, never
    ''' precede it.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
