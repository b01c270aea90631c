' A lookup row for a report comment category: an overridden ID, the category description and an
' archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoReportCommentCategoryLookup
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
    <DataMember(), DisplayName("Category Description")> Public Property CategoryDsc As String
	<DataMember()> Public Property Archive As Boolean

End Class
