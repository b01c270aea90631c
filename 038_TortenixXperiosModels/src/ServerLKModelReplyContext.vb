' Adds a typed Model payload to the inherited server reply, serialized through the data contract.
Imports Tortenix.Core
Imports System.Runtime.Serialization

<DataContract()>
Public Class ServerLKModelReplyContext(Of T As ILKRowBaseModel)
	Inherits ServerReplyContext

#Region " Properties "

	Private _Model As T
	''' <summary>
	''' The serializer reads and writes the model through this property, not the private field.
	''' </summary>
	<DataMember()>
	Public Property Model() As T
		Get
			Return _Model
		End Get
		Set(ByVal value As T)
			_Model = value
		End Set
	End Property

#End Region

End Class
