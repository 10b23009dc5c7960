#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for control select; setting e.cancel blocks the selection.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentControlSelectEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentControlSelectEvent e);
}
#pragma warning restore 1591
