Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for CreditReasonView.xaml
''' </summary>
Public Class CreditReasonView
    Inherits UserControlBaseView
End Class
