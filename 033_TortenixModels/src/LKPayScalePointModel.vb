''' <summary>
''' Holds one pay-scale point row: its Guid key, the pay scale it belongs to, an effective date and
''' twelve Single amounts numbered 01 to 12. It meets ILKRowBaseModel through a settable Archive
''' flag and a read-only ID that returns PayScalePoint. Changing PayScalePoint therefore changes ID,
''' and ID cannot be set on its own.
''' </summary>
Public Class LKPayScalePointModel
    Inherits Tortenix.Xperios.Core.BaseModel
    Implements ILKRowBaseModel

    Public Property PayScalePoint As Guid
    Public Property PayScale As Guid
    Public Property EffectiveDate As Date
    Public Property PayScale01Amt As Single
    Public Property PayScale02Amt As Single
    Public Property PayScale03Amt As Single
    Public Property PayScale04Amt As Single
    Public Property PayScale05Amt As Single
    Public Property PayScale06Amt As Single
    Public Property PayScale07Amt As Single
    Public Property PayScale08Amt As Single
    Public Property PayScale09Amt As Single
    Public Property PayScale10Amt As Single
    Public Property PayScale11Amt As Single
    Public Property PayScale12Amt As Single
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.PayScalePoint
        End Get
    End Property
End Class
