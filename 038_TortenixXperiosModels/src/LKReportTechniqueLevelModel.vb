' Links a report technique to a report level by their Guid keys, and is identified through ID by
' its own ReportTechniqueLevel key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportTechniqueLevelModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportTechniqueLevel As Guid
    <DataMember>
    Public Property ReportTechnique As Guid
    <DataMember>
    Public Property ReportLevel As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Read-only; changes only when ReportTechniqueLevel is set.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportTechniqueLevel
        End Get
    End Property
End Class
