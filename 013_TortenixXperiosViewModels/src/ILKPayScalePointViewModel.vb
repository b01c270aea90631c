' Exposes one pay scale point over a settable LKPayScalePointModel. It holds a required PayScale
' Guid, an EffectiveDate, twelve Decimal amounts and a TravelAllowance.
Imports Tortenix.Xperios.Models
'''' <summary>
'''' View Model for LKPayScalePoint Models
'''' </summary>
Public Interface ILKPayScalePointViewModel
    Inherits ILKBaseViewModel

    Property LKPayScalePointModel As LKPayScalePointModel

    ReadOnly Property PayScale As Guid
    ReadOnly Property EffectiveDate As Date
    ''' <summary>
    ''' There are exactly twelve numbered amount slots, 01 to 12. Code that walks them must name
    ''' each member in turn, and a thirteenth needs a new member here.
    ''' </summary>
    ReadOnly Property PayScale01Amt As Decimal
    ReadOnly Property PayScale02Amt As Decimal
    ReadOnly Property PayScale03Amt As Decimal
    ReadOnly Property PayScale04Amt As Decimal
    ReadOnly Property PayScale05Amt As Decimal
    ReadOnly Property PayScale06Amt As Decimal
    ReadOnly Property PayScale07Amt As Decimal
    ReadOnly Property PayScale08Amt As Decimal
    ReadOnly Property PayScale09Amt As Decimal
    ReadOnly Property PayScale10Amt As Decimal
    ReadOnly Property PayScale11Amt As Decimal
    ReadOnly Property PayScale12Amt As Decimal

    ReadOnly Property TravelAllowance As Decimal

End Interface
