' Lookup row pairing an issue area Guid with its description. ID has no storage of its own and
' returns IssueArea, as ILKRowBaseModel requires.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKIssueAreaModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property IssueArea As Guid

    <DataMember()>
    Public Property IssueAreaDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueArea
        End Get
    End Property

End Class
