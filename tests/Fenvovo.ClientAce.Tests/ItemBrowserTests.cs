using System.Collections.Generic;
using System.Windows.Forms;
using Fenvovo.ClientAce.BrowseControls;
using Xunit;

namespace Fenvovo.ClientAce.Tests
{
    /// <summary>The browse controls (011) on a form, browsing the stand-in server.</summary>
    public class ItemBrowserTests
    {
        private static IEnumerable<T> Find<T>(Control parent) where T : Control
        {
            foreach (Control c in parent.Controls)
            {
                if (c is T)
                    yield return (T)c;
                foreach (T inner in Find<T>(c))
                    yield return inner;
            }
        }

        private static TreeNode FindNode(TreeNodeCollection nodes, string text)
        {
            foreach (TreeNode n in nodes)
            {
                if (n.Text == text)
                    return n;
                TreeNode inner = FindNode(n.Nodes, text);
                if (inner != null)
                    return inner;
            }
            return null;
        }

        // As in NewItemForm: connect the item browser to the server, open a branch, select its
        // items and take them with their IDs and data types.
        [Fact]
        public void ItemBrowserListsTheServersItems()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (Form form = new Form())
                {
                    // Set up as NewItemForm's designer does.
                    ClientAceItemBrowser browser = new ClientAceItemBrowser();
                    browser.AllowMultipleServers = false;
                    browser.ShowInternalServerBrowser = false;
                    browser.ShowItemList = true;
                    browser.ShowItemsInTree = true;
                    browser.ShowPropertiesInBrackets = false;
                    browser.ShowPropertiesInTree = false;
                    browser.ShowPropertyList = true;
                    browser.Dock = DockStyle.Fill;
                    int selectedCount = 0;
                    browser.ItemsSelected += (sender, count) => selectedCount = count;
                    form.Controls.Add(browser);
                    form.Show();
                    browser.AddServer(DaServerMgtTests.StandInUrl());
                    browser.Connect(DaServerMgtTests.StandInUrl());

                    TreeView tree = new List<TreeView>(Find<TreeView>(browser))[0];
                    TreeNode root = tree.Nodes[tree.Nodes.Count - 1];
                    root.Expand();
                    DaServerMgtTests.PumpUntil(() => FindNode(tree.Nodes, "Simulation") != null);
                    TreeNode branch = FindNode(tree.Nodes, "Simulation");
                    Assert.NotNull(branch);
                    branch.Expand();
                    tree.SelectedNode = branch;
                    Application.DoEvents();

                    ListView list = new List<ListView>(Find<ListView>(browser)).Find(l => l.Items.Count > 0);
                    Assert.NotNull(list);
                    foreach (ListViewItem item in list.Items)
                        item.Selected = true;
                    Application.DoEvents();
                    Assert.Equal(7, selectedCount);
                    OpcDaItem[] selected = browser.GetSelectedItems();
                    OpcDaItem int16 = System.Array.Find(selected, i => i.ItemName == "Simulation.Int16");
                    Assert.NotNull(int16);
                    Assert.Equal(typeof(short), int16.DataType);
                    Assert.Equal(AccessRights.READWRITE, int16.AccessRights);
                    Assert.Equal(7, selected.Length);
                    browser.DisconnectAll();
                }
            });
        }

        // NewServerForm: the server browser lists the stand-in under the local machine.
        [Fact]
        public void ServerBrowserListsTheStandInServer()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (Form form = new Form())
                {
                    ClientAceServerBrowser browser = new ClientAceServerBrowser();
                    ((System.ComponentModel.ISupportInitialize)browser).BeginInit();
                    browser.Dock = DockStyle.Fill;
                    ((System.ComponentModel.ISupportInitialize)browser).EndInit();
                    form.Controls.Add(browser);
                    form.Show();
                    TreeView tree = new List<TreeView>(Find<TreeView>(browser))[0];
                    TreeNode local = tree.Nodes[0];
                    local.Expand();
                    DaServerMgtTests.PumpUntil(() => FindNode(local.Nodes, "Fenvovo.OpcDaStandIn.1") != null);
                    TreeNode server = FindNode(local.Nodes, "Fenvovo.OpcDaStandIn.1");
                    Assert.NotNull(server);
                    tree.SelectedNode = server;
                    Application.DoEvents();
                    Assert.Equal(DaServerMgtTests.StandInUrl(), browser.GetSelectedServer().Url);
                }
            });
        }
    }
}
