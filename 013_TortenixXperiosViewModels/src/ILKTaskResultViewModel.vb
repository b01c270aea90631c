' View-model contract over a settable LKTaskResultModel, exposing descriptions and Boolean
' switches for delivery, teacher pay, customer charge, makeup and online availability. It also
' gives a colour string and a nullable register key.
Imports Tortenix.Xperios.Models
Public Interface ILKTaskResultViewModel
    Inherits ILKBaseViewModel


    Property LKTaskResultModel As LKTaskResultModel

    ReadOnly Property TaskResultDsc As String
    ReadOnly Property TaskResultFullDsc As String
    ReadOnly Property MarkAsDelivered As Boolean
    ReadOnly Property PayTeacher As Boolean
    ReadOnly Property ChargeCustomer As Boolean
    ReadOnly Property MakeupRequired As Boolean
    ReadOnly Property ColourHex As String
    ReadOnly Property AvailableOnline As Boolean
    ReadOnly Property RegisterKey As Guid?

End Interface
