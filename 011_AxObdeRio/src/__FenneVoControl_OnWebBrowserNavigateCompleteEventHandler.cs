#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for navigate complete; e.uRL is informational only.
    /// </summary>
    public delegate void __FenneVoControl_OnWebBrowserNavigateCompleteEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserNavigateCompleteEvent e);
}
#pragma warning restore 1591
