' Carries one contact row (ID, names, date of birth) as a serializable list model, with every
' property given a default in the constructor.
Imports Tortenix.Xperios.Core

Public Class Pupil_FindSiblingsAcrossTuitionModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Each construction draws a fresh random ContactID; DOB is Date?, so Nothing here means no
        ' date at all.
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
