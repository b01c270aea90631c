/*
 * Presents an MSAL AuthenticationResult as IZendevioClaim. The access token is given only while
 * more than five minutes remain, the unique id is given as a Guid, and each profile field is read
 * from the result's ClaimsPrincipal by claim type, with an empty string when the claim is absent.
 */
using Microsoft.Identity.Client;
using Tortenix.Xperios.Core;

namespace Tortenix.Xperios.MSAL
{
    public class ZendevioClaim : IZendevioClaim
    {
        private AuthenticationResult authResult;

        public ZendevioClaim(AuthenticationResult AuthResult)
        {
            authResult= AuthResult;
        }

        /// <summary>
        /// Returns null once less than five minutes remain, the same margin SignInAsync uses for
        /// reuse. For example, a token with four minutes left gives null, and one with ten minutes
        /// left is returned.
        /// </summary>
        public string AccessToken
        {
            
            get
            {
                if (authResult == null)
                    return null;
                if (authResult.ExpiresOn < DateTimeOffset.UtcNow.AddMinutes(5))
                {
                    return null;
                }
                return authResult?.AccessToken;
            }
        }

        public Guid? ZendevioID
        {
            get
            {
                // Despite the nullable type this getter never returns null; Guid.Parse throws a
                // FormatException when UniqueId is not a GUID.
                return Guid.Parse(authResult.UniqueId);
            }
        }

        public string Town
        {
            get
            {
                // FindFirst returns only the first claim of the given type; any later claims with
                // that type are ignored.
                return authResult.ClaimsPrincipal.FindFirst("city")?.Value??"";
            }
        }

        public string AddressLine1
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("streetAddress")?.Value ?? "";
            }
        }

        public string AddressLine2
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("extension_AddressLine2")?.Value ?? "";
            }
        }

        public string County
        {
            get
            {
                // County is read from the "state" claim.
                return authResult.ClaimsPrincipal.FindFirst("state")?.Value ?? "";
            }
        }

        public string Country
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("country")?.Value ?? "";
            }
        }

        public string Name
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("name")?.Value ?? "";
            }
        }

        public string Title
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("extension_Title")?.Value ?? "";
            }
        }

        public string FirstName
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("given_name")?.Value ?? "";
            }
        }

        public string Surname
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("family_name")?.Value ?? "";
            }
        }
        public string LandLine
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("extension_LandLine")?.Value ?? "";
            }
        }

        public string Mobile
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("extension_Mobile")?.Value ?? "";
            }
        }

        public string LanguageCode
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("extension_LanguageCode")?.Value ?? "";
            }
        }

        public string PostCode
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("postalcode")?.Value ?? "";
            }
        }

        public string ZendevioRole
        {
            get
            {
                return authResult.ClaimsPrincipal.FindFirst("extension_ZendevioRole")?.Value ?? "";
            }
        }

        public string Email
        {
            get
            {
                // Email is taken from the first claim of type "emails".
                return authResult.ClaimsPrincipal.FindFirst("emails")?.Value ?? "";
            }

        }
    }
}
