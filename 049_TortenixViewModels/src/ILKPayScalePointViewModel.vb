' Specifies a view-model for one pay scale point: a settable LKPayScalePointModel, the Guid of its
' pay scale, an effective date and twelve numbered amounts. Callers read values through the
' read-only members and change them only by assigning a new model.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKPayScalePointViewModel
	Inherits ILKBaseViewModel

	Property LKPayScalePointModel As LKPayScalePointModel
       ReadOnly Property PayScale As Guid
       ReadOnly Property EffectiveDate As Date
       ''' <summary>
       ''' The amounts use Single rather than Decimal, so they carry binary floating-point rounding.
       ''' </summary>
       ReadOnly Property PayScale01Amt As Single
       ReadOnly Property PayScale02Amt As Single
       ReadOnly Property PayScale03Amt As Single
       ReadOnly Property PayScale04Amt As Single
       ReadOnly Property PayScale05Amt As Single
       ReadOnly Property PayScale06Amt As Single
       ReadOnly Property PayScale07Amt As Single
       ReadOnly Property PayScale08Amt As Single
       ReadOnly Property PayScale09Amt As Single
       ReadOnly Property PayScale10Amt As Single
       ReadOnly Property PayScale11Amt As Single
       ReadOnly Property PayScale12Amt As Single

   End Interface
