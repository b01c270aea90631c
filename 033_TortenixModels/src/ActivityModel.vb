' Represents an activity as a record-card model. It holds a Guid key, a description and optional
' links to an activity group and a default subject. The overrides report the key, the description
' and the table name "tblActivity".
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for "Activity" data
''' </summary>
Public Class ActivityModel
    Inherits RecordCardBaseModel


#Region "Model"

    <DataMember()>
    Public Property Activity() As Guid

    <DataMember()>
    Public Property ActivityDsc() As String

    ''' <summary>
    ''' This is nullable, so an activity can exist without belonging to any group.
    ''' </summary>
    <DataMember()>
    Public Property ActivityGroup() As Guid?

    <DataMember()>
    Public Property DefaultSubject() As Guid?

#End Region

#Region "Record Card Base"

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return Me.ActivityDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblActivity"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return Me.Activity
        End Get
    End Property

#End Region

    Public Sub New()
        Me.Activity = Guid.NewGuid
        Me.ActivityDsc = ""
        ' Both links start as Nothing, so a new activity has no group and no default subject until
        ' they are assigned.
        Me.ActivityGroup = Nothing
        Me.DefaultSubject = Nothing
        Me.Archive = False
    End Sub

End Class
