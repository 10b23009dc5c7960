#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for selectstart; setting e.cancel blocks the selection.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentselectstartEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentselectstartEvent e);
}
#pragma warning restore 1591
