// Stand-in for dbAutoTrack.PDFWriter (Document, Page, PageSize, PDFFont, SizeMode, Border, LineStyle),
// the PDF writer the runtime's reports use. It hands the drawing on to PDFsharp, so the PDF holds
// what the code draws.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace dbAutoTrack.PDFWriter
{
    public enum PageSize { A4, A3, A5, Letter, Legal }

    public enum SizeMode { Autosize, KeepAspectRatio, Stretch }

    public enum LineStyle { Solid, Dash, Dot }

    public class Document
    {
        public string Title { get; set; }
        public string Author { get; set; }
        public string Creator { get; set; }
        public List<Page> Pages { get; } = new List<Page>();

        /// <summary>Writes every added page, with all it recorded, to the stream as a PDF.</summary>
        public void Generate(Stream stream)
        {
            FontFiles.Install();
            var pdf = new PdfDocument();
            pdf.Info.Title = Title ?? "";
            pdf.Info.Author = Author ?? "";
            pdf.Info.Creator = Creator ?? "";
            foreach (var page in Pages)
            {
                var p = pdf.AddPage();
                p.Width = XUnit.FromPoint(page.Width);
                p.Height = XUnit.FromPoint(page.Height);
                using (var xg = XGraphics.FromPdfPage(p))
                    foreach (var op in page.Graphics.Operations) op(xg);
            }
            pdf.Save(stream, false);
        }
    }

    public class Page
    {
        public float Width { get; }
        public float Height { get; }
        public Graphics.PDFGraphics Graphics { get; } = new Graphics.PDFGraphics();

        public Page(PageSize size)
        {
            switch (size)
            {
                case PageSize.A3: Width = 842; Height = 1191; break;
                case PageSize.A5: Width = 420; Height = 595; break;
                case PageSize.Letter: Width = 612; Height = 792; break;
                case PageSize.Legal: Width = 612; Height = 1008; break;
                default: Width = 595; Height = 842; break;
            }
        }

        /// <summary>A page of the given width and height in points.</summary>
        public Page(int width, int height) { Width = width; Height = height; }
    }

    public class PDFFont
    {
        public string FamilyName { get; }
        public bool Bold { get; }
        public bool Italic { get; }

        public PDFFont(System.Drawing.Font font, bool embed)
        {
            FamilyName = font.FontFamily.Name;
            Bold = font.Bold;
            Italic = font.Italic;
        }
    }

    public class Border
    {
        public float Width { get; }
        public Graphics.PDFColor Color { get; }
        public LineStyle Style { get; }

        public Border(float width, Graphics.PDFColor color, LineStyle style)
        {
            Width = width; Color = color; Style = style;
        }
    }

    /// <summary>Gives PDFsharp the font files of this machine (its core build finds none by itself).</summary>
    internal class FontFiles : IFontResolver
    {
        static bool installed;
        readonly Dictionary<string, string> files = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        internal static void Install()
        {
            lock (typeof(FontFiles))
            {
                if (installed) return;
                installed = true;
                if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new FontFiles();
            }
        }

        FontFiles()
        {
            var dirs = new[] { Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts", "/usr/local/share/fonts" };
            foreach (var d in dirs)
            {
                if (string.IsNullOrEmpty(d) || !Directory.Exists(d)) continue;
                foreach (var f in Directory.GetFiles(d, "*.ttf", SearchOption.AllDirectories))
                    files[Path.GetFileNameWithoutExtension(f).Replace(" ", "")] = f;
            }
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        {
            string fam = familyName.Replace(" ", "");
            string suffix = isBold && isItalic ? "-BoldItalic" : isBold ? "-Bold" : isItalic ? "-Italic" : "";
            string[] tries = { fam + suffix, fam + (isBold ? "bd" : "") + (isItalic ? "i" : ""), fam,
                "LiberationSans" + suffix, "LiberationSans-Regular", "DejaVuSans" + (isBold ? "-Bold" : ""), "DejaVuSans", "arial" };
            foreach (var t in tries)
                if (files.ContainsKey(t)) return new FontResolverInfo(t);
            foreach (var k in files.Keys) return new FontResolverInfo(k);
            return null;
        }

        public byte[] GetFont(string faceName) => File.ReadAllBytes(files[faceName]);
    }
}
