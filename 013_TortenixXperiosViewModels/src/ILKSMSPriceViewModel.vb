' Declares a read-only view of an SMS price band over an LKSMSPriceModel.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKSMSPriceViewModel
    Inherits ILKBaseViewModel

    Property LKSMSPriceModel As LKSMSPriceModel

    ReadOnly Property SMSPriceDsc As String
    ReadOnly Property NoOfTexts As Integer
    ''' <summary>
    ''' Decimal, paired with an Integer count of texts.
    ''' </summary>
    ReadOnly Property Price As Decimal

End Interface
