' Describes one adjustment transaction awaiting authorisation as a list row, adding transaction
' and contact details to ListBaseModel. The constructor gives every property a default, so no
' string property starts as Nothing.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class DLAdjustment_AuthoriseTaskModel
    Inherits ListBaseModel

    Public Sub New()
        'Set Default Values
        TransNo = 0
        TransID = Guid.Empty
        ' Uses the local time at construction rather than an empty date, so an unfilled row shows
        ' when it was made.
        TransDate = Date.Now
        TransValue = 0
        AdjReason = ""
        Individual = False
        Title = ""
        FirstName = ""
        LastName = ""
        ContactName = ""
    End Sub


    <DataMember()>
    Public Property TransNo As Integer
    <DataMember()>
    Public Property TransID As Guid
    <DataMember()>
    Public Property TransDate As Date
    <DataMember()>
    Public Property TransValue As Decimal
    <DataMember()>
    Public Property AdjReason As String
    <DataMember()>
    Public Property Individual As Boolean
    <DataMember()>
    Public Property Title As String
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String
    <DataMember()>
    Public Property ContactName As String


End Class
