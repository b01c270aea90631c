/*
 * Declares HTMLConverter, a public class with no members or behaviour.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class HTMLConverter
{
    
}
