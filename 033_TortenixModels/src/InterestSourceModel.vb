' Holds one interest-source record, a Guid key and a description, and hands both to the
' record-card base through its overrides, together with the fixed table name tblInterestSource.
Imports System.Runtime.Serialization

Public Class InterestSourceModel : Inherits Xperios.Core.RecordCardBaseModel

	Public Sub New()
		MyBase.new()
		' Each new instance gets its own key here, so RecordUniqueID is already non-empty before
		' any stored value is loaded.
		InterestSource = Guid.NewGuid
		InterestSourceDsc = ""
		Archive = False
	End Sub

#Region "Properties"
	<DataMember()>
	Public Property InterestSource As Guid
	<DataMember()>
	Public Property InterestSourceDsc As String
#End Region

#Region "Parent Mapping - RecordCardBaseModel"

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			Return InterestSourceDsc
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblInterestSource"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return InterestSource
		End Get
	End Property

#End Region

End Class
