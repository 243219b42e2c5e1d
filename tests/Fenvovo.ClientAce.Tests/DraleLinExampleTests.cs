using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Fenvovo.ClientAce.DraleLin;
using Fenvovo.ClientAce.OpcDaClient;
using Xunit;

namespace Fenvovo.ClientAce.Tests
{
    /// <summary>The channel-settings and server-state controls (013) through their example program.</summary>
    public class DraleLinExampleTests
    {
        private static string Text(Control parent, string name)
        {
            return parent.Controls.Find(name, true)[0].Text;
        }

        // The controls show the channel's settings and the server state from the server's items,
        // and follow a setting when it is written.
        [Fact]
        public void ControlsShowChannelSettingsAndServerState()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (DraleLinExample.ExampleForm form = new DraleLinExample.ExampleForm())
                {
                    form.Show();
                    DaServerMgtTests.PumpUntil(() => Text(form, "textBoxBaudRate") == "9600" && Text(form, "textBoxClientCount").Length > 0);
                    Assert.Equal("9600", Text(form, "textBoxBaudRate"));
                    Assert.Equal("TCP/IP", Text(form, "textBoxEncapsulationProtocol"));
                    Assert.True(int.Parse(Text(form, "textBoxClientCount")) >= 2);
                    Assert.True(int.Parse(Text(form, "textBoxActiveTagCount")) > 0);

                    DaServerMgt mgt = DaServerMgtTests.Connected();
                    ItemIdentifier[] ids = { new ItemIdentifier("Channel1._System._BaudRate", "") };
                    ItemValue value = new ItemValue();
                    value.Value = 19200;
                    Assert.Equal(ReturnCode.SUCCEEDED, mgt.Write(ref ids, new[] { value }));
                    DaServerMgtTests.PumpUntil(() => Text(form, "textBoxBaudRate") == "19200");
                    Assert.Equal("19200", Text(form, "textBoxBaudRate"));
                    mgt.Disconnect();
                    form.Close();
                }
            });
        }

        // The Network Adapter box shows the adapter that the server names for the channel.
        [Fact]
        public void NetworkAdapterBoxShowsTheServersAdapter()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (DraleLinExample.ExampleForm form = new DraleLinExample.ExampleForm())
                {
                    form.Show();
                    DaServerMgtTests.PumpUntil(() => Text(form, "comboBoxNetworkAdapter") == "Default");
                    Assert.Equal("Default", Text(form, "comboBoxNetworkAdapter"));
                    form.Close();
                }
            });
        }

        // Diagnostics switched off and on again comes back as the second page, the others behind
        // it in their order.
        [Fact]
        public void DiagnosticsPageReturnsSecondWithTheOtherPagesInOrder()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (DraleLinExample.ExampleForm form = new DraleLinExample.ExampleForm())
                {
                    form.Show();
                    TabControl tabs = (TabControl)form.Controls.Find("tabControl", true)[0];
                    CheckBox diagnostics = (CheckBox)form.Controls.Find("checkBoxEnableDiagnostics", true)[0];
                    DaServerMgtTests.PumpUntil(() => Text(form, "textBoxBaudRate") == "9600" && diagnostics.Checked);
                    diagnostics.Checked = false;
                    List<string> pages = tabs.TabPages.Cast<TabPage>().Select(p => p.Text).ToList();
                    diagnostics.Checked = true;
                    pages.Insert(1, "Diagnostics");
                    Assert.Equal(pages, tabs.TabPages.Cast<TabPage>().Select(p => p.Text));
                    form.Close();
                }
            });
        }

        // A server may send the channel's adapter ahead of the adapter list in an update: the box
        // selects the adapter once the list holds it.
        [Fact]
        public void NetworkAdapterSentBeforeTheListIsSelectedOnceTheListArrives()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (DraleLinExample.ExampleForm form = new DraleLinExample.ExampleForm())
                {
                    // Not shown yet, so the subscription sends nothing of its own.
                    ComboBox box = (ComboBox)form.Controls.Find("comboBoxNetworkAdapter", true)[0];
                    OpcDaClientInternal.ItemValueCallback adapter = new OpcDaClientInternal.ItemValueCallback();
                    adapter.ClientHandle = box;
                    adapter.Value = "Default";
                    OpcDaClientInternal.ItemValueCallback list = new OpcDaClientInternal.ItemValueCallback();
                    list.ClientHandle = "._System._AvailableNetworkAdapters";
                    list.Value = "Default;eth0;lo";
                    typeof(ClientAceRalneFenChannelSettings).GetMethod("CallbackMethod", BindingFlags.NonPublic | BindingFlags.Instance)
                        .Invoke(form.channelSettings, new object[] { 0, true, true, new[] { adapter, list } });
                    Assert.Equal("Default", box.SelectedItem);
                }
            });
        }
    }
}
