' Holds one row of a contact's notes of interest as serializable properties. It carries the note's
' key, area and contact, its interest, acknowledgment, due and closing dates, and three text
' descriptions.
Imports System.Runtime.Serialization

Imports Tortenix.Xperios.Core


Public Class NoteOfInterest_SelectByContactIDModel
    Inherits ListBaseModel


#Region " Base Properties "
#Region " Data Members "
    ''' <summary>
    ''' Guid.NewGuid runs on each construction, so every new instance gets a distinct key before any
    ''' data is assigned.
    ''' </summary>
    <DataMember()> Public Property NoteOfInterest As Guid = Guid.NewGuid
    <DataMember()> Public Property NoteOfInterestArea As Guid = Guid.Empty
    <DataMember()> Public Property DateOfInterest As DateTime = DateTime.Now
    <DataMember()> Public Property LastAcknowledged As System.Nullable(Of DateTime) = Nothing
    <DataMember()> Public Property ContactID As Guid = Guid.Empty
    <DataMember()> Public Property Closed As System.Nullable(Of DateTime) = Nothing
    <DataMember()> Public Property NextAcknowledgmentDue As System.Nullable(Of DateTime) = Nothing
    <DataMember()> Public Property NoteOfInterestDsc As String = ""
    <DataMember()> Public Property NoteOfInterestFullDsc As String = ""
    <DataMember()> Public Property NoteOfInterestProgressInfo As String = ""
#End Region ' Data Members
#End Region ' Base Properties

End Class ' NoteOfInterest_SelectByContactIDModel
