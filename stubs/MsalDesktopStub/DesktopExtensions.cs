// Stands in for Microsoft.Identity.Client.Desktop (its DesktopExtensions), which is not served.
// On .NET Framework, Microsoft.Identity.Client itself brings the embedded web view (the Windows
// Forms browser dialog that WithUseEmbeddedWebView(true) opens), so the builder is returned as
// it is and sign-in uses that built-in view.
using Microsoft.Identity.Client;

namespace Microsoft.Identity.Client.Desktop
{
    public static class DesktopExtensions
    {
        public static PublicClientApplicationBuilder WithWindowsEmbeddedBrowserSupport(this PublicClientApplicationBuilder builder)
        {
            return builder;
        }
    }
}
