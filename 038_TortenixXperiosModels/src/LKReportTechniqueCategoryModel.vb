' Holds one technique category row with its key and description text. ID returns the key so
' generic ILKRowBaseModel code can handle it.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportTechniqueCategoryModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property ReportTechniqueCategory As Guid
    <DataMember>
    Public Property CategoryDsc As String
    ''' <summary>
    ''' Not a DataMember, unlike the key and description.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportTechniqueCategory
        End Get
    End Property
End Class
