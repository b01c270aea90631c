' Carries one issue-severity row as DataMember properties on a BaseModel subclass, with ID reading
' IssueSeverity to meet ILKRowBaseModel.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKIssueSeverityModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property IssueSeverity As Guid

    <DataMember>
    Public Property IssueSeverityDsc As String

    <DataMember>
    Public Property IssueSeverityFullDsc As String

    ''' <summary>
    ''' Importance is a Byte, so it ranges from 0 to 255.
    ''' </summary>
    <DataMember>
    Public Property IssueSeverityImportance As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueSeverity
        End Get
    End Property
End Class
