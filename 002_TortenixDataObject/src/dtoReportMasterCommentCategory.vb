' Serializable lookup row for one comment category, returned in
' dtoReportMasterComment.CommentCategoryList with an overridden nullable ID and description.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<DataContract()> Public Class dtoReportMasterCommentCategory
  Inherits DataObjectLookupRowBase
  ''' <summary>Primary key of SysCommentParentCategory</summary>
  <DataMember()> Public Overrides Property ID As Guid?
  ''' <summary>Description of SysCommentParentCategory</summary>
  <DataMember()> Public Property CommentCategoryDsc As String
End Class
