Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSignupRequest data table
''' </summary>
Public Class LKSignupRequestModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the signup request described by the current properties
	''' </summary>
	<DataMember>
	Public Property SignupRequest As Guid
	''' <summary>
	''' The business name of the signup request
	''' </summary>
	<DataMember>
	Public Property BusinessName As String
	''' <summary>
	''' The interest source of the signup request as a global varible
	''' </summary>
	<DataMember>
	Public Property InterestSource As Guid
	''' <summary>
	''' The signup option the signup request opts into using
	''' </summary>
	<DataMember>
	Public Property SignupOption As Guid
	''' <summary>
	''' The date the signup request was submitted
	''' </summary>
	<DataMember>
	Public Property RequestDate As DateTime
	''' <summary>
	''' The assigned customer of the current signup request
	''' </summary>
	<DataMember>
	Public Property CustomerID As Guid?
	''' <summary>
	''' The primary contact of the signup request
	''' </summary>
	<DataMember>
	Public Property ContactID As Guid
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
			' The key is SignupRequest. SignupOption, InterestSource, ContactID and CustomerID are
			' references to other records, not the key. CustomerID is nullable and may be absent,
			' while the other references are plain Guids that always carry a value. ID always
			' returns the current SignupRequest.
			Return SignupRequest
		End Get
	End Property
#End Region
End Class
