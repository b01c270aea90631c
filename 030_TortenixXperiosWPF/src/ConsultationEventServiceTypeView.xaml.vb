Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Tortenix.Xperios.Client.Common.Views

''' <summary>
''' Interaction logic for ConsultationEventServiceTypeView.xaml
''' </summary>
Public Class ConsultationEventServiceTypeView
    Inherits UserControlBaseView
End Class
