' Serializes one session line of a pupil's tuition history: session and make-up numbers, start
' time and duration, session notes, and the register key's description and colour.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoLivePupilHistorySession
    <DataMember()> Public Property SessionNo As Integer
    <DataMember()> Public Property SessionMakeUpNo As Integer
    <DataMember()> Public Property PupilStartDate As DateTime
    <DataMember()> Public Property PupilDuration As Integer
    <DataMember()> Public Property RegisterKeyDsc As String
    <DataMember()> Public Property PupilSessionNotes As String
    <DataMember()> Public Property RegisterKeyColour As String

End Class
