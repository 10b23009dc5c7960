#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for double clicks; setting e.cancel cancels the double click.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentDoubleClickEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentDoubleClickEvent e);
}
#pragma warning restore 1591
