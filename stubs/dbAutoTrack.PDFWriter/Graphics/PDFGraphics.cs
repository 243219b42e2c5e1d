// Stand-in for dbAutoTrack.PDFWriter.Graphics (PDFGraphics, PDFColor) of the dbAutoTrack PDF writer.
// Each call is recorded on its page and drawn with PDFsharp when the document is generated;
// coordinates are points from the top left corner of the page.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharp.Drawing;

namespace dbAutoTrack.PDFWriter.Graphics
{
    public class PDFColor
    {
        internal readonly XColor Color;
        PDFColor(byte r, byte g, byte b) { Color = XColor.FromArgb(r, g, b); }

        public static PDFColor Black { get; } = new PDFColor(0, 0, 0);
        public static PDFColor Blue { get; } = new PDFColor(0, 0, 255);
        public static PDFColor Silver { get; } = new PDFColor(192, 192, 192);
        public static PDFColor White { get; } = new PDFColor(255, 255, 255);
    }

    public class PDFGraphics
    {
        internal readonly List<Action<XGraphics>> Operations = new List<Action<XGraphics>>();

        /// <summary>Text with its top left corner at (x, y), in the font's face at the given size.</summary>
        public void DrawString(float x, float y, string text, PDFColor color, PDFFont font, float size)
        {
            var style = (font.Bold ? XFontStyleEx.Bold : XFontStyleEx.Regular) | (font.Italic ? XFontStyleEx.Italic : XFontStyleEx.Regular);
            Operations.Add(g => g.DrawString(text ?? "", new XFont(font.FamilyName, size, style), new XSolidBrush(color.Color), x, y, XStringFormats.TopLeft));
        }

        public void DrawLine(float x1, float y1, float x2, float y2, PDFColor color)
        {
            Operations.Add(g => g.DrawLine(new XPen(color.Color, 1), x1, y1, x2, y2));
        }

        /// <summary>The image in the box (x, y, width, height); KeepAspectRatio fits it inside the box unstretched.</summary>
        public void DrawImage(System.Drawing.Image image, float x, float y, float width, float height, SizeMode mode, Border border)
        {
            var png = new MemoryStream();
            image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
            float w = width, h = height;
            if (mode == SizeMode.KeepAspectRatio && image.Width > 0 && image.Height > 0)
            {
                float scale = Math.Min(width / image.Width, height / image.Height);
                w = image.Width * scale; h = image.Height * scale;
            }
            Operations.Add(g =>
            {
                png.Position = 0;
                using (var xi = XImage.FromStream(png)) g.DrawImage(xi, x, y, w, h);
                if (border != null && border.Width > 0)
                {
                    var pen = new XPen(border.Color.Color, border.Width);
                    if (border.Style == LineStyle.Dash) pen.DashStyle = XDashStyle.Dash;
                    if (border.Style == LineStyle.Dot) pen.DashStyle = XDashStyle.Dot;
                    g.DrawRectangle(pen, x, y, w, h);
                }
            });
        }
    }
}
