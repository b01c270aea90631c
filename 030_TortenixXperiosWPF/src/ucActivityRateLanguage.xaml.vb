''' <summary>
''' Interaction logic for ucActivityRateLanguage.xaml
''' </summary>

Public Class ucActivityRateLanguage
    Inherits UserControlBaseView



End Class
