#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for before navigate; only e.cancel is returned, e.uRL is not.
    /// </summary>
    public delegate void __FenneVoControl_OnWebBrowserBeforeNavigateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserBeforeNavigateEvent e);
}
#pragma warning restore 1591
