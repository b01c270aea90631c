' Carries one contact record (ID, names, date of birth) as a serializable list model whose
' constructor gives every property a starting value.
Imports Tortenix.Xperios.Core

Public Class Pupil_FindSiblingsAcrossGroupsAndTuitionModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Each new instance gets a fresh random ContactID, and DOB starts with no value rather
        ' than a minimum date.
        Me.ContactID = Guid.NewGuid()
        Me.FirstName = ""
        Me.LastName = ""
        Me.DOB = Nothing
    End Sub

    'ContactID      uniqueid    [UniqueIdentifier] 
    'FirstName      nvarchar    [NVarChar] 
    'LastName       nvarchar    [NVarChar] 
    'DOB            datetime    [DateTime] 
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
