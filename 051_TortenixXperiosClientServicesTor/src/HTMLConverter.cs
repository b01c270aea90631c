/*
 * Declares an empty converter type with only a parameterless constructor.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class HTMLConverter
    {
        public HTMLConverter()
        {
        }
    }
}
