Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSignupOption data table
''' </summary>
Public Class LKSignupOptionModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the signup option described by current properties
	''' </summary>
	<DataMember>
	Public Property SignupOption As Guid
	''' <summary>
	''' The signup description of the current record
	''' </summary>
	<DataMember>
	Public Property SignupDsc As String
	''' <summary>
	''' The full signup description
	''' </summary>
	<DataMember>
	Public Property SignupFullDsc As String
	''' <summary>
	''' The notification email the signup option is associated with
	''' </summary>
	<DataMember>
	Public Property TemplateNo As Integer?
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
			' ID mirrors SignupOption and has no setter, so the key changes only by assigning
			' SignupOption. Signup requests point to an option by holding this same value in their
			' own SignupOption property.
			Return SignupOption
		End Get
	End Property
#End Region
End Class
