Imports System.Windows
Imports System.Windows.Controls
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels
Imports Infragistics.Windows.DataPresenter.Events
Imports Infragistics.Windows.DataPresenter
Imports Tortenix.Xperios.Models

''' <summary>
''' Interaction logic for LKQueryView.xaml
''' </summary>
Partial Public Class LKQueryView

#Region " Construction "

    ''' <summary>
    ''' The XAML root sets LKBaseView as base class; named controls stay Nothing until
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

End Class
