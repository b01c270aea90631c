Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports Infragistics.Windows.DataPresenter.Events
Imports Infragistics.Windows.DataPresenter
Imports Tortenix.Xperios.Models

''' <summary>
''' Interaction logic for LKRemissionView.xaml
''' </summary>
Partial Public Class LKRemissionView

#Region " Construction "

    ''' <summary>
    ''' LKBaseView, set by the XAML root, is constructed before InitializeComponent creates the
    ''' named controls.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

End Class
