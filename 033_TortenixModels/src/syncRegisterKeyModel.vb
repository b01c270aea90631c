Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKRegisterKeyModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncRegisterKeyModel
    Inherits BaseModel

    <DataMember()>
    Public Property RegisterKey As Guid

    <DataMember()>
    Public Property RegisterKeyDsc As String

    <DataMember()>
    Public Property RegisterKeyChar As String

    <DataMember()>
    Public Property Present As Boolean

    <DataMember()>
    Public Property Chargeable As Boolean

    <DataMember()>
    Public Property Colour As String

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ColourHex As String


End Class
