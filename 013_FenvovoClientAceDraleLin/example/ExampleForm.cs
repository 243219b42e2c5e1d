// Example of the DraleLin controls (013): the settings of channel "Channel1" and the server state,
// both read from the OPC DA stand-in server (its address space OpcDaStandIn.txt holds the channel).
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Fenvovo.ClientAce.DraleLin;

namespace DraleLinExample
{
    public class ExampleForm : Form
    {
        /// <summary>ProgID of the stand-in server on this machine.</summary>
        public const string ServerProgID = "Fenvovo.OpcDaStandIn.1";

        public ClientAceRalneFenChannelSettings channelSettings;
        public ClientAceRalneFenServerState serverState;

        public ExampleForm()
        {
            channelSettings = new ClientAceRalneFenChannelSettings();
            serverState = new ClientAceRalneFenServerState();
            ((ISupportInitialize)channelSettings).BeginInit();
            ((ISupportInitialize)serverState).BeginInit();
            SuspendLayout();

            channelSettings.Name = "channelSettings";
            channelSettings.Location = new System.Drawing.Point(8, 8);
            channelSettings.ProgID = ServerProgID;
            channelSettings.NodeName = "localhost";
            channelSettings.ChannelName = "Channel1";
            serverState.Name = "serverState";
            serverState.Location = new System.Drawing.Point(8, channelSettings.Bottom + 8);
            serverState.ProgID = ServerProgID;
            serverState.NodeName = "localhost";

            Controls.Add(channelSettings);
            Controls.Add(serverState);
            ClientSize = new System.Drawing.Size(Math.Max(channelSettings.Right, serverState.Right) + 8, serverState.Bottom + 8);
            Name = "ExampleForm";
            Text = "DraleLin example";
            ((ISupportInitialize)channelSettings).EndInit();
            ((ISupportInitialize)serverState).EndInit();
            ResumeLayout(false);
        }

        [STAThread]
        public static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new ExampleForm());
        }
    }
}
