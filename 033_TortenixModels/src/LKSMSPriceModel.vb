Imports Tortenix.Core

''' <summary>
''' Lookup row of SMSPrice as the data proxy's local table holds it; the field names match
''' syncSMSPriceModel.
''' </summary>
Public Class LKSMSPriceModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property SMSPrice As Guid

    Public Property SMSPriceDsc As String

    Public Property NoOfTexts As Integer

    Public Property Price As Decimal

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return SMSPrice
        End Get
    End Property

End Class
