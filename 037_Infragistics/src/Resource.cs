/*
 * Looks up strings by resource name, forwarding each call to the global SR.GetString.
 */
using System.Runtime.CompilerServices;

namespace Infragistics
{
    internal static class Resource
    {
        public static string GetString(string resourceName)
        {
            return global::SR.GetString(resourceName);
        }
    }
}
