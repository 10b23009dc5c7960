#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for before deactivate; setting e.cancel blocks deactivation.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentBeforeDeactivateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentBeforeDeactivateEvent e);
}
#pragma warning restore 1591
