#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for drag start; setting e.cancel stops the drag.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentDragStartEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentDragStartEvent e);
}
#pragma warning restore 1591
