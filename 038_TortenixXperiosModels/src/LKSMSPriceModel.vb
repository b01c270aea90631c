Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKSMSPrice data table
''' </summary>
Public Class LKSMSPriceModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the SMS Price described by the current models properties
	''' </summary>
	<DataMember>
	Public Property SMSPrice As Guid
	''' <summary>
	''' The description of the current SMS Price
	''' </summary>
	<DataMember>
	Public Property SMSPriceDsc As String
	''' <summary>
	''' The number of texts as defined by the current SMS Price
	''' </summary>
	<DataMember>
	Public Property NoOfTexts As Integer
	''' <summary>
	''' The cost of the current SMS Price
	''' </summary>
	<DataMember>
	Public Property Price As Decimal
	''' <summary>
	''' A price not yet given to a customer's account: a price lookup selects the first such
	''' price when it loads.
	''' </summary>
	Public Property Unassigned As Boolean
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
			' ID returns SMSPrice and has no setter, so it always follows that property. NoOfTexts
			' and Price are stored separately and the model derives no per-text cost. Nothing here
			' stops NoOfTexts from being zero.
			Return SMSPrice
		End Get
	End Property
#End Region
End Class
