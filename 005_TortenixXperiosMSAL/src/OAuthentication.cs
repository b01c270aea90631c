/*
 * Runs an OAuth 2.0 authorization-code sign-in with PKCE and turns the returned ID token into an
 * OAuthClaim, keeping the refresh token only in encrypted form. Setting OAuthProvider fills the
 * static client id, authority, tenant, scopes and redirect URI. GetAuthorizationUrl,
 * ExchangeCodeAsync and RefreshTokenAsync read those settings, so a provider must be set before
 * any sign-in; the two-argument constructor does this. The parameterless SignInAsync opens the
 * system browser and waits on a local HttpListener for the redirect. The overload taking a
 * navigation service and verifier store only starts the flow, and HandleOAuthCallbackAsync
 * finishes it. Successful sign-in, refresh and callback paths end in DecodeTokenResonse, and their
 * failures are recorded in the returned ServerReplyContext instead of being thrown.
 */
using Microsoft.Identity.Client;
using Tortenix.Xperios.Core;
using System.Collections.Specialized;
using System.Diagnostics;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.Json;
using System.Web;

namespace Tortenix.Xperios.MSAL
{
    public class OAuthentication : IOAuthentication
    {
        /// <summary>
        /// The same key is used to encrypt the refresh token in DecodeTokenResonse and to decrypt
        /// it in RefreshAsync.
        /// </summary>
        private static readonly string CryptKey = "YOUR_32_CHARACTER_ENCRYPTION_KEY";
        private OAuthProviderEnum oAuthProvider;
        /// <summary>
        /// Assigned only in the two-argument constructor; the OAuthProvider setter reads it to pick
        /// the redirect URI.
        /// </summary>
        private readonly OAuthModeEnum OAuthMode;


        /// <summary>
        /// Shared by the localhost redirect URI and the HttpListener prefix in SignInAsync; the two
        /// strings must match exactly for the redirect to reach the listener.
        /// </summary>
        private readonly static int LocalPort = 52331;
        /// <summary>
        /// These settings are static, so every OAuthentication instance shares them, and the last
        /// OAuthProvider assignment on any instance decides what all instances send.
        /// </summary>
        static string LoginAuthority = "";
        static string TenantId = "";
        static string ClientId = "";
        static string RedirectUri = "";
        static string[] appScopes = [];

        public OAuthProviderEnum OAuthProvider
        {
            get => oAuthProvider;
            // The backing field is written before the provider check, so after the exception
            // OAuthProvider reports the rejected value while the static settings keep whatever an
            // earlier assignment left.
            set
            {
                oAuthProvider = value;
                if (oAuthProvider == OAuthProviderEnum.Microsoft365)
                {
                    ClientId = "YOUR_AZURE_CLIENT_ID";
                    LoginAuthority = $"https://login.microsoftonline.com/";
                    TenantId = "organizations";
                    // These scopes are joined with spaces for the scope parameter of both the
                    // authorize URL and the token requests; offline_access is what asks for the
                    // refresh token that DecodeTokenResonse encrypts.
                    appScopes = [
                        "openid",
                        "profile",
                        "Mail.Read",
                        "Mail.Send",
                        "offline_access"
                        ];
                    // The WPF and localhost modes redirect to the local listener used by the
                    // parameterless SignInAsync; the web server mode redirects to the hosted
                    // callback handled by HandleOAuthCallbackAsync.
                    if (OAuthMode == OAuthModeEnum.WPF || OAuthMode== OAuthModeEnum.Localhost)
                    {
                        //Local
                        RedirectUri = $"http://localhost:{LocalPort}/";
                    }
                    else
                    {
                        RedirectUri = "https://live.login.example/signin-oidc/";

                    }
                }
                else
                {
                    throw new NotImplementedException($"The specified OAuth provider is not implemented.");
                }
            }
        }

        public OAuthClaim Claim { get; set; }

        public string? RefreshTokenEncrypted { get; set; }

        /// <summary>
        /// Sets neither mode nor provider, so the static settings stay as a previous instance left
        /// them.
        /// </summary>
        public OAuthentication()
        {
        }


        public OAuthentication(OAuthProviderEnum oAuthProvider, OAuthModeEnum oAuthMode)
        {
            // The mode must be assigned before the provider, because the provider setter reads
            // OAuthMode; in the other order the redirect would be chosen from the field's default
            // value.
            OAuthMode = oAuthMode;
            OAuthProvider = oAuthProvider;
        }

        public async Task<ServerReplyContext> SignInAsync()
        {
            var reply = new ServerReplyContext();

            try
            {
                var (codeVerifier, codeChallenge) = GeneratePkcePair();
                // GetAuthorizationUrl returns a path relative to the authority, so the two are
                // concatenated, giving for Microsoft365 the authority followed by
                // organizations/oauth2/v2.0/authorize?....
                var url = LoginAuthority + GetAuthorizationUrl(codeChallenge);


                using var listener = new HttpListener();
                listener.Prefixes.Add($"http://localhost:{LocalPort}/");
                // The listener is started before the browser is opened, so the port is already
                // listening when the redirect arrives.
                listener.Start();

                // Open the browser
                Process.Start(new ProcessStartInfo { FileName = url, UseShellExecute = true });

                // Wait for redirect with code
                var context = await listener.GetContextAsync();
                // Only the first request to the prefix is handled, and its code parameter is used
                // as it is: no error or state parameter is checked here.
                NameValueCollection query = context.Request.QueryString;
                string code = query["code"];

                var response = context.Response;
                // The reply is written and closed before the token exchange, so the browser shows
                // the message even if the exchange later fails.
                var buffer = System.Text.Encoding.UTF8.GetBytes("Login complete. You may close this window.");
                response.ContentLength64 = buffer.Length;
                await response.OutputStream.WriteAsync(buffer, 0, buffer.Length);
                response.OutputStream.Close();

                listener.Stop();

                // Exchange code for token
                var tokenResponse = await ExchangeCodeAsync(code, codeVerifier);
                
                // This sets Claim and RefreshTokenEncrypted; on this path the reply carries no
                // error.
                DecodeTokenResonse(tokenResponse);
            }
            catch (Exception ex)
            {
                reply.SetError("Acquire Token Interactive", ex, "SignIn");
            }

            return reply;
        }


        /// <summary>
        /// Returns as soon as navigation has been requested, with no token yet; Claim changes only
        /// when HandleOAuthCallbackAsync is later called with a store holding the same state.
        /// </summary>
        public async Task<ServerReplyContext> SignInAsync(IAuthNavigationService navigationService, ICodeVerifierStore verifierStore)
        {
            var reply = new ServerReplyContext();

            try
            {
                // Generate PKCE pair
                var (codeVerifier, codeChallenge) = GeneratePkcePair();

                // Save verifier to secure storage (UUID as state)
                var state = Guid.NewGuid().ToString();
                // The verifier is kept under the state value until the callback; the
                // authorization URL built below carries this state.
                verifierStore.Save(state, codeVerifier);

                // Compose authorization URL with PKCE challenge
                var url = LoginAuthority + GetAuthorizationUrl(codeChallenge) + "&state=" + Uri.EscapeDataString(state);

                // Redirect browser to URL
                await navigationService.NavigateToAuthUrlAsync(url);
                
            }
            catch (Exception ex)
            {
                reply.SetError("Acquire Token Web", ex, "WebSignInAsync");
            }

            return reply;
        }


        /// <summary>
        /// Clears only the local claim and encrypted token; nothing is sent to the provider and the
        /// static settings are left as they are.
        /// </summary>
        public ServerReplyContext SignOut()
        {
            var reply = new ServerReplyContext();
            Claim = null;
            RefreshTokenEncrypted = null;
            return reply;
        }

        /// <summary>
        /// Expects a value produced earlier in RefreshTokenEncrypted. It is decrypted, sent as a
        /// refresh grant, and the reply is handled by DecodeTokenResonse, which replaces Claim and
        /// re-encrypts the newly returned refresh token. A response without id_token fails there
        /// and is reported as a Refresh Token error.
        /// </summary>
        public async Task<ServerReplyContext> RefreshAsync(string refreshTokenEncoded)
        {
            var reply = new ServerReplyContext();


            try
            {
                var crypto = new Cryptography(CryptKey);
                var refreshToken = crypto.DecryptData(refreshTokenEncoded);
                var tokenResponse = await RefreshTokenAsync(refreshToken);
                DecodeTokenResonse(tokenResponse);
            }
            catch (Exception ex)
            {
                reply.SetError("Refresh Token", ex, "RefreshAsync");
            }

            return reply;
        }

        /// <summary>
        /// Checks the provider's error before the code, so an error reply is never exchanged. What
        /// Retrieve returns for an unknown state depends on the store implementation.
        /// </summary>
        public async Task<ServerReplyContext> HandleOAuthCallbackAsync(string code, string state, string error, ICodeVerifierStore verifierStore)
        {
            var reply = new ServerReplyContext();

            try
            {
                if (!string.IsNullOrEmpty(error))
                {
                    reply.SetError("OAuth error", new Exception(error), "Callback");
                    return reply;
                }

                if (string.IsNullOrEmpty(code))
                {
                    reply.SetError("HandleOAuthCallback", "Missing Code", "");
                    return reply;
                }

                var codeVerifier = verifierStore.Retrieve(state!);
                var token = await ExchangeCodeAsync(code, codeVerifier);

                DecodeTokenResonse(token);

            }
            catch (Exception ex)
            {
                reply.SetError("Callback failure", ex, "Callback");
            }

            return reply;

        }
               

        /// <summary>
        /// 32 random bytes give a 43-character verifier: Base64 gives 44 characters, and the single
        /// '=' pad is then stripped. The SHA-256 of the verifier is 32 bytes and encodes the same
        /// way into a 43-character challenge, matching the S256 method in GetAuthorizationUrl.
        /// </summary>
        public static (string codeVerifier, string codeChallenge) GeneratePkcePair()
        {
            using var rng = RandomNumberGenerator.Create();
            var bytes = new byte[32];
            rng.GetBytes(bytes);
            var codeVerifier = Base64UrlEncode(bytes);
            var codeChallenge = Base64UrlEncode(SHA256Hash(codeVerifier));
            return (codeVerifier, codeChallenge);
        }

        /// <summary>
        /// Property names are snake_case to match the token endpoint's JSON fields, since
        /// JsonSerializer by default matches names exactly and case-sensitively.
        /// </summary>
        public class TokenResponse
        {
            public string token_type { get; set; }
            public string scope { get; set; }
            public int expires_in { get; set; }
            public string access_token { get; set; }
            public string refresh_token { get; set; }
            public string id_token { get; set; }

           
        }

        public static string GetAuthorizationUrl(string codeChallenge)
        {
            // The collection returned by ParseQueryString URL-encodes its values when turned into
            // a string, so scopes and the redirect URI are escaped in the result.
            var query = HttpUtility.ParseQueryString(string.Empty);
            query["client_id"] = ClientId;
            query["response_type"] = "code";
            query["redirect_uri"] = RedirectUri;
            // response_mode=query makes the code arrive in the query string, which is where both
            // the local listener and the callback read it.
            query["response_mode"] = "query";
            query["scope"] = string.Join(" ", appScopes);
            query["code_challenge"] = codeChallenge;
            query["code_challenge_method"] = "S256";
            return $"{TenantId}/oauth2/v2.0/authorize?{query}";
        }

        /// <summary>
        /// redirect_uri must equal the value sent in the authorize request; both read RedirectUri,
        /// so it must not change between the two steps. A non-success status throws from
        /// EnsureSuccessStatusCode, and callers catch that.
        /// </summary>
        public static async Task<TokenResponse> ExchangeCodeAsync(string code, string codeVerifier)
        {
            using var client = new HttpClient();

            var content = new FormUrlEncodedContent(new[]
            {
                new KeyValuePair<string, string>("client_id", ClientId),
                new KeyValuePair<string, string>("grant_type", "authorization_code"),
                new KeyValuePair<string, string>("code", code),
                new KeyValuePair<string, string>("redirect_uri", RedirectUri),
                new KeyValuePair<string, string>("code_verifier", codeVerifier),
                new KeyValuePair<string, string>("scope", string.Join(" ", appScopes)),
            });

            var response = await client.PostAsync(LoginAuthority + TenantId + "/oauth2/v2.0/token", content);
            response.EnsureSuccessStatusCode();

            var json = await response.Content.ReadAsStringAsync();
            return JsonSerializer.Deserialize<TokenResponse>(json);
        }

        /// <summary>
        /// Uses the same token endpoint as the code exchange, but sends no redirect URI or
        /// verifier.
        /// </summary>
        public static async Task<TokenResponse> RefreshTokenAsync(string refreshToken)
        {
            using var client = new HttpClient();

            var content = new FormUrlEncodedContent(new[]
            {
                new KeyValuePair<string, string>("client_id", ClientId),
                new KeyValuePair<string, string>("grant_type", "refresh_token"),
                new KeyValuePair<string, string>("refresh_token", refreshToken),
                new KeyValuePair<string, string>("scope", string.Join(" ", appScopes)),
            });

            var response = await client.PostAsync(LoginAuthority + TenantId + "/oauth2/v2.0/token", content);
            response.EnsureSuccessStatusCode();

            var json = await response.Content.ReadAsStringAsync();
            return JsonSerializer.Deserialize<TokenResponse>(json);
        }

        

        private static string Base64UrlEncode(byte[] input)
        {
            // Example: bytes FB FF become "+/8=" in Base64 and "-_8" after the replacements.
            return Convert.ToBase64String(input).Replace("+", "-").Replace("/", "_").Replace("=", "");
        }
        private static byte[] Base64UrlDecode(string input)
        {
            // This reverses Base64UrlEncode and restores padding from the length modulo 4; for
            // example, "-_8" has length 3 and becomes "+/8=".
            input = input.Replace('-', '+').Replace('_', '/');
            switch (input.Length % 4)
            {
                case 2: input += "=="; break;
                case 3: input += "="; break;
                case 1: input += "==="; break;
            }
            return Convert.FromBase64String(input);
        }

        /// <summary>
        /// Reads the ID token payload, which is the middle of the three dot-separated parts, as
        /// JSON. Every top-level property goes into RawClaims, and known names are also copied into
        /// typed fields. A new OAuthClaim replaces the old one on every call.
        /// </summary>
        private void DecodeTokenResonse(TokenResponse token)
        {
            // Decode JWT payload

            var parts = token.id_token.Split('.');
            if (parts.Length != 3) throw new ArgumentException("Invalid JWT format");

            var payloadBase64 = parts[1];
            var payloadBytes = Base64UrlDecode(payloadBase64);
            var payloadJson = JsonDocument.Parse(payloadBytes);



            Claim = new OAuthClaim();

            foreach (JsonProperty prop in payloadJson.RootElement.EnumerateObject())
            {
                // JsonElement.ToString gives the plain value for strings and the raw JSON text for
                // numbers, arrays and objects, so an array-valued aud is stored as JSON text.
                var val = prop.Value.ToString();
                Claim.RawClaims[prop.Name] = val;

                switch (prop.Name)
                {
                    case "sub":
                        Claim.SubId = val;
                        break;
                    case "name":
                        Claim.Name = val;
                        break;
                    case "email":
                        Claim.Email = val;
                        break;
                    case "preferred_username":
                        Claim.PreferredUsername = val;
                        break;
                    case "iss":
                        Claim.Issuer = val;
                        break;
                    case "aud":
                        Claim.Audience = val;
                        break;
                    case "exp":
                        // A non-integer exp fails TryParse and leaves Expiry unset.
                        if (long.TryParse(val, out var expUnix))
                        {
                            Claim.Expiry = DateTimeOffset.FromUnixTimeSeconds(expUnix);
                        }
                        break;
                }

            }
            var crypto = new Cryptography(CryptKey);
            // Runs after Claim is replaced, so if encryption throws, the new claim is already in
            // place.
            RefreshTokenEncrypted = crypto.EncryptData(token.refresh_token);

        }

        

        private static byte[] SHA256Hash(string input)
        {
            using var sha256 = SHA256.Create();
            // The verifier holds only Base64url characters, so its UTF-8 bytes are its ASCII
            // bytes, which is what the S256 challenge is computed over.
            return sha256.ComputeHash(Encoding.UTF8.GetBytes(input));
        }
    }
}
