// Stand-in for Neodynamic's BarcodeProfessional (Neodynamic.SDK): the barcode that the print templates
// show and the barcode wizard edits. It hands the drawing of the symbology on to ZXing.Net. Its licence
// properties are plain settable members.
using System;
using System.Collections.Generic;
using System.Drawing;
using ZXing;
using ZXing.Common;

namespace Neodynamic.SDK
{
    public enum Symbology { Code128, Code39, Code93, Codabar, EAN13, EAN8, UPCA, UPCE, Interleaved2of5, ITF14, QRCode, DataMatrix, PDF417, Aztec }

    [Serializable]
    public class BarcodeProfessional
    {
        public static string LicenseOwner { get; set; }
        public static string LicenseKey { get; set; }

        /// <summary>The symbology the barcode is drawn in.</summary>
        public Symbology Symbology { get; set; } = Symbology.Code128;
        /// <summary>The data the bars encode.</summary>
        public string Code { get; set; } = "";
        /// <summary>The human readable text under a linear barcode; the code itself when empty.</summary>
        public string Text { get; set; } = "";
        public Color ForeColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.White;

        static readonly Dictionary<Symbology, BarcodeFormat> Formats = new Dictionary<Symbology, BarcodeFormat>
        {
            { Symbology.Code128, BarcodeFormat.CODE_128 }, { Symbology.Code39, BarcodeFormat.CODE_39 }, { Symbology.Code93, BarcodeFormat.CODE_93 },
            { Symbology.Codabar, BarcodeFormat.CODABAR }, { Symbology.EAN13, BarcodeFormat.EAN_13 }, { Symbology.EAN8, BarcodeFormat.EAN_8 },
            { Symbology.UPCA, BarcodeFormat.UPC_A }, { Symbology.UPCE, BarcodeFormat.UPC_E }, { Symbology.Interleaved2of5, BarcodeFormat.ITF },
            { Symbology.ITF14, BarcodeFormat.ITF }, { Symbology.QRCode, BarcodeFormat.QR_CODE }, { Symbology.DataMatrix, BarcodeFormat.DATA_MATRIX },
            { Symbology.PDF417, BarcodeFormat.PDF_417 }, { Symbology.Aztec, BarcodeFormat.AZTEC },
        };

        Bitmap Blank(int width, int height)
        {
            var b = new Bitmap(width, height);
            using (var g = Graphics.FromImage(b)) g.Clear(BackColor);
            return b;
        }

        bool IsTwoDimensional => Symbology == Symbology.QRCode || Symbology == Symbology.DataMatrix || Symbology == Symbology.PDF417 || Symbology == Symbology.Aztec;

        /// <summary>The barcode drawn from Code in its symbology, with its text below the bars.</summary>
        public Image Image
        {
            get
            {
                var writer = new BarcodeWriter
                {
                    Format = Formats[Symbology],
                    Options = new EncodingOptions { Width = IsTwoDimensional ? 150 : 300, Height = IsTwoDimensional ? 150 : 80, Margin = 10, PureBarcode = true },
                    Renderer = new ZXing.Rendering.BitmapRenderer { Foreground = ForeColor, Background = BackColor }
                };
                // With no code there are no bars to draw: a blank image of the barcode's size.
                Bitmap bars = string.IsNullOrEmpty(Code) ? Blank(writer.Options.Width, writer.Options.Height) : writer.Write(Code);
                if (IsTwoDimensional) return bars;
                string caption = string.IsNullOrEmpty(Text) ? Code : Text;
                using (var font = new Font(FontFamily.GenericSansSerif, 10))
                {
                    // A quiet zone of 10 pixels on each side of the bars, the text under them.
                    var image = new Bitmap(bars.Width + 20, bars.Height + font.Height + 4);
                    using (var g = Graphics.FromImage(image))
                    using (var brush = new SolidBrush(ForeColor))
                    {
                        g.Clear(BackColor);
                        g.DrawImage(bars, 10, 0, bars.Width, bars.Height);
                        var size = g.MeasureString(caption, font);
                        g.DrawString(caption, font, brush, (image.Width - size.Width) / 2, bars.Height);
                    }
                    bars.Dispose();
                    return image;
                }
            }
        }
    }
}
