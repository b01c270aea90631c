Imports System.Windows.Controls
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.WPF

''' <summary>
''' Interaction logic for LKMediaItemView.xaml
''' </summary>
Partial Public Class LKMediaItemView
    Inherits LKBaseView

    ''' <summary>
    ''' Named controls such as lkListBox stay Nothing until InitializeComponent has run.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
