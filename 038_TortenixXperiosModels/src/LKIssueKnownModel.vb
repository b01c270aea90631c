' Carries one row of issue-known data as DataMember properties on a BaseModel subclass, and meets
' ILKRowBaseModel by exposing Archive plus an ID that reads IssueKnown.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class LKIssueKnownModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property IssueKnown As Guid

    <DataMember>
    Public Property IssueDsc As String

    <DataMember>
    Public Property IssueFullDsc As String

    <DataMember>
    Public Property Status As String

    <DataMember>
    Public Property DateCreated As Date

    ''' <summary>
    ''' Only DateCreated is non-nullable; the three later dates may be Nothing.
    ''' </summary>
    <DataMember>
    Public Property DateExpected As Date?

    <DataMember>
    Public Property DateResolved As Date?

    <DataMember>
    Public Property DateRead As Date?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return IssueKnown
        End Get
    End Property
End Class
