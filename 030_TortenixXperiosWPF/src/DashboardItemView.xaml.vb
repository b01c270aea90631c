Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for DashboardItemView.xaml
''' </summary>
Public Class DashboardItemView
    Inherits UserControlBaseView
End Class
