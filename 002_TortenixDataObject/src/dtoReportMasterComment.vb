Imports System.Runtime.Serialization

''' <summary>
''' One pupil's comment entry as exchanged with the front end. Only members marked DataMember are
''' serialised, and their property names are the wire names, so renaming one breaks the front end.
''' The lists have no initialiser and are Nothing unless the service assigns them.
''' </summary>
<DataContract()> Public Class dtoReportMasterComment
  ''' <summary>Activity for which this comment was recorded</summary>
  <DataMember()> Public Property ActivityPlanDsc As String
  ''' <summary>The text of this comment</summary>
  <DataMember()> Public Property Comment As String
  ''' <summary>Name of student to whom this comment refers</summary>
  <DataMember()> Public Property PupilName As String
  ''' <summary>Venue for which this comment was recorded</summary>
  <DataMember()> Public Property VenueDsc As String

  ''' <summary>ID of CommentCategory to which the Commentlist belongs</summary>
  <DataMember()> Public Property CommentCategoryID As System.Guid?
  ''' <summary>List of categories available to the teacher when selecting comments</summary>
  <DataMember()> Public Property CommentCategoryList As List(Of dtoReportMasterCommentCategory)
  ''' <summary>All comments for the selected category and/or sub-category for this pupil</summary>
  <DataMember()> Public Property CommentList As List(Of String)
  ''' <summary>name of human resource teaching pupil</summary>
  <DataMember()> Public Property TeacherName As String
  ''' <summary>ID of human resource teaching pupil</summary>
  <DataMember()> Public Property TeacherID As System.Guid?

  ''' <summary>Date on which report was (or will be) available to parent. If provision exception, this could be a future date</summary>
  <DataMember()> Public Property FinishDate As System.DateTime?
End Class
