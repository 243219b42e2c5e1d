// Stand-in for Neodynamic's BarcodeBuilderUI (Neodynamic.SDK.BarcodeBuilderUI): the panel of the barcode
// wizard where the user picks the symbology and types the code and text, with a preview of the barcode.
using System;
using System.Windows.Forms;

namespace Neodynamic.SDK.BarcodeBuilderUI
{
    public class BarcodeBuilderUI : UserControl
    {
        readonly ComboBox symbology = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Left = 90, Top = 5, Width = 160 };
        readonly TextBox code = new TextBox { Left = 90, Top = 32, Width = 160 };
        readonly TextBox text = new TextBox { Left = 90, Top = 59, Width = 160 };
        readonly PictureBox preview = new PictureBox { Left = 5, Top = 88, Width = 300, Height = 160, SizeMode = PictureBoxSizeMode.Zoom };
        BarcodeProfessional barcode = new BarcodeProfessional();
        bool loading;

        public BarcodeBuilderUI()
        {
            Size = new System.Drawing.Size(310, 255);
            Controls.Add(new Label { Text = "Symbology", Left = 5, Top = 8, Width = 80 });
            Controls.Add(new Label { Text = "Code", Left = 5, Top = 35, Width = 80 });
            Controls.Add(new Label { Text = "Text", Left = 5, Top = 62, Width = 80 });
            Controls.AddRange(new Control[] { symbology, code, text, preview });
            symbology.Items.AddRange(Array.ConvertAll(Enum.GetNames(typeof(Symbology)), n => (object)n));
            symbology.SelectedIndexChanged += Changed;
            code.TextChanged += Changed;
            text.TextChanged += Changed;
            Show(barcode);
        }

        /// <summary>The barcode being edited; setting it shows its settings.</summary>
        public BarcodeProfessional Barcode
        {
            get => barcode;
            set { barcode = value ?? new BarcodeProfessional(); Show(barcode); }
        }

        void Show(BarcodeProfessional b)
        {
            loading = true;
            symbology.SelectedItem = b.Symbology.ToString();
            code.Text = b.Code;
            text.Text = b.Text;
            loading = false;
            Preview();
        }

        void Changed(object sender, EventArgs e)
        {
            if (loading) return;
            if (symbology.SelectedItem != null) barcode.Symbology = (Symbology)Enum.Parse(typeof(Symbology), (string)symbology.SelectedItem);
            barcode.Code = code.Text;
            barcode.Text = text.Text;
            Preview();
        }

        void Preview()
        {
            try { preview.Image = barcode.Image; }
            catch (Exception) { preview.Image = null; } // a code the symbology cannot hold shows no preview
        }
    }
}
