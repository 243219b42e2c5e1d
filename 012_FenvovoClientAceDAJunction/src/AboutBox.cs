using System.Windows.Forms;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>About box of the DA Junction designer: the component's name and version.</summary>
	internal class AboutBox : Form
	{
		public AboutBox()
		{
			Label label = new Label();
			label.Dock = DockStyle.Fill;
			label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			label.Text = "ClientAceDA_Junction " + typeof(ClientAceDA_Junction).Assembly.GetName().Version;
			Controls.Add(label);
			ClientSize = new System.Drawing.Size(300, 100);
			FormBorderStyle = FormBorderStyle.FixedToolWindow;
			StartPosition = FormStartPosition.CenterScreen;
			Text = "About ClientAceDA_Junction";
		}
	}
}
