Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for DepartmentView.xaml
''' </summary>
Public Class DepartmentView
    Inherits UserControlBaseView
End Class
