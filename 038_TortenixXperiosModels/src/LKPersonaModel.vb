' Holds one persona lookup row, with a Guid key and short and full description text. It meets
' ILKRowBaseModel by returning that key as ID and adding an Archive flag.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKPersonaModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties with Integrated Browsable Attributes"
	<DataMember>
	Public Property Persona As Guid

	<DataMember>
	Public Property PersonaDsc As String

	<DataMember>
	Public Property PersonaFullDsc As String

	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.Persona
		End Get
	End Property

#End Region

End Class
