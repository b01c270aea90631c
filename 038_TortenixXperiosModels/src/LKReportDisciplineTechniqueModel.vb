' Holds one row linking a report discipline to a report technique, with an integer Position for
' ordering. Generic ILKRowBaseModel code reads its key through ID.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportDisciplineTechniqueModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportDisciplineTechnique As Guid
    <DataMember>
    Public Property ReportDiscipline As Guid
    <DataMember>
    Public Property ReportTechnique As Guid
    <DataMember>
    Public Property Position As Integer
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Read-only alias of ReportDisciplineTechnique, so setting that key is the only way to change
    ''' ID.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportDisciplineTechnique
        End Get
    End Property
End Class
