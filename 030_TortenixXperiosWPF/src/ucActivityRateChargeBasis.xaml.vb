''' <summary>
''' Interaction logic for ucActivityRateChargeBasis.xaml
''' </summary>
Public Class ucActivityRateChargeBasis
    Inherits UserControlBaseView



End Class
