#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for document stop; e.cancel is returned to the control.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentStopEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentStopEvent e);
}
#pragma warning restore 1591
