' Row model for an export definition, where ID returns ExportID and Archive is a settable flag.
' The remaining fields are flagged for data-contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKExportModel
    Inherits Core.BaseModel
    Implements ILKRowBaseModel
    <DataMember> Public Property ExportID As Guid
    <DataMember> Public Property ExportDsc As String
    <DataMember> Public Property QueryID As Guid
    ''' <summary>
    ''' ExportType is a plain Integer, and this class gives its values no meaning of its own.
    ''' </summary>
    <DataMember> Public Property ExportType As Integer
    <DataMember> Public Property ExportDefinition As String
    <DataMember> Public Property ExportFileName As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ExportID
        End Get
    End Property
End Class
