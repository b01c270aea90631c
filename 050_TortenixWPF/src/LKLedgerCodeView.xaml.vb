Imports System.Windows.Controls
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.WPF

''' <summary>
''' Interaction logic for LKLedgerCodeView.xaml
''' </summary>
Partial Public Class LKLedgerCodeView
    Inherits LKBaseView

    ''' <summary>
    ''' Builds the three-row grid; only the list row stretches with the window.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
