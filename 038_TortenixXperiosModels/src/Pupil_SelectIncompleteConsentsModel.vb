' Holds one contact's name and email together with business name, phone and sender email address
' as a serializable list model. The constructor runs the base constructor and then defaults every
' property. All string properties start as "" rather than Nothing, so callers can read or
' concatenate them without a null check.
Imports Tortenix.Xperios.Core

Public Class Pupil_SelectIncompleteConsentsModel
    Inherits ListBaseModel

    Public Sub New()
        MyBase.New()
        ' Guid.NewGuid, called here without parentheses, gives each new instance a distinct random
        ' PrimaryContact until a real value is assigned.
        Me.PrimaryContact = Guid.NewGuid
        Me.FirstName = ""
        Me.LastName = ""
        Me.Email = ""
        Me.BusinessName = ""
        Me.BusinessTelNo = ""
        ' FromEmail and BusinessEmailAddress are separate columns, and the class never copies one
        ' into the other.
        Me.FromEmail = ""
        Me.BusinessEmailAddress = ""
    End Sub

    'PrimaryContact         uniqueid    [UniqueIdentifier] 
    'FirstName              nvarchar    [NVarChar] 
    'LastName               nvarchar    [NVarChar] 
    'Email                  nvarchar    [NVarChar] 
    'BusinessName           nvarchar    [NVarChar] 
    'BusinessTelNo          nvarchar    [NVarChar] 
    'FromEmail              nvarchar    [NVarChar] 
    'BusinessEmailAddress   nvarchar    [NVarChar] 
    '
    <Runtime.Serialization.DataMember()> _
    Public Property PrimaryContact() As Guid

    <Runtime.Serialization.DataMember()> _
    Public Property FirstName() As String

    <Runtime.Serialization.DataMember()> _
    Public Property LastName() As String

    <Runtime.Serialization.DataMember()> _
    Public Property Email() As String

    <Runtime.Serialization.DataMember()> _
    Public Property BusinessName() As String

    <Runtime.Serialization.DataMember()> _
    Public Property BusinessTelNo() As String

    <Runtime.Serialization.DataMember()> _
    Public Property FromEmail() As String

    <Runtime.Serialization.DataMember()> _
    Public Property BusinessEmailAddress() As String
End Class
