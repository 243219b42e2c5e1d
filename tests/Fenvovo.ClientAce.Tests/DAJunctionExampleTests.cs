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
    }
}
