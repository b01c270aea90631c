' Holds one note-of-interest row, tied to an area Guid and a contact, with the form XML and the
' date of interest. The acknowledgment and closing dates are nullable, so Nothing stands for an
' unset date. Its ILKRowBaseModel ID is the NoteOfInterest Guid.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKNoteOfInterestModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property NoteOfInterest As Guid
    <DataMember> Public Property NoteOfInterestArea As Guid
    <DataMember> Public Property DateOfInterest As Date
    <DataMember> Public Property ContactID As Guid
    <DataMember> Public Property TortenixFormXML As String
    <DataMember> Public Property LastAcknowledged As Date?
    <DataMember> Public Property NextAcknowledgmentDue As Date?
    <DataMember> Public Property Closed As Date?

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return NoteOfInterest
        End Get
    End Property

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
End Class
