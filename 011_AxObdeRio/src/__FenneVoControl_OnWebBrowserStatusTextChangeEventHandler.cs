#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for status text changes; nothing is returned to the control.
    /// </summary>
    public delegate void __FenneVoControl_OnWebBrowserStatusTextChangeEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserStatusTextChangeEvent e);
}
#pragma warning restore 1591
