' Serializable base row for a transaction line, keyed by TransID and TransLineNo, with narrative
' text.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()> Partial Public Class dtoTransLineBase
	Inherits DataObjectRowBase

	Private m_TransID As System.Guid
	<DataMember()> Public Property TransID() As System.Guid
		Get
			Return m_TransID
		End Get
		Set(ByVal value As System.Guid)
			' Each setter goes through the inherited SetDataValue with the property name, backing
			' field and new value, instead of assigning the field directly.
			SetDataValue(Of System.Guid)("TransID", m_TransID, value)
		End Set
	End Property

	Private m_TransLineNo As Short
	''' <summary>
	''' Short holds at most 32767, which caps how high a line number can go.
	''' </summary>
	<DataMember()> Public Property TransLineNo() As Short
		Get
			Return m_TransLineNo
		End Get
		Set(ByVal value As Short)
			SetDataValue(Of Short)("TransLineNo", m_TransLineNo, value)
		End Set
	End Property

	Private m_Narrative As String
	<DataMember()> Public Property Narrative() As String
		Get
			Return m_Narrative
		End Get
		Set(ByVal value As String)
			SetDataValue(Of String)("Narrative", m_Narrative, value)
		End Set
	End Property


End Class
