Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSLARequestChangeEvent data table
''' </summary>
Public Class LKSLARequestChangeEventModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the current sla request change event
	''' </summary>
	<DataMember>
	Public Property SLARequestEvent As Guid
	''' <summary>
	''' The sla request change associated with the current record
	''' </summary>
	<DataMember>
	Public Property SLARequestChange As Guid
	''' <summary>
	''' The contact who created the event
	''' </summary>
	<DataMember>
	Public Property ContactID As Guid
	''' <summary>
	''' Type of event created (note/document/etc)
	''' </summary>
	<DataMember>
	Public Property EventType As String
	''' <summary>
	''' The date and time the event was created
	''' </summary>
	<DataMember>
	Public Property EventDateTime As DateTime
	''' <summary>
	''' The text/data stored in JSON of the event
	''' </summary>
	<DataMember>
	Public Property EventDetail As String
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
			' ID returns SLARequestEvent, not SLARequestChange, which names the parent request
			' change, so a lookup by ID finds a single event. The key changes only through
			' SLARequestEvent. EventDetail holds JSON text that this model does not parse.
			Return SLARequestEvent
		End Get
	End Property
#End Region
End Class
