' Describes one sign-in identity of a contact: its issuer, sign-in type and issuer-assigned id.
Imports System.Runtime.Serialization

<DataContract()>
Public Class ZendevioIdentity

	<DataMember()>
	Public Property IssuerAssignedId As String
	<DataMember()>
	Public Property SignInType As String
	<DataMember()>
	Public Property Issuer As String

End Class
