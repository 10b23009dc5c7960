#pragma warning disable 1591

namespace AxObdeRio {
    /// <summary>
    /// Handler for document help; setting e.cancel suppresses the help.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentHelpEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentHelpEvent e);
}
#pragma warning restore 1591
