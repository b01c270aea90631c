' Holds one note-of-interest area row, linked to a TortenixForm Guid, with short and full
' descriptions, progress text and three Boolean flags. ILKRowBaseModel reads its ID from
' NoteOfInterestArea and keeps Archive as a stored value that carries no DataMember attribute.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKNoteOfInterestAreaModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property NoteOfInterestArea As Guid
    <DataMember> Public Property NoteOfInterestDsc As String
    <DataMember> Public Property NoteOfInterestFullDsc As String
    <DataMember> Public Property TortenixForm As Guid
    <DataMember> Public Property NoteOfInterestProgressInfo As String
    <DataMember> Public Property ServiceTypeNoteOfInterest As Boolean
    <DataMember> Public Property ShowInCatalog As Boolean
    <DataMember> Public Property AllowOrganisation As Boolean

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return NoteOfInterestArea
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
