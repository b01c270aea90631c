' Holds one area record: a Guid key and a description string, plus the overrides the inherited
' record-card model reads for the record's description, its fixed table name "tblArea" and its
' unique id.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class AreaModel
    Inherits RecordCardBaseModel

    <DataMember>
    Public Property Area As Guid

    <DataMember>
    Public Property AreaDsc As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return AreaDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblArea"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return Area
        End Get
    End Property

    Public Sub New()

        ' Each new instance gets its own fresh key, so RecordUniqueID is distinct from the start,
        ' before any caller sets it.
        Area = Guid.NewGuid

        AreaDsc = ""

        Archive = False

    End Sub

End Class
