' Records the level chosen for one pupil report on one technique, referring to those rows by their
' Guid keys. Its own key, ReportPupilLevel, serves as ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportPupilLevelModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportPupilLevel As Guid
    <DataMember>
    Public Property ReportPupil As Guid
    <DataMember>
    Public Property ReportTechnique As Guid
    <DataMember>
    Public Property ReportLevel As Guid
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Read-only, mirroring ReportPupilLevel.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportPupilLevel
        End Get
    End Property
End Class
