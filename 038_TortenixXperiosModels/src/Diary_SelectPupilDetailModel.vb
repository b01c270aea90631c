' Holds one row of pupil detail for a diary list: the pupil's name, two contacts, a hire flag, a
' resource and one transaction. Each value is a DataMember-tagged property so the row can be
' serialized, and the class builds on ListBaseModel.
Imports System.Runtime.Serialization

Public Class Diary_SelectPupilDetailModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property FirstName As String = ""
    <DataMember()>
    Public Property LastName As String = ""

    ''' <summary>
    ''' Contact 1 text fields start as empty strings, so a new instance can be read without null
    ''' checks unless a caller assigns Nothing.
    ''' </summary>
    <DataMember()>
    Public Property Contact1FirstName As String = ""
    <DataMember()>
    Public Property Contact1LastName As String = ""
    <DataMember()>
    Public Property Contact1Email As String = ""
    <DataMember()>
    Public Property Contact1Mobile1 As String = ""
    <DataMember()>
    Public Property Contact1LandLine1 As String = ""

    ''' <summary>
    ''' Unlike contact 1, contact 2 fields start as Nothing, so code reading them must allow for a
    ''' missing second contact.
    ''' </summary>
    <DataMember()>
    Public Property Contact2FirstName As String = Nothing
    <DataMember()>
    Public Property Contact2LastName As String = Nothing
    <DataMember()>
    Public Property Contact2Email As String = Nothing
    <DataMember()>
    Public Property Contact2Mobile1 As String = Nothing
    <DataMember()>
    Public Property Contact2LandLine1 As String = Nothing

    <DataMember()>
    Public Property HasHire As Integer = 0

    <DataMember()>
    Public Property RefID As String = Nothing
    <DataMember()>
    Public Property ResourceDsc As String = Nothing
    <DataMember()>
    Public Property ResourceTypeDsc As String = Nothing
    <DataMember()>
    Public Property ResourceGroupDsc As String = Nothing

    ''' <summary>
    ''' These transaction fields are nullable and start as Nothing, which keeps "no transaction"
    ''' apart from a zero number or amount.
    ''' </summary>
    <DataMember()>
    Public Property TransDate As DateTime? = Nothing
    <DataMember()>
    Public Property TransNo As Integer? = Nothing
    <DataMember()>
    Public Property TransValue As Decimal? = Nothing
    <DataMember()>
    Public Property PaidValue As Decimal? = Nothing

End Class
