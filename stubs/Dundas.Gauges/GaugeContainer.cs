// Stand-in for the Dundas gauge control (Dundas.Gauges.WinControl: GaugeContainer with its circular and
// linear gauges, pointers, knobs, numeric and state indicators, and its XML serializer). The gauges are
// drawn plainly with GDI+ and show the values the code sets; knobs, and pointers marked interactive, follow
// the mouse.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Windows.Forms;
using System.Xml;

namespace Dundas.Gauges.WinControl
{
    public enum SerializationFormat { Xml, Binary }

    /// <summary>Elements of one kind, found by position or by name.</summary>
    public class NamedCollection<T> : IEnumerable where T : NamedElement
    {
        readonly List<T> items = new List<T>();
        internal Action Changed = delegate { };

        public int Count => items.Count;
        public T this[int index] => items[index];
        public T this[string name]
        {
            get
            {
                foreach (var item in items) if (item.Name == name) return item;
                throw new ArgumentException("No element named '" + name + "'.");
            }
        }
        public void Add(T item) { item.Changed = () => Changed(); items.Add(item); Changed(); }
        public void Clear() { items.Clear(); Changed(); }
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public abstract class NamedElement
    {
        internal Action Changed = delegate { };
        public string Name { get; set; } = "Default";
    }

    /// <summary>A value shown by a gauge: a needle, bar or marker of a pointer, or a knob.</summary>
    public class Pointer : NamedElement
    {
        double value;
        public double Value { get => value; set { this.value = value; Changed(); } }
        public Color FillColor { get; set; } = Color.OrangeRed;
        /// <summary>Whether the operator can drag it with the mouse.</summary>
        public bool Interactive { get; set; }
    }

    public class Knob : Pointer
    {
        public Knob() { Interactive = true; FillColor = Color.SlateGray; }
    }

    /// <summary>An element placed in the container, its position and size in percent of the container.</summary>
    public abstract class PlacedElement : NamedElement
    {
        public RectangleF Bounds { get; set; }
        internal Rectangle Pixels(Size size) => Rectangle.Round(new RectangleF(Bounds.X * size.Width / 100f, Bounds.Y * size.Height / 100f, Bounds.Width * size.Width / 100f, Bounds.Height * size.Height / 100f));
    }

    public abstract class Gauge : PlacedElement
    {
        public double Minimum { get; set; }
        public double Maximum { get; set; } = 100;
        public NamedCollection<Pointer> Pointers { get; } = new NamedCollection<Pointer>();
        public NamedCollection<Knob> Knobs { get; } = new NamedCollection<Knob>();
        internal double Fraction(double v) => Maximum == Minimum ? 0 : Math.Max(0, Math.Min(1, (v - Minimum) / (Maximum - Minimum)));
        internal double FromFraction(double f) => Minimum + f * (Maximum - Minimum);
        internal IEnumerable<Pointer> All() { foreach (Pointer p in Pointers) yield return p; foreach (Knob k in Knobs) yield return k; }
    }

    public class CircularGauge : Gauge { }

    public class LinearGauge : Gauge { }

    public class NumericIndicator : PlacedElement
    {
        double value;
        public double Value { get => value; set { this.value = value; Changed(); } }
        public int Decimals { get; set; } = 2;
    }

    /// <summary>A lamp: grey at 0, its colour at any other value.</summary>
    public class StateIndicator : NumericIndicator
    {
        public Color OnColor { get; set; } = Color.LimeGreen;
    }

    public class GaugeContainer : Control
    {
        public NamedCollection<CircularGauge> CircularGauges { get; } = new NamedCollection<CircularGauge>();
        public NamedCollection<LinearGauge> LinearGauges { get; } = new NamedCollection<LinearGauge>();
        public NamedCollection<NumericIndicator> NumericIndicators { get; } = new NamedCollection<NumericIndicator>();
        public NamedCollection<StateIndicator> StateIndicators { get; } = new NamedCollection<StateIndicator>();
        public GaugeSerializer Serializer { get; }

        Gauge dragGauge;

        public GaugeContainer()
        {
            Serializer = new GaugeSerializer(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            Size = new Size(200, 200);
            Action redraw = () => Invalidate();
            CircularGauges.Changed = LinearGauges.Changed = NumericIndicators.Changed = StateIndicators.Changed = redraw;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            foreach (CircularGauge c in CircularGauges) DrawCircular(g, c, c.Pixels(ClientSize));
            foreach (LinearGauge l in LinearGauges) DrawLinear(g, l, l.Pixels(ClientSize));
            foreach (NumericIndicator n in NumericIndicators)
            {
                var r = n.Pixels(ClientSize);
                g.FillRectangle(Brushes.Black, r);
                TextRenderer.DrawText(g, n.Value.ToString("F" + n.Decimals), Font, r, Color.Lime, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
            foreach (StateIndicator s in StateIndicators)
            {
                var r = s.Pixels(ClientSize);
                using (var b = new SolidBrush(s.Value != 0 ? s.OnColor : Color.Gray)) g.FillEllipse(b, r);
                g.DrawEllipse(Pens.DimGray, r);
            }
        }

        // The scale runs clockwise over 270 degrees, from the lower left (minimum) to the lower right (maximum).
        static double Angle(double fraction) => (135 + 270 * fraction) * Math.PI / 180;

        void DrawCircular(Graphics g, CircularGauge c, Rectangle r)
        {
            int d = Math.Min(r.Width, r.Height);
            var box = new Rectangle(r.X + (r.Width - d) / 2, r.Y + (r.Height - d) / 2, d, d);
            float cx = box.X + d / 2f, cy = box.Y + d / 2f, radius = d / 2f - 4;
            g.FillEllipse(Brushes.WhiteSmoke, box);
            g.DrawEllipse(Pens.DimGray, box);
            for (int i = 0; i <= 10; i++)
            {
                double a = Angle(i / 10.0);
                g.DrawLine(Pens.Black, cx + (float)Math.Cos(a) * radius * 0.85f, cy + (float)Math.Sin(a) * radius * 0.85f, cx + (float)Math.Cos(a) * radius, cy + (float)Math.Sin(a) * radius);
                if (i % 5 == 0)
                {
                    string label = c.FromFraction(i / 10.0).ToString("0.##");
                    var size = g.MeasureString(label, Font);
                    g.DrawString(label, Font, Brushes.Black, cx + (float)Math.Cos(a) * radius * 0.65f - size.Width / 2, cy + (float)Math.Sin(a) * radius * 0.65f - size.Height / 2);
                }
            }
            foreach (Pointer p in c.Pointers)
            {
                double a = Angle(c.Fraction(p.Value));
                using (var pen = new Pen(p.FillColor, Math.Max(2, d / 40f)))
                    g.DrawLine(pen, cx, cy, cx + (float)Math.Cos(a) * radius * 0.8f, cy + (float)Math.Sin(a) * radius * 0.8f);
            }
            foreach (Knob k in c.Knobs)
            {
                double a = Angle(c.Fraction(k.Value));
                float kr = radius * 0.35f;
                using (var b = new SolidBrush(k.FillColor)) g.FillEllipse(b, cx - kr, cy - kr, 2 * kr, 2 * kr);
                g.DrawLine(Pens.White, cx, cy, cx + (float)Math.Cos(a) * kr, cy + (float)Math.Sin(a) * kr);
            }
            g.FillEllipse(Brushes.Black, cx - 4, cy - 4, 8, 8);
            string text = c.Pointers.Count > 0 ? c.Pointers[0].Value.ToString("0.##") : c.Knobs.Count > 0 ? c.Knobs[0].Value.ToString("0.##") : "";
            var ts = g.MeasureString(text, Font);
            g.DrawString(text, Font, Brushes.Black, cx - ts.Width / 2, cy + radius * 0.45f);
        }

        void DrawLinear(Graphics g, LinearGauge l, Rectangle r)
        {
            bool vertical = r.Height >= r.Width;
            g.FillRectangle(Brushes.WhiteSmoke, r);
            g.DrawRectangle(Pens.DimGray, r);
            foreach (Pointer p in l.All())
            {
                float f = (float)l.Fraction(p.Value);
                using (var b = new SolidBrush(p.FillColor))
                    if (vertical) g.FillRectangle(b, r.X + r.Width / 4f, r.Bottom - f * r.Height, r.Width / 2f, f * r.Height);
                    else g.FillRectangle(b, r.X, r.Y + r.Height / 4f, f * r.Width, r.Height / 2f);
            }
            g.DrawString(l.Minimum.ToString("0.##"), Font, Brushes.Black, r.X + 1, vertical ? r.Bottom - Font.Height : r.Y);
            g.DrawString(l.Maximum.ToString("0.##"), Font, Brushes.Black, vertical ? r.X + 1 : r.Right - TextRenderer.MeasureText(l.Maximum.ToString("0.##"), Font).Width, r.Y);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            dragGauge = null;
            if (e.Button == MouseButtons.Left)
            {
                foreach (CircularGauge c in CircularGauges) if (c.Pixels(ClientSize).Contains(e.Location)) dragGauge = c;
                foreach (LinearGauge l in LinearGauges) if (l.Pixels(ClientSize).Contains(e.Location)) dragGauge = l;
                Drag(e.Location);
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (dragGauge != null && e.Button == MouseButtons.Left) Drag(e.Location);
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (dragGauge != null) Drag(e.Location);
            dragGauge = null;
            base.OnMouseUp(e);
        }

        /// <summary>Moves the gauge's knobs and interactive pointers to the value under the mouse.</summary>
        void Drag(Point at)
        {
            if (dragGauge == null) return;
            var r = dragGauge.Pixels(ClientSize);
            double f;
            if (dragGauge is CircularGauge)
            {
                double a = Math.Atan2(at.Y - (r.Y + r.Height / 2.0), at.X - (r.X + r.Width / 2.0)) * 180 / Math.PI;
                a = ((a - 135) % 360 + 360) % 360;
                if (a > 270) a = a > 315 ? 0 : 270;
                f = a / 270;
            }
            else f = r.Height >= r.Width ? (r.Bottom - at.Y) / (double)r.Height : (at.X - r.X) / (double)r.Width;
            f = Math.Max(0, Math.Min(1, f));
            foreach (var p in dragGauge.All()) if (p.Interactive) p.Value = dragGauge.FromFraction(f);
        }
    }

    /// <summary>Loads the gauges of a container as XML: a GaugeContainer element holding
    /// CircularGauge and LinearGauge elements (Name, X, Y, Width, Height in percent, Minimum, Maximum)
    /// with Pointer and Knob children (Name, Value, Color, Interactive), and NumericIndicator and
    /// StateIndicator elements (Name, X, Y, Width, Height, Value).</summary>
    public class GaugeSerializer
    {
        readonly GaugeContainer owner;
        internal GaugeSerializer(GaugeContainer owner) { this.owner = owner; }

        public SerializationFormat Format { get; set; }

        static double D(XmlElement e, string name, double def) => e.HasAttribute(name) ? double.Parse(e.GetAttribute(name), CultureInfo.InvariantCulture) : def;

        public void Load(string fileName)
        {
            var doc = new XmlDocument();
            doc.Load(fileName);
            owner.CircularGauges.Clear(); owner.LinearGauges.Clear(); owner.NumericIndicators.Clear(); owner.StateIndicators.Clear();
            var root = doc.DocumentElement;
            if (root.HasAttribute("BackColor")) owner.BackColor = ColorTranslator.FromHtml(root.GetAttribute("BackColor"));
            foreach (XmlElement e in root.ChildNodes.Elements())
            {
                PlacedElement placed;
                switch (e.Name)
                {
                    case "CircularGauge": var c = new CircularGauge(); owner.CircularGauges.Add(c); placed = c; break;
                    case "LinearGauge": var l = new LinearGauge(); owner.LinearGauges.Add(l); placed = l; break;
                    case "NumericIndicator": var n = new NumericIndicator { Value = D(e, "Value", 0), Decimals = (int)D(e, "Decimals", 2) }; owner.NumericIndicators.Add(n); placed = n; break;
                    case "StateIndicator": var s = new StateIndicator { Value = D(e, "Value", 0) }; owner.StateIndicators.Add(s); placed = s; break;
                    default: continue;
                }
                placed.Name = e.GetAttribute("Name");
                placed.Bounds = new RectangleF((float)D(e, "X", 0), (float)D(e, "Y", 0), (float)D(e, "Width", 100), (float)D(e, "Height", 100));
                if (placed is Gauge g)
                {
                    g.Minimum = D(e, "Minimum", 0);
                    g.Maximum = D(e, "Maximum", 100);
                    foreach (XmlElement p in e.ChildNodes.Elements())
                    {
                        Pointer pointer = p.Name == "Knob" ? new Knob() : p.Name == "Pointer" ? new Pointer() : null;
                        if (pointer == null) continue;
                        pointer.Name = p.GetAttribute("Name");
                        pointer.Value = D(p, "Value", g.Minimum);
                        if (p.HasAttribute("Color")) pointer.FillColor = ColorTranslator.FromHtml(p.GetAttribute("Color"));
                        if (p.HasAttribute("Interactive")) pointer.Interactive = bool.Parse(p.GetAttribute("Interactive"));
                        if (pointer is Knob k) g.Knobs.Add(k); else g.Pointers.Add(pointer);
                    }
                }
            }
        }
    }

    static class XmlExtensions
    {
        internal static IEnumerable<XmlElement> Elements(this XmlNodeList nodes)
        {
            foreach (XmlNode n in nodes) if (n is XmlElement e) yield return e;
        }
    }
}
