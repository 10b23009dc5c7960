#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for row exit; setting e.cancel keeps the current row.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentRowExitEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentRowExitEvent e);
}
#pragma warning restore 1591
