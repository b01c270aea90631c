''' <summary>
''' Interaction logic for ucActivityRateCharge.xaml
''' </summary>
Public Class ucActivityRateCharge
    Inherits UserControlBaseView

End Class
