''' <summary>
''' Plain holder for user identity and token fields with an optional expiry; RawClaims starts as an
''' empty name–value map.
''' </summary>
Public Class OAuthClaim
    Public Property SubId As String
    Public Property Name As String
    Public Property Email As String
    Public Property PreferredUsername As String

    Public Property Issuer As String
    Public Property Audience As String
    Public Property Expiry As DateTimeOffset?

    Public Property RawClaims As New Dictionary(Of String, String)
End Class
