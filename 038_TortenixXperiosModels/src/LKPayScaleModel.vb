' Holds one pay scale row (its Guid key, description and archive flag) and exposes that key as the
' ID of ILKRowBaseModel.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKPayScaleModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties with Integrated Browsable Attributes"
	<DataMember>
	Public Property PayScale As Guid

	<DataMember>
	Public Property PayScaleDsc As String

	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' ID returns the PayScale key, which LKPayScalePointModel.PayScale also holds.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			' ID has no setter, so changing PayScale is the only way to change it.
			Return Me.PayScale
		End Get
	End Property

#End Region

End Class
