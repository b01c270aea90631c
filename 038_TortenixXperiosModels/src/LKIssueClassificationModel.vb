' Lookup row for an issue classification, holding its Guid and description. ID reads back
' IssueClassification, so the row is keyed through ILKRowBaseModel by that same value.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKIssueClassificationModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember()>
    Public Property IssueClassification As Guid

    <DataMember()>
    Public Property IssueClassificationDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueClassification
        End Get
    End Property

End Class
