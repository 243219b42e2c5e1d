namespace Fenvovo.ClientAce.DA_Junction
{
    using System.ComponentModel.Design;
    using System.Windows.Forms;
    using System.Resources;

    internal class DAConnectorDesigner : ComponentDesigner
    {
        public DAConnectorDesigner()
        {
        }

        // called when user double clicks this component
        public override void DoDefaultAction()
        {
            Control c = new Control();
            ChmHelper.ShowHelp(c,
                System.Windows.Forms.HelpNavigator.Topic,
                "ClientAce/Overview_DA_Junction.htm");
        }

        // Create a new designer created menu item
        public override DesignerVerbCollection Verbs
        {
            get
            {
                DesignerVerbCollection dvc = new DesignerVerbCollection();

                DesignerVerb oHelpVerb = null;
                oHelpVerb = new DesignerVerb("Help", new System.EventHandler(OpenHelp));
                dvc.Add(oHelpVerb);

                return dvc;
            }
        }

        private void ShowAboutBox(object sender, System.EventArgs e)
        {
            if (Component != null)
            {
                AboutBox d = new AboutBox();
                d.Show();
            }
        }

        private void OpenHelp(object sender, System.EventArgs e)
        {
            DoDefaultAction();
        }
    }
}
