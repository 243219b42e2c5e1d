using System;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>Arguments of the item browser's ServerAdded and ServerRemoved events.</summary>
    public class ItemBrowserEventArgs : EventArgs
    {
        private OpcUrl[] m_Urls;
        private int      m_CurrentServerCount;

        public ItemBrowserEventArgs(OpcUrl url, int currentServerCount) : this(new OpcUrl[] { url }, currentServerCount)
        {
        }

        public ItemBrowserEventArgs(OpcUrl[] urls, int currentServerCount)
        {
            m_Urls = urls;
            m_CurrentServerCount = currentServerCount;
        }

        /// <summary>The server added or removed (the first of them).</summary>
        public OpcUrl Url { get { return m_Urls.Length > 0 ? m_Urls[0] : null; } }
        /// <summary>All servers added or removed.</summary>
        public OpcUrl[] Urls { get { return m_Urls; } }
        /// <summary>Number of servers in the browser after the change.</summary>
        public int CurrentServerCount { get { return m_CurrentServerCount; } }
    }
}
