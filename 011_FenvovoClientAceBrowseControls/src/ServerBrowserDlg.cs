using System;
using System.Windows.Forms;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>Dialog of the item browser's "add a server" node: a server browser with OK and Cancel.</summary>
    internal class ServerBrowserDlg : Form
    {
        private ClientAceServerBrowser m_ServerBrowser;
        private Button m_ButtonOK;
        private Button m_ButtonCancel;

        public ServerBrowserDlg()
        {
            m_ServerBrowser = new ClientAceServerBrowser();
            m_ButtonOK = new Button();
            m_ButtonCancel = new Button();
            ((System.ComponentModel.ISupportInitialize)m_ServerBrowser).BeginInit();
            SuspendLayout();
            m_ServerBrowser.Dock = DockStyle.Top;
            m_ServerBrowser.Height = 300;
            m_ServerBrowser.SelectionChanged += delegate(bool serverIsSelected) { m_ButtonOK.Enabled = serverIsSelected; };
            m_ButtonOK.Text = "OK";
            m_ButtonOK.Enabled = false;
            m_ButtonOK.DialogResult = DialogResult.OK;
            m_ButtonOK.SetBounds(140, 310, 75, 23);
            m_ButtonCancel.Text = "Cancel";
            m_ButtonCancel.DialogResult = DialogResult.Cancel;
            m_ButtonCancel.SetBounds(225, 310, 75, 23);
            ClientSize = new System.Drawing.Size(310, 343);
            Controls.Add(m_ServerBrowser);
            Controls.Add(m_ButtonOK);
            Controls.Add(m_ButtonCancel);
            AcceptButton = m_ButtonOK;
            CancelButton = m_ButtonCancel;
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Select OPC Server";
            ((System.ComponentModel.ISupportInitialize)m_ServerBrowser).EndInit();
            ResumeLayout(false);
        }

        public ClientAceServerBrowser ServerBrowser { get { return m_ServerBrowser; } }

        /// <summary>The server selected when the dialog closed with OK.</summary>
        public OpcUrl Server { get { return m_ServerBrowser.GetSelectedServer(); } }
    }
}
