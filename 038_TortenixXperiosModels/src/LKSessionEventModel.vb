Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSessionEvent data table
''' </summary>
Public Class LKSessionEventModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the session event
	''' </summary>
	<DataMember>
	Public Property SessionEvent As Guid
	''' <summary>
	''' The GUID of the session the event is assigned to
	''' </summary>
	<DataMember>
	Public Property SessionID As Guid
	''' <summary>
	''' The date and time of the session event
	''' </summary>
	<DataMember>
	Public Property DateTimeStamp As DateTime
	''' <summary>
	''' The event data stored in json
	''' </summary>
	<DataMember>
	Public Property EventJson As String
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
			' ID returns SessionEvent, the event's own key, not SessionID, which points at the
			' parent session. ID has no setter and stores nothing, so it always follows
			' SessionEvent and changes whenever SessionEvent is reassigned.
			Return SessionEvent
		End Get
	End Property
#End Region
End Class
