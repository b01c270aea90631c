' Describes a single report comment: its text, its place in an order through Position, and the
' category it belongs to by key; the overrides report the table name and key to the base record
' card.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields that make up a Report Comment.
''' </summary>
Public Class ReportCommentModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportComment() As Guid
    ''' <summary>
    ''' Holds the owning category's key. The constructor leaves it as Guid.Empty until the caller
    ''' assigns a category.
    ''' </summary>
    <DataMember()> Public Property ReportCommentCategory() As Guid
    <DataMember()> Public Property CommentText() As String
    <DataMember()> Public Property Position() As Integer
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The description is the comment's own text.
            Return CommentText
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportComment"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportComment
        End Get
    End Property
#End Region

    Public Sub New()
        ReportComment = System.Guid.NewGuid
        ReportCommentCategory = System.Guid.Empty
        CommentText = ""
        Archive = False
        ' A new comment starts at position zero with empty text, so its order must be set by the
        ' caller.
        Position = 0
    End Sub

End Class
