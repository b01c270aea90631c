' Data contract for one sign-in identity: its type, issuer and issuer-assigned ID.
Imports System.Runtime.Serialization

<DataContract>
Public Class ZendevioIdentity
    <DataMember>
    Public Property IssuerAssignedId As String

    <DataMember>
    Public Property SignInType As String

    <DataMember>
    Public Property Issuer As String
End Class
