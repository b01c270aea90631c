Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSLA data table
''' </summary>
Public Class LKSLAModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the sla described by the current properties
	''' </summary>
	<DataMember>
	Public Property SLA As Guid
	''' <summary>
	''' The GUID of the current sla's contact
	''' </summary>
	<DataMember>
	Public Property ContactID As Guid
	''' <summary>
	''' The GUID of the current sla's academic year
	''' </summary>
	<DataMember>
	Public Property AcademicYear As Guid
	''' <summary>
	''' The date the agreement was first made
	''' </summary>
	<DataMember>
	Public Property AgreementDate As DateTime
	''' <summary>
	''' The date the agreement was signed
	''' </summary>
	<DataMember>
	Public Property AgreementSigned As DateTime?
	''' <summary>
	''' The GUID of the user who signed the agreement
	''' </summary>
	<DataMember>
	Public Property SignedBy As Guid?
	''' <summary>
	''' The PO Number that was assigned to the current agreement
	''' </summary>
	<DataMember>
	Public Property PONumber As String
	''' <summary>
	''' The current status of the agreement
	''' </summary>
	<DataMember>
	Public Property Status As String
	''' <summary>
	''' Follow up email notification for the current agreement
	''' </summary>
	<DataMember>
	Public Property LastEmailNotification As DateTime?
	''' <summary>
	''' Deprecated property, left here for read reasons
	''' </summary>
	<DataMember>
	Public Property ContactName As String
#End Region

#Region "ILKRowBaseModel Properties"
	''' <summary>
	''' Indicates that the record has been archive and is no longer in use
	''' </summary>
	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive
	''' <summary>
	''' Property name for the primary key property
	''' </summary>    
	Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
		Get
			' ID returns SLA, the agreement's own key. ContactID, AcademicYear and SignedBy are
			' references to other records. ID has no setter, so it always tracks SLA, and
			' reassigning SLA changes the key the record is found by. The deprecated ContactName
			' still carries DataMember, so it stays in the serialized form.
			Return SLA
		End Get
	End Property
#End Region
End Class
