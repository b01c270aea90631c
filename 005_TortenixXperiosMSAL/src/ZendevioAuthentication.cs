/*
 * Signs a user in through MSAL against a fixed authority and keeps one account in a persisted
 * cross-platform token cache. Each change to the held AuthenticationResult is published as a
 * ZendevioClaim. InitializePublicClientAppAsync builds the public client and attaches the cache,
 * and sign-in and sign-out build it on first use. SignInAsync reuses an unexpired result, then
 * tries a silent token for the cached account, and otherwise falls back to interactive or
 * device-code sign-in. Every assignment to AuthResult rebuilds ZendevioClaim and raises
 * OnSignInChanged, including on sign-out, when the claim becomes null.
 */
using Microsoft.Identity.Client;
using Microsoft.Identity.Client.Desktop;
using Microsoft.Identity.Client.Extensions.Msal;
using Tortenix.Xperios.Core;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Numerics;
using System.Text.Json.Nodes;
using System.Threading.Tasks;
using System.Timers;

namespace Tortenix.Xperios.MSAL
{
    public partial class ZendevioAuthentication : IZendevioAuthentication
    {
        private static readonly string LoginAuthority = $"https://tenant.b2clogin.example/tfp/tenant.onmicrosoft.example/B2C_1_SignIn_MFA/";
        private static readonly string ClientId = "YOUR_B2C_CLIENT_ID";
        private static readonly string[] appScopes = { $"https://tenant.onmicrosoft.example/Xperios/Users.Read", $"https://tenant.onmicrosoft.example/Xperios/Communications.Read" };
        /// <summary>
        /// The field has the same name as its type, so PublicClientApplicationBuilder.Create below
        /// resolves to the type's static factory, not to this field.
        /// </summary>
        private Microsoft.Identity.Client.PublicClientApplicationBuilder PublicClientApplicationBuilder;


        private AuthenticationResult authResult;

        /// <summary>
        /// Raised on every assignment to AuthResult, even when the value is unchanged; handlers
        /// receive null after sign-out.
        /// </summary>
        public event EventHandler<IZendevioClaim> OnSignInChanged;
        private AuthenticationResult AuthResult
        {
            get { return authResult; }
            set
            {
                authResult = value;
                if (authResult != null)
                {
                    ZendevioClaim = new ZendevioClaim(authResult);
                }
                else
                {
                    ZendevioClaim = null;
                }
                OnSignInChanged?.Invoke(this, ZendevioClaim);
            }
        }

        /// <summary>
        /// Set only through the AuthResult setter, so it always reflects the current result.
        /// </summary>
        public IZendevioClaim? ZendevioClaim { get; private set; }

        private static readonly KeyValuePair<string, string> LinuxKeyRingAttr2 = new KeyValuePair<string, string>("ProductGroup", "Tortenix");


        /// <summary>
        /// Stays null until InitializePublicClientAppAsync runs; the public methods test it to
        /// decide whether to initialize.
        /// </summary>
        private IPublicClientApplication ?PublicClientApplication { get; set; }

        /// <summary>
        /// Initializes the PublicClientApplication if it is not already initialized.
        /// MSAL V3 does not lazy load so we need to manually initialize the client
        /// </summary>
        async Task<IAccount> InitializePublicClientAppAsync()
        {
            PublicClientApplicationBuilder = PublicClientApplicationBuilder.
                Create(ClientId).
                WithExperimentalFeatures(true).
                WithAuthority(LoginAuthority, true).
                WithLogging((level, message, pii) => {
                    // Log lines print level and message only; PII logging is switched off.
                    Console.WriteLine($"{level}: {message}");
                }, LogLevel.Verbose, false).
                WithIosKeychainSecurityGroup("com.zendevio.login");

            // The redirect URI is built from the same ClientId. The Windows embedded browser
            // support added here backs the WithUseEmbeddedWebView(true) request in
            // SignInUserInteractivelyAsync.
            PublicClientApplication = PublicClientApplicationBuilder.WithRedirectUri($"msal{ClientId}://auth").
                WithWindowsEmbeddedBrowserSupport().
                Build();

            // The cache is attached before accounts are read, so accounts persisted by an earlier
            // session are visible.
            await AttachTokenCache();

            // If the cache holds more than one account, this call removes them all.
            return await FetchSignedInUserFromCache().ConfigureAwait(false);

        }

        private async Task<IEnumerable<IAccount>> AttachTokenCache()
        {
            // Cache configuration and hook-up to public application. Refer to https://github.com/AzureAD/microsoft-authentication-extensions-for-dotnet/wiki/Cross-platform-Token-Cache#configuring-the-token-cache.
            string clientName = "XperiosAccountCache";
            string cachePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Zendevio");
            // Cache file is named XperiosAccountCache under the roaming application data folder in
            // an Zendevio subfolder.
            var storageProperties = new StorageCreationPropertiesBuilder(clientName, cachePath).Build();
            // RegisterCache ties the user token cache to the file store, so MSAL reads and writes
            // tokens through it.
            var cacheHelper = await MsalCacheHelper.CreateAsync(storageProperties);
            cacheHelper.RegisterCache(this.PublicClientApplication.UserTokenCache);

            return await PublicClientApplication.GetAccountsAsync().ConfigureAwait(false);
        }

        /// <summary>
        /// A non-null Parent is passed on as the parent window or activity for the interactive
        /// prompt.
        /// </summary>
        public async Task<ServerReplyContext> SignInAsync(object ? Parent=null)
        {
            ServerReplyContext reply = new ServerReplyContext();
            if (PublicClientApplication == null)
            {
                await InitializePublicClientAppAsync();
            }

            // A held result with more than five minutes left is reused without touching the cache;
            // the same five-minute margin is used by ZendevioClaim.AccessToken.
            if (AuthResult != null)
            {
                if (AuthResult.ExpiresOn > DateTimeOffset.UtcNow.AddMinutes(5))
                {
                    return reply;
                }
            }


            // Null when the cache holds no account, and also when it held several, which this call
            // then removes.
            IAccount existingUser = await FetchSignedInUserFromCache().ConfigureAwait(false);
            try
            {

                if (existingUser != null)
                {
                    try
                    {
                        // Success assigns AuthResult, which rebuilds the claim and raises
                        // OnSignInChanged.
                        AuthResult = await PublicClientApplication.AcquireTokenSilent(appScopes, existingUser).ExecuteAsync().ConfigureAwait(false);
                        return reply;
                    }
                    catch (MsalUiRequiredException)
                    {
                        // Taken when the cached account can no longer get a token without the user
                        // taking part.
                        return await SignInUserInteractivelyAsync(appScopes, Parent, existingUser);
                    }
                    catch (MsalException msalException)
                    {
                        // Other MSAL failures are returned as errors without trying interactive
                        // sign-in.
                        reply.SetError("Acquire Token Silent", msalException, "SignIn");
                        return reply;
                    }
                }
                else
                {
                    return await SignInUserInteractivelyAsync(appScopes, Parent, null);
                    
                }

            }
            catch (MsalException msalException)
            {
                reply.SetError("Acquire Token Silent", msalException, "SignIn");
                return reply;
            }
        }

        /// <summary>
        /// Uses an embedded web view when MSAL reports the process as user-interactive, and
        /// device-code sign-in otherwise. Errors are recorded in the reply, and AuthResult stays
        /// unchanged.
        /// </summary>
        private async Task<ServerReplyContext> SignInUserInteractivelyAsync(string[] scopes, object? Parent, IAccount? existingAccount = null)
        {
            ServerReplyContext reply = new ServerReplyContext();
            if (PublicClientApplication == null)
            {
                await InitializePublicClientAppAsync();
            }

            if (PublicClientApplication.IsUserInteractive())
            {
                try
                {
                    // Reads the appScopes field, while the device-code branch uses the scopes
                    // parameter; the only caller passes appScopes, so both agree.
                    AcquireTokenInteractiveParameterBuilder builder = PublicClientApplication.AcquireTokenInteractive(appScopes);
                    builder.WithUseEmbeddedWebView(true);
                    if (Parent != null)
                    {
                        builder.WithParentActivityOrWindow(Parent);
                    }

                    AuthResult = await builder.ExecuteAsync();
                }
                catch (Exception ex)
                {
                    reply.SetError("Acquire Token Interactive", ex, "SignIn");
                }
            }
            else
            {
                // This device doesn't have a browser that our dev was aware of.
                // We can't pop-up a window for the user to login so we use device code sign-in
                try
                {
                    AuthResult=await PublicClientApplication .AcquireTokenWithDeviceCode(scopes, deviceCodeResult =>
                    {
                        // The device-code message tells the user where to enter the code;
                        // ExecuteAsync waits until sign-in is completed on another device.
                        Console.WriteLine(deviceCodeResult.Message);
                        return Task.CompletedTask;
                    })
                .ExecuteAsync().ConfigureAwait(false);
                }
                catch (Exception ex)
                {
                    reply.SetError("Acquire Token With Device Code", ex, "SignIn");
                }
            }

            return reply;
        }

        /// <summary>
        /// Clears AuthResult whether or not a cached account exists, so OnSignInChanged fires with
        /// null in both cases.
        /// </summary>
        public async Task<ServerReplyContext> SignOutAsync()
        {
            ServerReplyContext reply = new ServerReplyContext();
            if (PublicClientApplication == null)
            {
                await InitializePublicClientAppAsync();
            }
            IAccount userAccount = await FetchSignedInUserFromCache().ConfigureAwait(false);
            

            if (userAccount == null)
            {
                AuthResult = null;
            }
            else
            {
                await SignOutUserAsync(userAccount).ConfigureAwait(false);
            }
            return reply;
        }

        private async Task SignOutUserAsync(IAccount user)
        {
            // Cleared before the cache removal, so listeners see the sign-out even if RemoveAsync
            // throws.
            AuthResult = null;

            await PublicClientApplication.RemoveAsync(user).ConfigureAwait(false);
        }

        private async Task<IAccount> FetchSignedInUserFromCache()
        {
            IEnumerable<IAccount> accounts = await PublicClientApplication.GetAccountsAsync();
            // At most one account is kept. For example, with two cached accounts both are removed
            // and null is returned, which makes the next SignInAsync sign in interactively.
            if (accounts.Count() > 1)
            {
                foreach (IAccount sl in accounts)
                {
                    await PublicClientApplication.RemoveAsync(sl);
                }
                return null;
            }

            // With zero accounts this gives null; with one it gives that account.
            return accounts.SingleOrDefault();
        }


    }
}
