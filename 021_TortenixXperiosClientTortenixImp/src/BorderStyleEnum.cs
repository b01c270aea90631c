/*
 * Border drawing kinds for rows, images and buttons, from hidden to dashed.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public enum BorderStyleEnum
    {
        Hidden = 0,
        Solid = 1,
        Dot = 2,
        Dash = 3
    }
}
