' Holds one contact row (ID, first and last name, date of birth) as a serializable list model,
' filled with defaults by the constructor.
Imports Tortenix.Xperios.Core

Public Class Pupil_FindSiblingsAcrossAllModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Guid.NewGuid gives each default-built instance its own random ContactID until real data
        ' replaces it; DOB starts as an empty Date?.
        Me.ContactID = Guid.NewGuid()
        Me.FirstName = ""
        Me.LastName = ""
        Me.DOB = Nothing
    End Sub

    'ContactID  uniqueid    [UniqueIdentifier] 
    'FirstName  nvarchar    [NVarChar] 
    'LastName   nvarchar    [NVarChar] 
    'DOB        datetime    [DateTime] 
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
