' Represents an activity group as a record-card model. It has a Guid key and a description,
' returned by the overrides as the record ID and display text together with the table name
' "tblActivityGroup".
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for "Activity Group" data
''' </summary>
Public Class ActivityGroupModel
    Inherits RecordCardBaseModel


#Region "Model"

    <DataMember()>
    Public Property ActivityGroup() As Guid

    <DataMember()>
    Public Property ActivityGroupDsc() As String

#End Region

#Region "Record Card Base"

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return Me.ActivityGroupDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblActivityGroup"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return Me.ActivityGroup
        End Get
    End Property

#End Region

    Public Sub New()
        ' Each instance gets its own Guid, and the description begins as an empty string.
        Me.ActivityGroup = Guid.NewGuid
        Me.ActivityGroupDsc = ""
        Me.Archive = False
    End Sub

End Class
