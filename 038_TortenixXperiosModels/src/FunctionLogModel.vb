' Holds one counter row that pairs a function key and an optional user key with a count, and each
' new instance gets a fresh Guid key.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class FunctionLogModel
	Inherits ListBaseModel


#Region " Properties "

	<DataMember()> Public Property FunctionLogID() As Guid
	<DataMember()> Public Property FunctionKey() As String

	<DataMember()> Public Property UserID() As Guid?
	<DataMember()> Public Property FunctionCount() As Integer

#End Region

	Public Sub New()
		FunctionLogID = Guid.NewGuid
		FunctionKey = ""
		UserID = Nothing
		FunctionCount = 0
	End Sub

End Class
