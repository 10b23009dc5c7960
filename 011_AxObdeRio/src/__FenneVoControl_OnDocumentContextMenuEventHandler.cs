#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for the context menu; setting e.cancel suppresses the menu.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentContextMenuEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentContextMenuEvent e);
}
#pragma warning restore 1591
