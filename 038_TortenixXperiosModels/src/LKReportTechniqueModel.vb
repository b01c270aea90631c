' Holds one report technique row with its description and its category's key. ID returns
' ReportTechnique.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportTechniqueModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportTechnique As Guid
    <DataMember>
    Public Property TechniqueDsc As String
    <DataMember>
    Public Property ReportTechniqueCategory As Guid
    ''' <summary>
    ''' A separate string kept beside ReportTechniqueCategory; nothing here derives it from that
    ''' key.
    ''' </summary>
    <DataMember>
    Public Property CategoryDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportTechnique
        End Get
    End Property
End Class
