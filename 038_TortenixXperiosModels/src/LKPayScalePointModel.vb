' Holds one pay scale point row: its own Guid key, the Guid of the pay scale it belongs to, an
' effective date, twelve numbered decimal amounts and a travel allowance. It fits the
' ILKRowBaseModel contract by mapping ID to the PayScalePoint key and adding an Archive flag.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKPayScalePointModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties with Integrated Browsable Attributes"
	<DataMember>
	Public Property PayScalePoint As Guid

	<DataMember>
	Public Property PayScale As Guid

	<DataMember>
	Public Property EffectiveDate As Date

	<DataMember>
	Public Property PayScale01Amt As Decimal

	<DataMember>
	Public Property PayScale02Amt As Decimal

	<DataMember>
	Public Property PayScale03Amt As Decimal

	<DataMember>
	Public Property PayScale04Amt As Decimal

	<DataMember>
	Public Property PayScale05Amt As Decimal

	<DataMember>
	Public Property PayScale06Amt As Decimal

	<DataMember>
	Public Property PayScale07Amt As Decimal

	<DataMember>
	Public Property PayScale08Amt As Decimal

	<DataMember>
	Public Property PayScale09Amt As Decimal

	<DataMember>
	Public Property PayScale10Amt As Decimal

	<DataMember>
	Public Property PayScale11Amt As Decimal

	<DataMember>
	Public Property PayScale12Amt As Decimal

	<DataMember>
	Public Property TravelAllowance As Decimal

	''' <summary>
	''' Required by ILKRowBaseModel and, unlike the data properties above, not marked DataMember.
	''' </summary>
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' Has no storage or setter of its own and is read from PayScalePoint each time, so assigning
	''' PayScalePoint changes ID.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.PayScalePoint
		End Get
	End Property

#End Region

End Class
