// Stand-in for SymbolFactoryDotNet (StandardControl, CutawayControl, DebugClass) of the SymbolFactory symbol
// library: the runtime's symbol objects. With no symbol library here, a StandardControl draws a plain
// symbol filled in its fill colour or the colour of its active band, and a CutawayControl draws a tank
// filled to its level, coloured by its bands.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using SymbolFactoryNetEngine;

namespace SymbolFactoryDotNet
{
    public class DebugClass
    {
        public string Data { get; }
        public DebugClass(string data) { Data = data; }
    }

    /// <summary>What the symbol controls share: fill colour, bands and blinking.</summary>
    public abstract class SymbolControlBase : Control
    {
        readonly Timer blinkTimer = new Timer();
        bool blinkOn;
        int blinkMode;

        protected SymbolControlBase()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            blinkTimer.Tick += (s, e) => { blinkOn = !blinkOn; Invalidate(); };
            BlinkSpeed = 500;
        }

        /// <summary>0: the fill colour always; otherwise the colour of the active band.</summary>
        public int AnimationMode { get; set; }
        public int BandCount { get; set; }
        public Color FillColor { get; set; } = Color.SteelBlue;
        public Color BlinkColor { get; set; } = Color.Yellow;
        /// <summary>0: no blinking; otherwise the fill alternates with BlinkColor every BlinkSpeed milliseconds.</summary>
        public int BlinkMode { get => blinkMode; set { blinkMode = value; blinkTimer.Enabled = value != 0; } }
        public int BlinkSpeed { get => blinkTimer.Interval; set => blinkTimer.Interval = Math.Max(50, value); }

        protected Color Blink(Color c) => blinkMode != 0 && blinkOn ? BlinkColor : c;

        /// <summary>The colour of the last band that the value reaches (analog bands) or that is set
        /// (discrete bands, BandStyle 1); the fill colour when none is.</summary>
        protected Color BandColorFor<T>(BandCollection<T> bands, double value, long intValue) where T : Band
        {
            if (AnimationMode == 0) return FillColor;
            Color c = FillColor;
            foreach (T b in bands)
                if (b.BandStyle == 1 ? b.DiscreteValue : value >= b.BandBreakPoint || intValue >= b.BandIntBreakPoint && b.BandIntBreakPoint != 0)
                    c = b.BandColor;
            return c;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) blinkTimer.Dispose();
            base.Dispose(disposing);
        }
    }

    public class StandardControl : SymbolControlBase
    {
        double analogValue1;
        long analogIntValue1;

        public int BackStyle { get; set; }
        public int Category { get; set; }
        public int SymbolHandle { get; set; }
        public int FillColorMode { get; set; }
        /// <summary>0 none, 1 horizontal, 2 vertical, 3 both.</summary>
        public int Flip { get; set; }
        /// <summary>Margin in pixels around the symbol.</summary>
        public new int Padding { get; set; }
        /// <summary>Quarter turns: 0, 1 (90°), 2 (180°), 3 (270°).</summary>
        public int Rotation { get; set; }
        public bool Stretch { get; set; } = true;
        public DebugClass DebugData { get; set; }
        public BandCollection<Band> BandsCollection { get; } = new BandCollection<Band>();
        public double AnalogValue1 { get => analogValue1; set { analogValue1 = value; Invalidate(); } }
        public long AnalogIntValue1 { get => analogIntValue1; set { analogIntValue1 = value; Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            if (BackStyle != 0) using (var back = new SolidBrush(BackColor)) g.FillRectangle(back, ClientRectangle);
            var r = Rectangle.Inflate(ClientRectangle, -Padding - 1, -Padding - 1);
            if (!Stretch) { int d = Math.Min(r.Width, r.Height); r = new Rectangle(r.X + (r.Width - d) / 2, r.Y + (r.Height - d) / 2, d, d); }
            if (r.Width <= 0 || r.Height <= 0) return;
            g.TranslateTransform(r.X + r.Width / 2f, r.Y + r.Height / 2f);
            g.RotateTransform(90 * Rotation);
            g.ScaleTransform((Flip & 1) != 0 ? -1 : 1, (Flip & 2) != 0 ? -1 : 1);
            bool quarter = Rotation % 2 == 1;
            float w = quarter ? r.Height : r.Width, h = quarter ? r.Width : r.Height;
            var body = new RectangleF(-w / 2, -h / 2, w, h);
            Color fill = Blink(BandColorFor(BandsCollection, AnalogValue1, AnalogIntValue1));
            using (var path = new GraphicsPath())
            {
                float rad = Math.Min(w, h) / 4;
                path.AddArc(body.X, body.Y, rad, rad, 180, 90);
                path.AddArc(body.Right - rad, body.Y, rad, rad, 270, 90);
                path.AddArc(body.Right - rad, body.Bottom - rad, rad, rad, 0, 90);
                path.AddArc(body.X, body.Bottom - rad, rad, rad, 90, 90);
                path.CloseFigure();
                using (var brush = new LinearGradientBrush(body, ControlPaint.Light(fill), fill, LinearGradientMode.Vertical)) g.FillPath(brush, path);
                g.DrawPath(Pens.DimGray, path);
            }
        }
    }

    public class CutawayControl : SymbolControlBase
    {
        double level, levelMin, levelMax = 100;
        long levelInt;

        /// <summary>0 none, 1 a plain line, 2 a raised frame.</summary>
        public int BorderType { get; set; } = 1;
        public Color EmptyColor { get; set; } = Color.WhiteSmoke;
        public double LevelMax { get => levelMax; set { levelMax = value; Invalidate(); } }
        public double LevelMin { get => levelMin; set { levelMin = value; Invalidate(); } }
        public double Level { get => level; set { level = value; Invalidate(); } }
        public long LevelInt { get => levelInt; set { levelInt = value; Invalidate(); } }
        /// <summary>When set, the fill is drawn in bands of their colours up to the level; otherwise in one colour.</summary>
        public bool MultiColorFill { get; set; }
        /// <summary>When set, the surface of the fill is drawn as a lighter line.</summary>
        public bool WaterSurface { get; set; }
        public BandCollection<CutawayBands> BandsCollection { get; } = new BandCollection<CutawayBands>();

        double Fraction(double v) => LevelMax == LevelMin ? 0 : Math.Max(0, Math.Min(1, (v - LevelMin) / (LevelMax - LevelMin)));

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var r = new Rectangle(0, 0, ClientSize.Width - 1, ClientSize.Height - 1);
            if (r.Width <= 0 || r.Height <= 0) return;
            using (var empty = new SolidBrush(EmptyColor)) g.FillRectangle(empty, r);
            float top = r.Bottom - (float)Fraction(Level) * r.Height;
            if (MultiColorFill && AnimationMode != 0)
            {
                float lower = r.Bottom;
                Color c = FillColor;
                foreach (CutawayBands b in BandsCollection)
                {
                    float start = r.Bottom - (float)Fraction(b.BandBreakPoint) * r.Height;
                    if (start < lower) { FillBetween(g, r, Math.Max(start, top), lower, Blink(c)); lower = Math.Max(start, top); }
                    c = b.BandColor;
                }
                FillBetween(g, r, top, lower, Blink(c));
            }
            else FillBetween(g, r, top, r.Bottom, Blink(BandColorFor(BandsCollection, Level, LevelInt)));
            if (WaterSurface && top < r.Bottom) using (var p = new Pen(Color.White, 2)) g.DrawLine(p, r.X, top, r.Right, top);
            if (BorderType == 2) ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Raised);
            else if (BorderType != 0) g.DrawRectangle(Pens.DimGray, r);
        }

        static void FillBetween(Graphics g, Rectangle r, float top, float bottom, Color c)
        {
            if (bottom <= top) return;
            using (var b = new SolidBrush(c)) g.FillRectangle(b, r.X, top, r.Width, bottom - top);
        }
    }
}
