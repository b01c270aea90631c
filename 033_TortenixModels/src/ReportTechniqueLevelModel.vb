' Joins a report technique to a report level by their keys, under its own generated key; the
' overrides give the base record card its table and key.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' The fields that make up a Report Technique Level.
''' </summary>
Public Class ReportTechniqueLevelModel
    Inherits RecordCardBaseModel

#Region "Properties"
    <DataMember()> Public Property ReportTechniqueLevel() As Guid
    <DataMember()> Public Property ReportTechnique() As Guid
    <DataMember()> Public Property ReportLevel() As Guid
    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            ' The display text is the linked technique's key written as text, not a readable name,
            ' because this record holds only keys.
            Return ReportTechnique.ToString
        End Get
    End Property
    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblReportTechniqueLevel"
        End Get
    End Property
    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ReportTechniqueLevel
        End Get
    End Property
#End Region

    Public Sub New()
        ReportTechniqueLevel = System.Guid.NewGuid
        ' Both links start as Guid.Empty until the caller sets the technique and level being
        ' joined.
        ReportTechnique = System.Guid.Empty
        ReportLevel = System.Guid.Empty
        Archive = False
    End Sub

End Class
