Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSession data table
''' </summary>
Public Class LKSessionModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the session described by current properties
	''' </summary>
	<DataMember>
	Public Property SessionID As Guid
	''' <summary>
	''' The GUID of the user assigned to this session
	''' </summary>
	<DataMember>
	Public Property UserID As Guid
	''' <summary>
	''' The key of the menu item the session started from
	''' </summary>
	<DataMember>
	Public Property MenuItemKey As String
	''' <summary>
	''' The date and time the current session started
	''' </summary>
	<DataMember>
	Public Property StartDateTime As DateTime
	''' <summary>
	''' The date and time the current session ended
	''' </summary>
	<DataMember>
	Public Property EndDateTime As DateTime?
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
			' ID returns SessionID, not UserID, so nothing in this model stops one user from
			' owning several sessions. It stores no value of its own, so a new key has to be set
			' through SessionID. Event records point back to this value through their own
			' SessionID.
			Return SessionID
		End Get
	End Property
#End Region
End Class
