namespace Tortenix.Xperios.Client.TortenixImpressions
{
    /// <summary>
    /// Where the page is shown or produced; values may be stored.
    /// </summary>
    public enum DisplayOptionEnum
    {
        Dashboard = 0,
        Design = 1,
        HTMLDesktop = 2,
        HTMLMobile = 3,
        Export = 4,
        // Names the callers (TortenixImpressionsViewModel) use for the first two views.
        Details = Dashboard,
        HTMLEdit = Design
    }
}
