' Represents an activity level as a record-card model. A Guid key and a description are exposed
' through the overrides as the unique ID and display text, with "tblActivityLevel" as the table
' name.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for "Activity Level" data
''' </summary>
Public Class ActivityLevelModel
    Inherits RecordCardBaseModel


#Region "Model"

    <DataMember()>
    Public Property ActivityLevel() As Guid

    <DataMember()>
    Public Property ActivityLevelDsc() As String

#End Region

#Region "Record Card Base"

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            Return Me.ActivityLevelDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblActivityLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return Me.ActivityLevel
        End Get
    End Property

#End Region

    Public Sub New()
        ' A fresh key is created per instance, and the level starts unarchived with an empty
        ' description.
        Me.ActivityLevel = Guid.NewGuid
        Me.ActivityLevelDsc = ""
        Me.Archive = False
    End Sub

End Class
