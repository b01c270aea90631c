' Describes a category that report comments are grouped under, with a key, a description and the
' inherited archive flag; the overrides give the base record card its table name, key and display
' text.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields that make up a Report Comment Category.
''' </summary>
Public Class ReportCommentCategoryModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportCommentCategory() As Guid
    <DataMember()> Public Property CategoryDsc() As String
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return CategoryDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportCommentCategory"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportCommentCategory
        End Get
    End Property
#End Region

    Public Sub New()
        ' Each new instance generates its own key here, and RecordUniqueID returns this same
        ' value.
        ReportCommentCategory = System.Guid.NewGuid
        CategoryDsc = ""
        Archive = False
    End Sub

End Class
