using System.Reflection;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcDaClient;
using Xunit;

namespace Fenvovo.ClientAce.Tests
{
    /// <summary>The DA Junction component (012) through its example program.</summary>
    public class DAJunctionExampleTests
    {
        // The trigger (Write button) writes the text box to the item; the server converts it to
        // the item's type and the read connection shows it in the label.
        [Fact]
        public void TriggerWritesBoundPropertyAndReadConnectionShowsIt()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (DAJunctionExample.ExampleForm form = new DAJunctionExample.ExampleForm())
                {
                    form.Show();
                    DaServerMgtTests.PumpUntil(() => form.labelValue.Text.Length > 0);
                    Assert.NotEqual("", form.labelValue.Text);

                    form.textBoxSetpoint.Text = "0815";
                    form.buttonWrite.PerformClick();
                    DaServerMgtTests.PumpUntil(() => form.labelValue.Text == "815");
                    Assert.Equal("815", form.labelValue.Text);

                    DaServerMgt mgt = DaServerMgtTests.Connected();
                    ItemIdentifier[] ids = { new ItemIdentifier(DAJunctionExample.ExampleForm.Item, "") };
                    ItemValue[] values;
                    mgt.Read(0, ref ids, out values);
                    Assert.Equal(815, values[0].Value);
                    mgt.Disconnect();
                    form.Close();
                }
            });
        }

        // A form of the program's own base form (here the example form) still connects, and a
        // mouse trigger on the button writes the text box, whose connection is bound elsewhere.
        [Fact]
        public void DerivedFormConnectsAndMouseTriggerOnAnotherControlWrites()
        {
            DaServerMgtTests.OnUiThread(() =>
            {
                using (DerivedForm form = new DerivedForm())
                {
                    form.Show();
                    DaServerMgtTests.PumpUntil(() => form.labelValue.Text.Length > 0);
                    Assert.NotEqual("", form.labelValue.Text);

                    form.junction.DisconnectAllServers();
                    form.junction.Config = form.junction.Config.Replace("<Event>Click</Event>", "<Event>MouseDown</Event>");
                    form.junction.ReconnectAllServers();
                    form.textBoxSetpoint.Text = "4711";
                    typeof(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic | BindingFlags.Instance)
                        .Invoke(form.buttonWrite, new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
                    DaServerMgtTests.PumpUntil(() => form.labelValue.Text == "4711");
                    Assert.Equal("4711", form.labelValue.Text);
                    form.Close();
                }
            });
        }

        private class DerivedForm : DAJunctionExample.ExampleForm
        {
        }
    }
}
