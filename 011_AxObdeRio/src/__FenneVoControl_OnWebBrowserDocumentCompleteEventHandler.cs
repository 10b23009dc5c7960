#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for document complete; e.uRL is informational only.
    /// </summary>
    public delegate void __FenneVoControl_OnWebBrowserDocumentCompleteEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserDocumentCompleteEvent e);
}
#pragma warning restore 1591
