' Represents one contact row with ID, names and date of birth as a serializable list model, with
' every property defaulted in the constructor.
Imports Tortenix.Xperios.Core

Public Class Pupil_FindSiblingsAcrossGroupsModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' A new random Guid per instance keeps default ContactIDs distinct; DOB stays unset
        ' (Nothing) until a date is assigned.
        Me.ContactID = Guid.NewGuid()
        Me.FirstName = ""
        Me.LastName = ""
        Me.DOB = Nothing
    End Sub

    'ContactID          uniqueid    [UniqueIdentifier] 
    'FirstName          nvarchar    [NVarChar] 
    'LastName           nvarchar    [NVarChar] 
    'DOB                datetime    [DateTime] 
    '
    <Runtime.Serialization.DataMember()> _
    Public Property ContactID() As Guid

    <Runtime.Serialization.DataMember()> _
    Public Property FirstName() As String

    <Runtime.Serialization.DataMember()> _
    Public Property LastName() As String

    <Runtime.Serialization.DataMember()> _
    Public Property DOB() As Date?

End Class
