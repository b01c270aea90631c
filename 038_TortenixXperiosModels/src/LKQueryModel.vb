Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' A saved user query. QueryType and QuerySection are plain Integers, so any value fits.
''' QuerySubSection is expected to make a query unique within its area, but this class does not
''' check that.
''' </summary>
Public Class LKQueryModel : Inherits BaseModel
	Implements ILKRowBaseModel

    ''' <summary>
	'''Instance of Query.
	''' </summary>
	<DataMember> Public Property QueryID As Guid
	''' <summary>
	'''Description of the Query
	''' </summary>
	<DataMember> Public Property QueryDsc As String
	''' <summary>
	'''Description of the Query
	''' </summary>
	<DataMember> Public Property QueryFullDsc As String
	''' <summary>
	'''Can be shared with others
	''' </summary>
	<DataMember> Public Property Share As Boolean
	''' <summary>
	'''Type of Query
	''' </summary>
	<DataMember> Public Property QueryType As Integer
	''' <summary>
	'''Tags of Query
	''' </summary>
	<DataMember> Public Property Tags As String
	''' <summary>
	'''Creator of Query
	''' </summary>
	<DataMember> Public Property Author As String
	''' <summary>
	'''Query the data
	''' </summary>
	<DataMember> Public Property QuerySQL As String
	''' <summary>
	'''The Enum of the Section
	''' </summary>
	<DataMember> Public Property QuerySection As Integer
	''' <summary>
	'''Required to make the Query unique in an Area.
	''' </summary>
	<DataMember> Public Property QuerySubSection As String
	''' <summary>
	'''The export definition an export query (type 7) runs, if any
	''' </summary>
	<DataMember> Public Property ExportID As Guid?
	''' <summary>
	'''The URL of the API version of this query
	''' </summary>
	<DataMember> Public Property APIQuery As String
	''' <summary>
	'''Current archive state
	''' </summary>
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
	''' <summary>
	'''Instance of Query.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			' ID always returns QueryID and cannot be set directly.
			Return QueryID
		End Get
	End Property
End Class
