Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for DisabilityView.xaml
''' </summary>
Public Class DisabilityView
    Inherits UserControlBaseView
End Class
