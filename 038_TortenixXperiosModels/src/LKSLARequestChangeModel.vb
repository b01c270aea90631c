Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSLARequestChange data table
''' </summary>
Public Class LKSLARequestChangeModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the sla request change described by the current properties
	''' </summary>
	<DataMember>
	Public Property SLARequestChange As Guid
	''' <summary>
	''' The date the request was created
	''' </summary>
	<DataMember>
	Public Property RequestDate As DateTime?
	''' <summary>
	''' The contact associated with the request change
	''' </summary>
	<DataMember>
	Public Property ContactID As Guid
	''' <summary>
	''' The school associated with the current sla change
	''' </summary>
	<DataMember>
	Public Property SchoolID As Guid
	''' <summary>
	''' The activity plan associated with the current request
	''' </summary>
	<DataMember>
	Public Property ActivityPlan As Guid?
	''' <summary>
	''' The activity change associated with the current requesst
	''' </summary>
	<DataMember>
	Public Property Activity As Guid?
	''' <summary>
	''' The date the week starts
	''' </summary>
	<DataMember>
	Public Property RequiredWeekStart As DateTime
	''' <summary>
	''' The day number the activity change takes place on
	''' </summary>
	<DataMember>
	Public Property RequiredDayNo As Byte
	''' <summary>
	''' The time the activity change takes place
	''' </summary>
	<DataMember>
	Public Property RequiredTime As DateTime?
	''' <summary>
	''' The duration of the activity change
	''' </summary>
	<DataMember>
	Public Property RequiredDuration As Integer
	''' <summary>
	''' The date the request was actioned
	''' </summary>
	<DataMember>
	Public Property Actioned As DateTime?
	''' <summary>
	''' The notes in regards to the progress of the current request
	''' </summary>
	<DataMember>
	Public Property Notes As String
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
			' ID returns SLARequestChange, the value change events store in their own
			' SLARequestChange property. RequestDate, ActivityPlan, Activity, RequiredTime and
			' Actioned are nullable and may be absent. RequiredWeekStart, RequiredDayNo and
			' RequiredDuration always carry a value, so an unset one reads as its type's default,
			' for example a zero day number. RequiredDayNo is a Byte, holding 0 to 255.
			Return SLARequestChange
		End Get
	End Property
#End Region
End Class
