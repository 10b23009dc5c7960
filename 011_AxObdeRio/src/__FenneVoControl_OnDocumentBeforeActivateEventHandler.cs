#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for before activate; setting e.cancel blocks activation.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentBeforeActivateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentBeforeActivateEvent e);
}
#pragma warning restore 1591
