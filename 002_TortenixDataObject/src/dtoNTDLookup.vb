' Carries the same fields as dtoNTCLookup: a full contact name, separate last and first names, two
' address lines, town, county, post code and an archive flag, all serialised through the data
' contract.
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

<Serializable(), Runtime.Serialization.DataContract()> Public Class dtoNTDLookup
    Inherits DataObjectLookupRowBase

    <Runtime.Serialization.DataMember()>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' Kept apart from ContactLastName and ContactFirstName, and nothing here derives one from the
    ''' others.
    ''' </summary>
    <Runtime.Serialization.DataMember()>
    Public Property ContactName As String

    <Runtime.Serialization.DataMember()>
    Public Property ContactLastName As String

    <Runtime.Serialization.DataMember()>
    Public Property ContactFirstName As String

    <Runtime.Serialization.DataMember()>
    Public Property AddressLine1 As String

    <Runtime.Serialization.DataMember()>
    Public Property AddressLine2 As String

    <Runtime.Serialization.DataMember()>
    Public Property Town As String

    <Runtime.Serialization.DataMember()>
    Public Property County As String

    <Runtime.Serialization.DataMember()>
    Public Property PostCode As String

    <Runtime.Serialization.DataMember()>
    Public Property Archive As Boolean

End Class
