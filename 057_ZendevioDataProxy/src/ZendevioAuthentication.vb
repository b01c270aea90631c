' Signs users in and out of an Azure AD B2C directory through an MSAL public client, returning the
' access token together with contact data. Each public method passes the class's fixed tenant,
' policy and access group to a private overload. Each private overload builds a new client through
' CreateClientApp and, when not on mobile, hands its token cache to TokenCacheHelper before
' reading the cached accounts. Sign-in tries a silent token for the account matching the policy
' and falls back to interactive sign-in with the parent set through SetParent; it then either
' returns only the user ID or asks ZendevioADProxy for the contact. Sign-out removes either every
' cached account or the one matching a given ID.
Option Explicit On
Option Strict On
Option Infer On
Public Class ZendevioAuthentication
    Implements IZendevioAuthentication

    'Modify these strings by your own tenant name and application ID  -- can be retrieved from azure active directory --> enterprise applications
    Private Const Tenant = "authdirectory.example" 'Your tenant name
    Private ReadOnly ClientApplicationId As String 'Your client application Id

    'These values should not be changed.
    Private Const SignInPolicy As String = "B2C_1_2021_Zendevio_SignIn_MFA" 'Do not modify. Policy created by Zendevio directory admin.
    ''' <summary>
    ''' CreateClientApp replaces the {tenant} and {policy} placeholders to form the B2C authority.
    ''' </summary>
    Private Const BaseAuthority As String = "https://authdirectory.example/tfp/{tenant}/{policy}" 'Do not modify. Policy created by Zendevio directory admin.

    ''' <summary>
    ''' Set by the constructor, and used by SignInAsync when the caller passes no scopes.
    ''' </summary>
    Private ReadOnly AppScopes() As String 'You can add or change options, see graph.microsoft.io/en-us/docs/permissions-reference 
    ''' <summary>
    ''' Applied only on mobile, as the iOS keychain security group.
    ''' </summary>
    Private Const AccessGroup As String = "com.tortenix.Zendevio.Manager"

    Public Sub New(ClientApplicationId As String, Scopes As String())
        Me.ClientApplicationId = ClientApplicationId
        Me.AppScopes = Scopes
    End Sub

    ''' <summary>
    ''' Nothing until SetParent is called, and passed to WithParentActivityOrWindow on interactive
    ''' sign-in.
    ''' </summary>
    Public Property ParentActivityOrWindow As Object = Nothing

    Public Property BaseUri As String = "" Implements IZendevioAuthentication.BaseUri
    Public Sub SetParent(Parent As Object) Implements IZendevioAuthentication.SetParent
        Me.ParentActivityOrWindow = Parent
    End Sub

    Private Function CreateClientApp(ByVal ClientApplicationId As String, ByVal SignInPolicy As String, ByVal isMobile As Boolean, ByVal AccessGroup As String) As Microsoft.Identity.Client.IPublicClientApplication

        Dim authority As String = BaseAuthority.Replace("{tenant}", Tenant).Replace("{policy}", SignInPolicy)

        ' Initialize the MSAL library by building a public client application
        Dim clientApp As Microsoft.Identity.Client.PublicClientApplicationBuilder = Microsoft.Identity.Client.PublicClientApplicationBuilder _
                                                                                     .Create(ClientApplicationId) _
                                                                                     .WithB2CAuthority(authority) _
                                                                                     .WithRedirectUri($"msal{ClientApplicationId}://auth")

        ' A blank or missing group leaves the builder unchanged, even on mobile.
        If isMobile AndAlso Not String.IsNullOrWhiteSpace(AccessGroup) Then clientApp = clientApp.WithIosKeychainSecurityGroup(AccessGroup)

        Return clientApp.Build()

    End Function

    ''' <summary>
    ''' Returns the value of the first "emails" claim in the ID token, or Nothing when no such claim
    ''' exists.
    ''' </summary>
    Private Function GetUsernameFromToken(ByVal idToken As String) As String

        Dim tokenClaims As IEnumerable(Of System.Security.Claims.Claim) = New System.IdentityModel.Tokens.Jwt.JwtSecurityToken(idToken).Claims
        Dim FoundClaim As System.Security.Claims.Claim = tokenClaims.FirstOrDefault(Function(x) x.Type = "emails")
        Return FoundClaim?.Value

    End Function

    Private Function GetAccountByPolicy(ByVal Accounts As IEnumerable(Of Microsoft.Identity.Client.IAccount), ByVal policy As String) As Microsoft.Identity.Client.IAccount

        For Each account In Accounts
            ' Takes the text before the first dot of the home account identifier. The EndsWith
            ' test is case sensitive, so it matches only when that text ends with the policy in
            ' lowercase, for example "<guid>-b2c_1_2021_zendevio_signin_mfa". The first match is
            ' returned, and an empty list gives Nothing.
            Dim userIdentifier As String = account.HomeAccountId.Identifier.Split("."c)(0)
            If userIdentifier.EndsWith(policy.ToLower()) Then Return account
        Next account

        Return Nothing

    End Function

    ''' <summary>
    ''' The default read value is the number 15 cast to the enum. A Scopes value of Nothing falls
    ''' back to the scopes given to the constructor.
    ''' </summary>
    Public Async Function SignInAsync(ByVal isMobile As Boolean, Optional ZendevioContactRead As Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum = CType(15, Zendevio.Models.ZendevioEnums.ZendevioContactReadEnum),
                                      Optional Scopes As String() = Nothing) As Task(Of Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ZendevioContactModel)) Implements IZendevioAuthentication.SignInAsync
        Return Await SignInAsync(ClientApplicationId, SignInPolicy, isMobile, AccessGroup, ZendevioContactRead,
                                 If(Scopes, AppScopes))
    End Function

    ''' <summary>
    ''' Delegates with the stored client ID, policy and access group.
    ''' </summary>
    Public Async Function SignOutAsync(ByVal isMobile As Boolean, ByVal ZendevioID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext) Implements IZendevioAuthentication.SignOutAsync
        Return Await SignOutAsync(ClientApplicationId, SignInPolicy, ZendevioID, isMobile, AccessGroup)
    End Function


    Private Async Function SignInAsync(ByVal ClientApplicationId As String, ByVal SignInPolicy As String, ByVal isMobile As Boolean, ByVal AccessGroup As String,
                                      ByVal ZendevioContactRead As Models.ZendevioEnums.ZendevioContactReadEnum,
                                      ByVal Scopes As String()) As Task(Of Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ZendevioContactModel))

        Dim clientApp As Microsoft.Identity.Client.IPublicClientApplication = CreateClientApp(ClientApplicationId, SignInPolicy, isMobile, AccessGroup)

        Dim authResult As Microsoft.Identity.Client.AuthenticationResult = Nothing
        ' Get existing accounts that have previously signed in to this application by calling to the cache.
        Dim accounts As IEnumerable(Of Microsoft.Identity.Client.IAccount) = Nothing

        ' The cache must be handed to TokenCacheHelper before GetAccountsAsync reads it. Mobile
        ' builds skip this step.
        If Not isMobile Then TokenCacheHelper.EnableSerialization(CType(clientApp.UserTokenCache, Microsoft.Identity.Client.TokenCache), ClientApplicationId)
        accounts = Await clientApp.GetAccountsAsync()

        'If they didn't log in or lock themselves out then it will try to silently log them in
        Dim account As Microsoft.Identity.Client.IAccount = GetAccountByPolicy(accounts, SignInPolicy)
        ' Any failure of silent acquisition is swallowed and leaves authResult as Nothing, which
        ' sends control to the interactive path below.
        Try
            If account IsNot Nothing Then
                authResult = Await clientApp.AcquireTokenSilent(Scopes, account).ExecuteAsync()
            End If
        Catch
            authResult = Nothing
        End Try

        'It can fail if they are a messy logger
        If authResult Is Nothing OrElse (String.IsNullOrWhiteSpace(authResult.AccessToken) And ZendevioContactRead = 0) Then
            ' Reached when silent sign-in gave nothing, or when the access token is blank and
            ' ZendevioContactRead is 0; a blank token with any other read value is returned as is.
            Try
                ' Interactive sign-in asks for the same Scopes passed in.
                authResult = Await clientApp.AcquireTokenInteractive(Scopes) _
                    .WithAccount(account) _
                    .WithParentActivityOrWindow(ParentActivityOrWindow) _
                    .ExecuteAsync()
            Catch ex As Exception
                ' On failure, the reply carries the message of each exception down the
                ' InnerException chain, each followed by a space, for example "Outer Inner ".
                Dim exceptionReturn As New Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ZendevioContactModel)
                Dim MessageString As String = ""
                Do While ex IsNot Nothing
                    MessageString = $"{MessageString}{ex.Message} "
                    ex = ex.InnerException
                Loop
                exceptionReturn.SetError("Acquire Token Interactive", MessageString, "")
                Return exceptionReturn
            End Try
        End If

        ' If no result was obtained, an empty reply with no model and no token is returned.
        If authResult Is Nothing Then Return New Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ZendevioContactModel)

        ' On desktop, the email from the ID token is stored through TokenCacheHelper; the value
        ' may be Nothing when the token has no "emails" claim.
        If Not (isMobile) And (Not String.IsNullOrWhiteSpace(authResult.IdToken)) Then
            TokenCacheHelper.MungeUserNameIntoCache(GetUsernameFromToken(authResult.IdToken))
        End If

        ' Read values below 2 skip the directory lookup, and the contact holds only the ID.
        ' Guid.Parse throws if UniqueId is not a GUID.
        If ZendevioContactRead < 2 Then
            Dim Contact As New Models.ZendevioContactModel() With {.ZendevioID = Guid.Parse(authResult.UniqueId)}
            Return New Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ZendevioContactModel) With {
                                     .ResultInformation = authResult.AccessToken,
                                     .Model = Contact}
        End If

        ' Asks the directory proxy for the contact at the requested read level.
        Dim client As New ZendevioADProxy
        Dim reply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Models.ZendevioContactModel) = Await client.GetUserByIDAsync(Guid.Parse(authResult.UniqueId),
                                                                                                                          ZendevioContactRead)

        ' Overwrites ResultInformation with the access token, so that both return paths give the
        ' caller the token.
        reply.ResultInformation = authResult.AccessToken

        Return reply
    End Function

    Private Async Function SignOutAsync(ByVal ClientApplicationId As String, ByVal SignInPolicy As String, ByVal ZendevioID As Guid, ByVal isMobile As Boolean, ByVal AccessGroup As String) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' Returned unchanged unless removal raises an MsalException.
        Dim ReturnContext As New Tortenix.Xperios.Core.ServerReplyContext
        Dim clientApp As Microsoft.Identity.Client.IPublicClientApplication = Me.CreateClientApp(ClientApplicationId, SignInPolicy, isMobile, AccessGroup)

        If Not (isMobile) Then TokenCacheHelper.EnableSerialization(CType(clientApp.UserTokenCache, Microsoft.Identity.Client.TokenCache), ClientApplicationId)
        Dim accounts As IEnumerable(Of Microsoft.Identity.Client.IAccount) = Await clientApp.GetAccountsAsync()

        ' When accounts is Nothing, nothing is removed and the untouched context is returned.
        If accounts IsNot Nothing Then
            Try
                For Each account In accounts
                    ' Guid.Empty removes every cached account. Otherwise ObjectId must equal the
                    ' lowercased GUID, a hyphen and the lowercased policy, e.g.
                    ' "<guid>-b2c_1_2021_zendevio_signin_mfa".
                    If ZendevioID = Guid.Empty Then
                        Await clientApp.RemoveAsync(account)
                    ElseIf account.HomeAccountId.ObjectId = $"{ZendevioID.ToString.ToLower}-{SignInPolicy.ToLower}" Then
                        Await clientApp.RemoveAsync(account)
                    End If
                Next account
            Catch ex As Microsoft.Identity.Client.MsalException

                ' An MsalException stops the loop, and accounts removed before it stay removed.
                ReturnContext.Success = False
                ReturnContext.ErrorContext = New Tortenix.Xperios.Core.ErrorContext(ex, "SignOut", "")
            End Try
        End If
        Return ReturnContext
    End Function

End Class
