' Carries one genre row for lookup lists, serialised through the data contract. ISortableLookup
' lets sorting code read the ID, description and position through the interface names RecordID,
' RecordDsc and Position.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoGenreLookup
    Inherits DataObjectLookupRowBase
    Implements ISortableLookup

    ''' <summary>
    ''' Backing store for RecordDsc, which reads and writes it unchanged, with no trimming or
    ''' checks.
    ''' </summary>
    Private _GenreDsc As String

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid? Implements ISortableLookup.RecordID

    <Runtime.Serialization.DataMember(), DisplayName("Genre Description")>
    Public Property RecordDsc As String Implements ISortableLookup.RecordDsc
        Get
            Return _GenreDsc
        End Get
        Set(value As String)
            _GenreDsc = value
        End Set
    End Property

    <Runtime.Serialization.DataMember()>
    Public Property Position As Short Implements ISortableLookup.Position

    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

End Class
