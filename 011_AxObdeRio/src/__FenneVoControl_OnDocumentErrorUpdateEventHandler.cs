#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for error update; e.cancel is returned to the control.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentErrorUpdateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentErrorUpdateEvent e);
}
#pragma warning restore 1591
