Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields for a ReportDisciplineComment.
''' </summary>
Public Class ReportDisciplineCommentModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' This record's unique ID.
    ''' </summary>
    <DataMember()> Public Property ReportDisciplineComment() As Guid

    ''' <summary>
    ''' The selected item's unique ID.
    ''' </summary>
    <DataMember()> Public Property ReportDiscipline() As Guid

    ''' <summary>
    ''' The List Item's unique ID.
    ''' </summary>
    <DataMember()> Public Property ReportComment() As Guid

    ''' <summary>
    ''' Mark this record as archived.
    ''' </summary>
    <DataMember()> Public Property Archive() As Boolean

#End Region

#Region "Construction"
    ''' <summary>
    ''' The constructor which initialises any variables.
    ''' </summary>
    Public Sub New()
        ' Only this link's own ID is new. Both ends start as Guid.Empty and must be set to a
        ' discipline and a comment.
        ReportDisciplineComment = System.Guid.NewGuid
        ReportDiscipline = System.Guid.Empty
        ReportComment = System.Guid.Empty
        ' This class declares its own Archive property, unlike the record card models, which
        ' set an inherited one.
        Archive = False
    End Sub
#End Region

End Class
