' A subject record with a key, a description and an optional image link. It supplies its
' description, fixed table name and key to the RecordCardBaseModel base through overridden
' read-only properties.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class SubjectModel
    Inherits RecordCardBaseModel

    ' database properties
    <DataMember> Public Property Subject As Guid
    <DataMember> Public Property SubjectDsc As String
    <DataMember> Public Property SubjectImage As Guid?

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return Me.SubjectDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            ' A fixed table name shared by every instance, independent of the record's data.
            Return "tblSubject"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Me.Subject
        End Get
    End Property

    ' Constructors
    Public Sub New()
        ' Each new subject gets its own key, and the inherited Archive flag starts False.
        Me.Subject = Guid.NewGuid
        Me.SubjectDsc = ""
        Me.SubjectImage = Nothing
        Me.Archive = False
    End Sub

End Class
