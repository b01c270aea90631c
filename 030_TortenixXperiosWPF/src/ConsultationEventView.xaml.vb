Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for ConsultationEventView.xaml
''' </summary>
Public Class ConsultationEventView
    Inherits UserControlBaseView
End Class
