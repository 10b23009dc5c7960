/*
 * Receives __SODocuments events from the COM source and passes each one to its delegate if that
 * delegate is set. The provider fills one delegate per helper and records the Advise cookie here.
 */
namespace ObdeRio
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// With no class interface, COM sees only the __SODocuments methods.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __SODocuments_SinkHelper : __SODocuments
    {
        public __SODocuments_BeforeClearEventHandler m_BeforeClearDelegate;
        public __SODocuments_OnRegisterDocumentCompleteEventHandler m_OnRegisterDocumentCompleteDelegate;
        public __SODocuments_OnDocumentActivatedEventHandler m_OnDocumentActivatedDelegate;
        /// <summary>
        /// Set by the provider from Advise and used later to Unadvise this helper.
        /// </summary>
        public int m_dwCookie;

        public void BeforeClear()
        {
            if (m_BeforeClearDelegate != null) m_BeforeClearDelegate();
        }

        public void OnRegisterDocumentComplete()
        {
            if (m_OnRegisterDocumentCompleteDelegate != null) m_OnRegisterDocumentCompleteDelegate();
        }

        /// <summary>
        /// a is passed by ref through to the handler, so a replaced document reaches the COM
        /// caller.
        /// </summary>
        public void OnDocumentActivated(ref mshtml.DispHTMLDocument a)
        {
            if (m_OnDocumentActivatedDelegate != null) m_OnDocumentActivatedDelegate(ref a);
        }

        internal __SODocuments_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_BeforeClearDelegate = null;
            this.m_OnRegisterDocumentCompleteDelegate = null;
            this.m_OnDocumentActivatedDelegate = null;
        }
    }
}
