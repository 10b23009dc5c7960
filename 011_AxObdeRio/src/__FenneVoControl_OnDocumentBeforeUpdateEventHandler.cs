#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for before update; setting e.cancel blocks the update.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentBeforeUpdateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentBeforeUpdateEvent e);
}
#pragma warning restore 1591
