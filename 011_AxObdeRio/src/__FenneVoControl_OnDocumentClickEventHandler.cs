#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for document clicks; setting e.cancel cancels the click.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentClickEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentClickEvent e);
}
#pragma warning restore 1591
