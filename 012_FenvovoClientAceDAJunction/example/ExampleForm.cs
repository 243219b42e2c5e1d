// Example of the DA Junction component (012): a label shows an OPC item, and the Write button
// (a trigger) writes the text box's value to that item on the OPC DA stand-in server.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Fenvovo.ClientAce.DA_Junction;

namespace DAJunctionExample
{
    public class ExampleForm : Form
    {
        /// <summary>The server of the example: the stand-in, as the server browser lists it.</summary>
        public const string Server = "opcda://localhost/Fenvovo.OpcDaStandIn.1/{6E6F7065-6F70-4364-9A53-74616E64496E}";
        public const string Item = "Simulation.Int32";

        public Label labelValue;
        public TextBox textBoxSetpoint;
        public Button buttonWrite;
        public ClientAceDA_Junction junction;

        public ExampleForm()
        {
            labelValue = new Label();
            textBoxSetpoint = new TextBox();
            buttonWrite = new Button();
            junction = new ClientAceDA_Junction();
            ((ISupportInitialize)junction).BeginInit();
            SuspendLayout();

            labelValue.Name = "labelValue";
            labelValue.SetBounds(12, 12, 260, 23);
            textBoxSetpoint.Name = "textBoxSetpoint";
            textBoxSetpoint.SetBounds(12, 44, 170, 23);
            textBoxSetpoint.Text = "0";
            buttonWrite.Name = "buttonWrite";
            buttonWrite.SetBounds(190, 43, 82, 25);
            buttonWrite.Text = "Write";

            // As the component's configuration dialog writes it: labelValue.Text reads the item,
            // textBoxSetpoint.Text is written to it when buttonWrite is clicked.
            junction.Parent = this;
            junction.Config =
                "<Configuration>" +
                "<Connection Name=\"\" IsActive=\"true\" DisableDataChangeOnFocus=\"false\" Access=\"READ\" UpdateRate=\"100\">" +
                "<Application><Control>labelValue</Control><Property>Text</Property></Application>" +
                "<Opc><Server>" + Server + "</Server><ItemName>" + Item + "</ItemName><ItemPath></ItemPath>" +
                "<ItemType>System.Int32</ItemType><ItemAccessRights>READWRITE</ItemAccessRights></Opc>" +
                "<triggers></triggers></Connection>" +
                "<Connection Name=\"\" IsActive=\"true\" DisableDataChangeOnFocus=\"false\" Access=\"WRITE\">" +
                "<Application><Control>textBoxSetpoint</Control><Property>Text</Property></Application>" +
                "<Opc><Server>" + Server + "</Server><ItemName>" + Item + "</ItemName><ItemPath></ItemPath>" +
                "<ItemType>System.Int32</ItemType><ItemAccessRights>READWRITE</ItemAccessRights></Opc>" +
                "<triggers><trigger><Control>buttonWrite</Control><Event>Click</Event></trigger></triggers></Connection>" +
                "</Configuration>";

            ClientSize = new System.Drawing.Size(284, 80);
            Controls.Add(labelValue);
            Controls.Add(textBoxSetpoint);
            Controls.Add(buttonWrite);
            Name = "ExampleForm";
            Text = "DA Junction example";
            ((ISupportInitialize)junction).EndInit();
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
