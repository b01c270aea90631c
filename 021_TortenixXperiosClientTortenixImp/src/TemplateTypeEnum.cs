/*
 * Kind of impression template: a newsletter or a blog.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public enum TemplateTypeEnum
    {
        NewsLetter = 0,
        Blog = 1
    }
}
