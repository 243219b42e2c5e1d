namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    ///  A class providing implementation for COM-Server in the tree view.
    /// </summary>
    internal class COMServer: Server, IDABrowsable
    {
        public COMServer(TreeNodeBase parent, string name, int imageIndex, bool browseChildren, bool browseStatus, bool browseCapabilities, bool isRebrowsable, IBrowseAPI api)
           : base(parent, name, imageIndex, browseChildren, browseStatus, browseCapabilities, isRebrowsable, api)
        {
        }

        /// <summary>Sets the url.</summary>
        /// <param name="url">The url string of the opc server (DCOM://*...).</param>
        public void SetUrl(string url)
        {
            // The string form is parsed into a new OpcUrl; the other overload keeps the given
            // instance.
            m_Url = new OpcUrl(url);
        }

        /// <summary>Sets the url.</summary>
        /// <param name="url">An instance of an OPCUrl.</param>
        public void SetUrl(OpcUrl url)
        {
            m_Url = url;
        }

        /// <summary>The OpcUrl of this DCOM-OpcServer.</summary>
        public override OpcUrl GetUrl()
        {
            // Null until one of the SetUrl overloads is called.
            return m_Url;
        }

        /// <summary>The OpcUrl of this DCOM-OpcServer.</summary>
        private OpcUrl m_Url = null;
       
   }
}
