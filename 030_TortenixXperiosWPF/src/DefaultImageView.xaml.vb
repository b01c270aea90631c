Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for DefaultImageView.xaml
''' </summary>
Public Class DefaultImageView
    Inherits UserControlBaseView
End Class
