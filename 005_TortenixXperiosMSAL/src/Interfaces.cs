/*
 * Declares the hooks the web sign-in flow in OAuthentication needs: sending the browser to a URL,
 * and saving and looking up a PKCE verifier by state.
 */
namespace Tortenix.Xperios.MSAL
{
    public interface IAuthNavigationService
    {
        Task NavigateToAuthUrlAsync(string url);
    }

    public interface ICodeVerifierStore
    {
        public void Save(string state, string codeVerifier);
        public string Retrieve(string state);
    }
}
