' Holds one issue-area record, a Guid key and a description, and exposes them to the record-card
' base as RecordUniqueID and RecordTypeDsc, with the table tblIssueArea.
Imports System.Runtime.Serialization

Public Class IssueAreaModel : Inherits Xperios.Core.RecordCardBaseModel

	Public Sub New()
		MyBase.new()
		IssueArea = Guid.NewGuid
		' Starting from an empty string rather than Nothing means RecordTypeDsc returns an empty
		' string on a new record.
		IssueAreaDsc = ""
		Archive = False
	End Sub

#Region "Properties"

	<DataMember()>
	Public Property IssueArea As Guid
	<DataMember()>
	Public Property IssueAreaDsc As String

#End Region

#Region "Parent Mapping - RecordCardBaseModel"

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return IssueAreaDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblIssueArea"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return IssueArea
		End Get
	End Property

#End Region

End Class
