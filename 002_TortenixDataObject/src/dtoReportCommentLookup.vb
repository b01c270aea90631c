' A report comment lookup row that implements ISortableLookup. ID, RecordDsc (the comment text)
' and Position map onto the interface's members.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoReportCommentLookup
	Inherits DataObjectLookupRowBase 
	Implements ISortableLookup

	Public Overrides Property ID As Guid? Implements ISortableLookup.RecordID
	''' <summary>
	''' This non-nullable Guid ties the comment to its category, while CategoryDsc carries that
	''' category's description alongside so the row can show it directly.
	''' </summary>
	<DataMember()> Public Property ReportCommentCategory As Guid
	<DataMember(), DisplayName("Category Description")> Public Property CategoryDsc As String
	<DataMember(), DisplayName("Comment")> Public Property RecordDsc As String Implements ISortableLookup.RecordDsc
	<DataMember()> Public Property Position As Short Implements ISortableLookup.Position
	<DataMember()> Public Property Archive As Boolean

End Class
