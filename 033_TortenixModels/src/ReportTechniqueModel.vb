' Describes a report technique with its description and the key of the technique category it
' belongs to; the overrides report the table, key and display text to the base record card.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields that make up a Report Technique.
''' </summary>
Public Class ReportTechniqueModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportTechnique() As Guid
    <DataMember()> Public Property ReportTechniqueCategory() As Guid
    <DataMember()> Public Property TechniqueDsc() As String
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The description is the technique's own TechniqueDsc.
            Return TechniqueDsc
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportTechnique"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportTechnique
        End Get
    End Property
#End Region

    Public Sub New()
        ReportTechnique = System.Guid.NewGuid
        ' The category link starts as Guid.Empty and stays so until the caller assigns the owning
        ' category's key.
        ReportTechniqueCategory = System.Guid.Empty
        TechniqueDsc = ""
        Archive = False
    End Sub

End Class
