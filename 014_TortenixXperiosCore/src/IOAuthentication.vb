' Declares an OAuth sign-in contract: async sign-in and token refresh that return a
' ServerReplyContext, a synchronous sign-out, and the claim, encrypted refresh token and provider
' the implementation holds.
Imports System.Threading.Tasks

Public Interface IOAuthentication
    Function RefreshAsync(ByVal refreshTokenEncoded As String) As Task(Of ServerReplyContext)
    Property Claim As OAuthClaim
    Property RefreshTokenEncrypted As String
    Property OAuthProvider As OAuthProviderEnum
    Function SignInAsync() As Task(Of ServerReplyContext)
    Function SignOut() As ServerReplyContext

End Interface
