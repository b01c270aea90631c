' Holds one issue-classification record, a Guid key plus a description, mapped onto the
' record-card base's overrides with the table tblIssueClassification.
Imports System.Runtime.Serialization

Public Class IssueClassificationModel : Inherits Xperios.Core.RecordCardBaseModel

	Public Sub New()
		MyBase.new()
		IssueClassification = Guid.NewGuid
		IssueClassificationDsc = ""
		Archive = False
	End Sub

#Region "Properties"

	<DataMember()>
	Public Property IssueClassification As Guid
	<DataMember()>
	Public Property IssueClassificationDsc As String

#End Region

#Region "Parent Mapping - RecordCardBaseModel"

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return IssueClassificationDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblIssueClassification"
		End Get
	End Property

	''' <summary>
	''' Reads the key property directly, so reassigning IssueClassification after loading also
	''' changes the identity that the base reports.
	''' </summary>
	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return IssueClassification
		End Get
	End Property

#End Region

End Class
