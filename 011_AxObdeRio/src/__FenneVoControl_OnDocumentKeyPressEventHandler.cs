#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for key presses; setting e.cancel cancels the key press.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentKeyPressEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentKeyPressEvent e);
}
#pragma warning restore 1591
