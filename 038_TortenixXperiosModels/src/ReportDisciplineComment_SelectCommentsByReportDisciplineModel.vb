Imports System.Runtime.Serialization
''' <summary>
''' Each instance carries one assessment comment for a discipline. Guid keys default to
''' Guid.Empty, so an unfilled key reads as empty rather than Nothing. ReportComment alone is
''' nullable, so it can hold no key at all.
''' </summary>
Public Class [ReportDisciplineComment_SelectCommentsByReportDisciplineModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' Assessment Category Name
    ''' </summary>
    <DataMember()> Public Property CategoryDsc() As String = ""
    ''' <summary>
    ''' Assessment Comment text
    ''' </summary>
    <DataMember()> Public Property CommentText() As String = ""
    ''' <summary>
    ''' Order of Assessment Category
    ''' </summary>
    <DataMember()> Public Property Position() As Integer = 0
    ''' <summary>
    ''' Key to Assessment Category
    ''' </summary>
    <DataMember()> Public Property ReportCommentCategory() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' Assessment Comment Key.
    ''' </summary>
    <DataMember()> Public Property ReportDisciplineComment() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' Key to the assessment for this particular discipline
    ''' </summary>
    <DataMember()> Public Property ReportDiscipline() As System.Guid = System.Guid.Empty
    ''' <summary>
    ''' Key to the report comment
    ''' </summary>
    <DataMember()> Public Property ReportComment() As System.Guid? = Nothing
End Class
