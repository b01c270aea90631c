' Carries a form item's ordering, labels, numeric bounds, character limits and validation text,
' each as a data contract member so serialization includes it.
Imports Tortenix.Core

''' <summary>
''' Sync shape of one field on a custom form. TortenixForm links the field to its parent form.
''' </summary>
Public Class syncTortenixFormItemModel
	Inherits BaseModel

	<Runtime.Serialization.DataMember()>
	Public Property TortenixFormItem() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property TortenixForm() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property TortenixFormItemType() As Byte

	''' <summary>
	''' As a Byte, the position cannot exceed 255.
	''' </summary>
	<Runtime.Serialization.DataMember()>
	Public Property SequenceNo() As Byte

	<Runtime.Serialization.DataMember()>
	Public Property Label() As String

	<Runtime.Serialization.DataMember()>
	Public Property SubLabel() As String

	''' <summary>
	''' Integer bounds; this class stores them without comparing MinValue against MaxValue.
	''' </summary>
	<Runtime.Serialization.DataMember()>
	Public Property MinValue() As Integer

	<Runtime.Serialization.DataMember()>
	Public Property MaxValue() As Integer

	''' <summary>
	''' The regex and the formula travel as plain strings and are not evaluated here.
	''' </summary>
	<Runtime.Serialization.DataMember()>
	Public Property ValidRegex() As String

	<Runtime.Serialization.DataMember()>
	Public Property ValidFormula() As String

	<Runtime.Serialization.DataMember()>
	Public Property MaxChar() As Integer

	<Runtime.Serialization.DataMember()>
	Public Property MinChar() As Integer

End Class
