' Describes a category that report techniques are grouped under, holding only a key, a description
' and the inherited archive flag; the overrides give the base record card its table, key and
' display text.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields that make up a Technique Category.
''' </summary>
Public Class ReportTechniqueCategoryModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportTechniqueCategory() As Guid
    <DataMember()> Public Property CategoryDsc() As String
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return CategoryDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportTechniqueCategory"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportTechniqueCategory
        End Get
    End Property
#End Region

    Public Sub New()
        ' Every new category gets a newly generated key here, and RecordUniqueID returns this same
        ' value.
        ReportTechniqueCategory = System.Guid.NewGuid
        CategoryDsc = ""
        Archive = False
    End Sub

End Class
