using System;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>An item of a DA server as the item browser shows and hands it out.</summary>
    public class OpcDaItem
    {
        private string       m_Name         = string.Empty;
        private string       m_ItemName     = string.Empty;
        private string       m_ItemPath     = string.Empty;
        private Type         m_DataType     = null;
        private AccessRights m_AccessRights = AccessRights.NOTDEFINED;
        private string       m_ServerUrl    = string.Empty;

        public OpcDaItem()
        {
        }

        /// <summary>Name shown in the browser.</summary>
        public string Name { get { return m_Name; } set { m_Name = value; } }
        /// <summary>Item ID in the server.</summary>
        public string ItemName { get { return m_ItemName; } set { m_ItemName = value; } }
        public string ItemPath { get { return m_ItemPath; } set { m_ItemPath = value; } }
        /// <summary>Canonical data type of the item, null while unknown.</summary>
        public Type DataType { get { return m_DataType; } set { m_DataType = value; } }
        public AccessRights AccessRights { get { return m_AccessRights; } set { m_AccessRights = value; } }
        /// <summary>URL of the server holding the item.</summary>
        public string ServerUrl { get { return m_ServerUrl; } set { m_ServerUrl = value; } }

        public override string ToString()
        {
            return m_ItemName;
        }
    }
}
