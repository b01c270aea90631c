Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Model for the LKStudyItem data table
''' </summary>
Public Class LKStudyItemModel 
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"
	''' <summary>
	''' The GUID of the study item described by the current properties
	''' </summary>
	<DataMember>
	Public Property StudyItem As Guid
	''' <summary>
	''' The description of the study item
	''' </summary>
	<DataMember>
	Public Property StudyItemDsc As String
	''' <summary>
	''' The GUID of the study that contains the current study item
	''' </summary>
	<DataMember>
	Public Property Study As Guid
	''' <summary>
	''' The cost of the current study item
	''' </summary>
	<DataMember>
	Public Property Cost As Decimal
	''' <summary>
	''' Study item types (standard and discounted) not handled currently
	''' </summary>
	<DataMember>
	Public Property StudyItemType As String
	''' <summary>
	''' The financial key value for the current study item
	''' </summary>
	<DataMember>
	Public Property LedgerCode As Guid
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
			' ID returns StudyItem, not Study, which names the containing study, so nothing here
			' stops several items from sharing one Study under distinct keys. ID has no setter and
			' follows StudyItem. LedgerCode is a plain Guid and always carries a value.
			Return StudyItem
		End Get
	End Property
#End Region
End Class
