#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for mouse wheel; setting e.cancel cancels the scroll.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentMouseWheelEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentMouseWheelEvent e);
}
#pragma warning restore 1591
