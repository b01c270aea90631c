' Stands in for the program's sign-in service: 005 Tortenix.Xperios.MSAL.ZendevioAuthentication,
' MSAL against Azure AD B2C, which can't be had here. It signs in the user its caller names in
' SignInUser, with no password, and hands out that user's claim with a fresh access token, as
' MSAL hands out a claim read from the B2C token. Bind it where the real one is bound:
' Bootstrapper.Bind(Of IZendevioAuthentication)(New SignIn.ZendevioAuthentication With {.SignInUser = ...}).
Public Class ZendevioAuthentication
    Implements IZendevioAuthentication

    Public Event OnSignInChanged As EventHandler(Of IZendevioClaim) Implements IZendevioAuthentication.OnSignInChanged

    ''' <summary>
    ''' The user that the next SignInAsync signs in.
    ''' </summary>
    Public Property SignInUser As ZendevioClaim

    Public ReadOnly Property ZendevioClaim As IZendevioClaim Implements IZendevioAuthentication.ZendevioClaim
        Get
            Return m_ZendevioClaim
        End Get
    End Property
    Private m_ZendevioClaim As ZendevioClaim

    Public Function SignInAsync(Optional Parent As Object = Nothing) As Task(Of ServerReplyContext) Implements IZendevioAuthentication.SignInAsync
        Dim Reply As New ServerReplyContext
        If SignInUser Is Nothing Then
            Reply.SetError("Sign In", "No user is named to sign in", "SignIn")
        Else
            SignInUser.AccessToken = Convert.ToBase64String(Guid.NewGuid.ToByteArray)
            m_ZendevioClaim = SignInUser
            RaiseEvent OnSignInChanged(Me, m_ZendevioClaim)
        End If
        Return Task.FromResult(Reply)
    End Function

    Public Function SignOutAsync() As Task(Of ServerReplyContext) Implements IZendevioAuthentication.SignOutAsync
        m_ZendevioClaim = Nothing
        RaiseEvent OnSignInChanged(Me, Nothing)
        Return Task.FromResult(New ServerReplyContext)
    End Function

End Class

''' <summary>
''' The signed-in user's profile, as 005's ZendevioClaim reads it from the B2C token's claims.
''' </summary>
Public Class ZendevioClaim
    Implements IZendevioClaim

    Public Property ZendevioID As Guid? Implements IZendevioClaim.ZendevioID
    Public Property AccessToken As String Implements IZendevioClaim.AccessToken
    Public Property Town As String = "" Implements IZendevioClaim.Town
    Public Property AddressLine1 As String = "" Implements IZendevioClaim.AddressLine1
    Public Property AddressLine2 As String = "" Implements IZendevioClaim.AddressLine2
    Public Property County As String = "" Implements IZendevioClaim.County
    Public Property Country As String = "" Implements IZendevioClaim.Country
    Public Property Name As String = "" Implements IZendevioClaim.Name
    Public Property Title As String = "" Implements IZendevioClaim.Title
    Public Property FirstName As String = "" Implements IZendevioClaim.FirstName
    Public Property Surname As String = "" Implements IZendevioClaim.Surname
    Public Property LandLine As String = "" Implements IZendevioClaim.LandLine
    Public Property Mobile As String = "" Implements IZendevioClaim.Mobile
    Public Property LanguageCode As String = "" Implements IZendevioClaim.LanguageCode
    Public Property PostCode As String = "" Implements IZendevioClaim.PostCode
    ''' <summary>
    ''' As B2C's extension_ZendevioRole: role names in one text, e.g. "Administrator".
    ''' </summary>
    Public Property ZendevioRole As String = "" Implements IZendevioClaim.ZendevioRole
    Public Property Email As String = "" Implements IZendevioClaim.Email

End Class
