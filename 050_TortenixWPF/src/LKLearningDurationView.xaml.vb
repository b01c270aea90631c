Imports System.Windows.Controls
Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.WPF

''' <summary>
''' Interaction logic for LKLearningDurationView.xaml
''' </summary>
Partial Public Class LKLearningDurationView
    Inherits LKBaseView

    ''' <summary>
    ''' Builds the XAML grid; the search box and filter area size to content, the list fills the
    ''' rest.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
