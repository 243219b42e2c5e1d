// Stand-in for the Dundas chart control (Dundas.Charting.WinControl.Chart with its data binding, XML
// serializer, image export and printing). Mono's DataVisualization chart cannot draw, so the chart draws
// its areas, axes, series and legend plainly with GDI+, from the points the code adds or binds.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using System.Xml;

namespace Dundas.Charting.WinControl
{
    public class Chart : Control
    {
        static readonly Color[] Palette = { Color.RoyalBlue, Color.OrangeRed, Color.ForestGreen, Color.Goldenrod, Color.MediumPurple, Color.Teal, Color.Crimson, Color.SaddleBrown };

        public Chart()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            BackColor = Color.White;
            Size = new Size(300, 300);
            ChartAreas = new NamedCollection<ChartArea>(a => a.Name);
            Series = new SeriesCollection();
            Series.Changed = () => { foreach (Series s in Series) s.Changed = Invalidate; Invalidate(); };
            ChartAreas.Changed = Invalidate;
            Serializer = new ChartSerializer(this);
            Printing = new ChartPrinting(this);
        }

        public SeriesCollection Series { get; }
        public NamedCollection<ChartArea> ChartAreas { get; }
        public ChartSerializer Serializer { get; }
        public ChartPrinting Printing { get; }

        /// <summary>Where DataBind reads from: a command (run on its connection), a data reader, a DataTable
        /// or DataView, or a list of records.</summary>
        public object DataSource { get; set; }

        /// <summary>Fills each series that names its Y field(s) in ValueMembersY from the DataSource,
        /// X from its ValueMemberX field.</summary>
        public void DataBind()
        {
            if (DataSource == null) return;
            object source = DataSource;
            IDbConnection opened = null;
            IDataReader reader = null;
            try
            {
                if (source is IDbCommand command)
                {
                    if (command.Connection.State != ConnectionState.Open) { command.Connection.Open(); opened = command.Connection; }
                    source = reader = command.ExecuteReader();
                }
                var records = new List<Func<string, object>>(DataPointCollection.Records(source));
                foreach (Series s in Series)
                    if (!string.IsNullOrEmpty(s.ValueMembersY)) s.Points.DataBindXY(records, s.ValueMemberX, records, s.ValueMembersY);
            }
            finally
            {
                reader?.Close();
                opened?.Close();
            }
            Invalidate();
        }

        public void SaveAsImage(Stream imageStream, ChartImageFormat format)
        {
            using (var bmp = new Bitmap(Math.Max(1, Width), Math.Max(1, Height)))
            {
                using (var g = Graphics.FromImage(bmp)) Render(g, new Rectangle(0, 0, bmp.Width, bmp.Height));
                var f = format == ChartImageFormat.Jpeg ? ImageFormat.Jpeg : format == ChartImageFormat.Bmp ? ImageFormat.Bmp : format == ChartImageFormat.Gif ? ImageFormat.Gif :
                    format == ChartImageFormat.Tiff ? ImageFormat.Tiff : ImageFormat.Png;
                bmp.Save(imageStream, f);
            }
        }

        readonly ToolTip tip = new ToolTip();
        string tipText = "";

        /// <summary>Over a point of a series with a ToolTip, shows that text with #VALY{format} and #VALX{format}
        /// (the format is optional) replaced by the point's Y and X values.</summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            string text = "";
            foreach (var area in DrawnAreas())
            {
                var l = Layout(area, ClientRectangle);
                if (!l.Plot.Contains(e.Location)) continue;
                foreach (var s in SeriesIn(area))
                {
                    if (s.ToolTip == "" || IsRound(s)) continue;
                    foreach (DataPoint p in s.Points)
                        if (!p.Empty && Math.Abs(l.X(p.XValue) - e.X) < 5 && Math.Abs(l.Y(p.YValues[0]) - e.Y) < 5)
                            text = System.Text.RegularExpressions.Regex.Replace(s.ToolTip, @"#VAL([XY])(\{([^}]*)\})?", m =>
                            {
                                double v = m.Groups[1].Value == "Y" ? p.YValues[0] : p.XValue;
                                string f = m.Groups[3].Value;
                                return m.Groups[1].Value == "X" && IsDate(s) ? DateTime.FromOADate(v).ToString(f == "" ? "G" : f) : v.ToString(f == "" ? "G" : f);
                            });
                }
            }
            if (text != tipText) { tipText = text; tip.SetToolTip(this, text); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Render(e.Graphics, ClientRectangle);
        }

        Color ColorOf(Series s) => s.Color.IsEmpty || s.Color == Color.Transparent ? Palette[Math.Max(0, Series.Items.IndexOf(s)) % Palette.Length] : s.Color;
        static bool IsRound(Series s) => s.Type == SeriesChartType.Pie || s.Type == SeriesChartType.Doughnut;
        static bool IsDate(Series s) => s.XValueType == ChartValueTypes.DateTime || s.XValueType == ChartValueTypes.Date || s.XValueType == ChartValueTypes.Time;

        List<Series> SeriesIn(ChartArea area)
        {
            var list = new List<Series>();
            foreach (Series s in Series)
                if (s.ChartArea == area.Name || (ChartAreas.Items.IndexOf(area) <= 0 && !ChartAreas.Items.Exists(a => a.Name == s.ChartArea)))
                    list.Add(s);
            return list;
        }

        /// <summary>The chart areas; a chart without any (no layout loaded) draws its series in one area of the whole chart.</summary>
        List<ChartArea> DrawnAreas() => ChartAreas.Count > 0 ? ChartAreas.Items : new List<ChartArea> { new ChartArea(this, "Default") };

        const int LegendWidth = 110;

        /// <summary>The plot rectangle of an area and the value ranges of its axes.</summary>
        internal class AreaLayout
        {
            public Rectangle Box, Plot;
            public double XMin, XMax, YMin, YMax;
            public double X(double v) => Plot.Left + (v - XMin) / (XMax - XMin) * Plot.Width;
            public double Y(double v) => Plot.Bottom - (v - YMin) / (YMax - YMin) * Plot.Height;
        }

        internal AreaLayout Layout(ChartArea area, Rectangle bounds)
        {
            var l = new AreaLayout();
            int n = Math.Max(1, ChartAreas.Count), i = Math.Max(0, ChartAreas.Items.IndexOf(area));
            var inner = new Rectangle(bounds.X, bounds.Y, Math.Max(1, bounds.Width - (Series.Count > 0 ? LegendWidth : 0)), bounds.Height);
            l.Box = new Rectangle(inner.X, inner.Y + inner.Height * i / n, inner.Width, inner.Height / n);
            l.Plot = Rectangle.FromLTRB(l.Box.Left + 55, l.Box.Top + 10, Math.Max(l.Box.Left + 56, l.Box.Right - 10), Math.Max(l.Box.Top + 11, l.Box.Bottom - 35));
            double xmin = double.MaxValue, xmax = double.MinValue, ymin = double.MaxValue, ymax = double.MinValue;
            bool fromZero = false;
            foreach (var s in SeriesIn(area))
            {
                if (IsRound(s)) continue;
                fromZero |= s.Type == SeriesChartType.Column || s.Type == SeriesChartType.Bar || s.Type == SeriesChartType.Area;
                foreach (DataPoint p in s.Points)
                {
                    xmin = Math.Min(xmin, p.XValue); xmax = Math.Max(xmax, p.XValue);
                    if (p.Empty) continue;
                    foreach (var y in p.YValues) { ymin = Math.Min(ymin, y); ymax = Math.Max(ymax, y); }
                }
            }
            if (xmin > xmax) { xmin = 0; xmax = 1; }
            if (ymin > ymax) { ymin = 0; ymax = 1; }
            if (fromZero) { ymin = Math.Min(0, ymin); ymax = Math.Max(0, ymax); }
            double pad = (ymax - ymin) * 0.05;
            l.XMin = double.IsNaN(area.AxisX.Minimum) ? xmin : area.AxisX.Minimum;
            l.XMax = double.IsNaN(area.AxisX.Maximum) ? xmax : area.AxisX.Maximum;
            l.YMin = double.IsNaN(area.AxisY.Minimum) ? (fromZero && ymin == 0 ? 0 : ymin - pad) : area.AxisY.Minimum;
            l.YMax = double.IsNaN(area.AxisY.Maximum) ? ymax + pad : area.AxisY.Maximum;
            if (l.XMax <= l.XMin) { l.XMin -= 1; l.XMax += 1; }
            if (l.YMax <= l.YMin) { l.YMin -= 1; l.YMax += 1; }
            return l;
        }

        internal void Render(Graphics g, Rectangle bounds)
        {
            using (var back = new SolidBrush(BackColor.A == 0 ? Color.White : BackColor)) g.FillRectangle(back, bounds);
            g.SmoothingMode = SmoothingMode.AntiAlias;
            foreach (var area in DrawnAreas()) RenderArea(g, area, Layout(area, bounds));
            RenderLegend(g, bounds);
        }

        void RenderArea(Graphics g, ChartArea area, AreaLayout l)
        {
            var series = SeriesIn(area);
            var round = series.Find(IsRound);
            if (round != null) { RenderPie(g, round, l.Box); return; }
            g.FillRectangle(Brushes.White, l.Plot);
            var date = series.Find(IsDate);
            for (int t = 0; t <= 5; t++)
            {
                double yv = l.YMin + (l.YMax - l.YMin) * t / 5;
                float y = (float)l.Y(yv);
                g.DrawLine(Pens.Gainsboro, l.Plot.Left, y, l.Plot.Right, y);
                string ylabel = yv.ToString("G4");
                g.DrawString(ylabel, Font, Brushes.Black, l.Plot.Left - g.MeasureString(ylabel, Font).Width - 2, y - Font.Height / 2f);
            }
            int xticks = Math.Max(1, Math.Min(5, l.Plot.Width / (date != null && date.XValueType == ChartValueTypes.DateTime ? 110 : 70)));
            for (int t = 0; t <= xticks; t++)
            {
                double xv = l.XMin + (l.XMax - l.XMin) * t / xticks;
                float x = (float)l.X(xv);
                g.DrawLine(Pens.Gainsboro, x, l.Plot.Top, x, l.Plot.Bottom);
                string xlabel = XLabel(series, date, xv, l.XMax - l.XMin);
                var size = g.MeasureString(xlabel, Font);
                g.DrawString(xlabel, Font, Brushes.Black, Math.Min(Math.Max(l.Box.Left, x - size.Width / 2), l.Box.Right - size.Width), l.Plot.Bottom + 3);
            }
            g.DrawRectangle(Pens.Black, l.Plot);
            var clip = g.Clip;
            g.SetClip(l.Plot);
            int columns = series.FindAll(s => s.Type == SeriesChartType.Column || s.Type == SeriesChartType.Bar).Count, column = 0;
            foreach (var s in series)
            {
                var color = ColorOf(s);
                var pts = new List<List<PointF>> { new List<PointF>() };
                foreach (DataPoint p in s.Points)
                {
                    if (p.Empty) { if (pts[pts.Count - 1].Count > 0) pts.Add(new List<PointF>()); continue; }
                    pts[pts.Count - 1].Add(new PointF((float)l.X(p.XValue), (float)l.Y(p.YValues[0])));
                }
                using (var pen = new Pen(color, Math.Max(1, s.BorderWidth)))
                using (var brush = new SolidBrush(color))
                {
                    if (s.BorderStyle == ChartDashStyle.Dash) pen.DashStyle = DashStyle.Dash;
                    else if (s.BorderStyle == ChartDashStyle.Dot) pen.DashStyle = DashStyle.Dot;
                    else if (s.BorderStyle == ChartDashStyle.DashDot) pen.DashStyle = DashStyle.DashDot;
                    else if (s.BorderStyle == ChartDashStyle.DashDotDot) pen.DashStyle = DashStyle.DashDotDot;
                    foreach (var run in pts)
                    {
                        if (run.Count == 0) continue;
                        switch (s.Type)
                        {
                            case SeriesChartType.Column:
                            case SeriesChartType.Bar:
                                float w = Math.Max(2f, l.Plot.Width / (float)Math.Max(1, s.Points.Count * columns + 1));
                                float zero = (float)l.Y(Math.Max(l.YMin, Math.Min(l.YMax, 0)));
                                foreach (var p in run)
                                    g.FillRectangle(brush, p.X - w * columns / 2 + w * column, Math.Min(p.Y, zero), w, Math.Abs(zero - p.Y));
                                break;
                            case SeriesChartType.Area:
                                var poly = new List<PointF>(run);
                                float baseY = (float)l.Y(Math.Max(l.YMin, Math.Min(l.YMax, 0)));
                                poly.Add(new PointF(run[run.Count - 1].X, baseY));
                                poly.Add(new PointF(run[0].X, baseY));
                                using (var fill = new SolidBrush(Color.FromArgb(160, color))) g.FillPolygon(fill, poly.ToArray());
                                break;
                            case SeriesChartType.Point:
                                break;
                            case SeriesChartType.StepLine:
                                var steps = new List<PointF> { run[0] };
                                for (int i = 1; i < run.Count; i++) { steps.Add(new PointF(run[i].X, run[i - 1].Y)); steps.Add(run[i]); }
                                if (steps.Count > 1) g.DrawLines(pen, steps.ToArray());
                                break;
                            case SeriesChartType.Spline:
                                if (run.Count > 1) g.DrawCurve(pen, run.ToArray());
                                break;
                            default:
                                if (run.Count > 1) g.DrawLines(pen, run.ToArray());
                                break;
                        }
                        if (s.MarkerStyle != MarkerStyle.None || s.Type == SeriesChartType.Point || run.Count == 1)
                            using (var marker = new SolidBrush(s.MarkerColor.IsEmpty ? color : s.MarkerColor))
                                foreach (var p in run)
                                {
                                    float m = Math.Max(3, s.MarkerSize);
                                    if (s.MarkerStyle == MarkerStyle.Square) g.FillRectangle(marker, p.X - m / 2, p.Y - m / 2, m, m);
                                    else g.FillEllipse(marker, p.X - m / 2, p.Y - m / 2, m, m);
                                }
                    }
                }
                if (s.Type == SeriesChartType.Column || s.Type == SeriesChartType.Bar) column++;
            }
            g.Clip = clip;
        }

        static string XLabel(List<Series> series, Series date, double x, double range)
        {
            if (date != null)
            {
                var d = DateTime.FromOADate(Math.Max(-657434, Math.Min(2958465, x)));
                return date.XValueType == ChartValueTypes.Date ? d.ToString("d") : date.XValueType == ChartValueTypes.Time || range < 1 ? d.ToString("T") : d.ToString("g");
            }
            foreach (var s in series)
                foreach (DataPoint p in s.Points)
                    if (p.AxisLabel != "" && Math.Abs(p.XValue - x) < 0.5) return p.AxisLabel;
            return x.ToString("G4");
        }

        void RenderPie(Graphics g, Series s, Rectangle box)
        {
            double total = 0;
            foreach (DataPoint p in s.Points) if (!p.Empty) total += Math.Abs(p.YValues[0]);
            int d = Math.Max(1, Math.Min(box.Width, box.Height) - 20);
            var r = new Rectangle(box.X + (box.Width - d) / 2, box.Y + (box.Height - d) / 2, d, d);
            g.DrawEllipse(Pens.Gray, r);
            if (total <= 0) return;
            float start = -90;
            for (int i = 0; i < s.Points.Count; i++)
            {
                var p = s.Points[i];
                if (p.Empty) continue;
                float sweep = (float)(Math.Abs(p.YValues[0]) / total * 360);
                using (var b = new SolidBrush(Palette[i % Palette.Length])) g.FillPie(b, r, start, sweep);
                start += sweep;
            }
            if (s.Type == SeriesChartType.Doughnut)
                using (var hole = new SolidBrush(BackColor.A == 0 ? Color.White : BackColor)) g.FillEllipse(hole, r.X + d / 4, r.Y + d / 4, d / 2, d / 2);
        }

        void RenderLegend(Graphics g, Rectangle bounds)
        {
            var entries = new List<KeyValuePair<string, Color>>();
            foreach (Series s in Series)
            {
                if (IsRound(s))
                    for (int i = 0; i < s.Points.Count; i++)
                        entries.Add(new KeyValuePair<string, Color>(s.Points[i].AxisLabel + " " + s.Points[i].YValues[0].ToString("G4"), Palette[i % Palette.Length]));
                else entries.Add(new KeyValuePair<string, Color>(s.Name, ColorOf(s)));
            }
            int y = bounds.Top + 10, x = bounds.Right - LegendWidth + 5;
            foreach (var e in entries)
            {
                using (var b = new SolidBrush(e.Value)) g.FillRectangle(b, x, y + 3, 10, 10);
                g.DrawString(e.Key, Font, Brushes.Black, new RectangleF(x + 14, y, LegendWidth - 20, Font.Height + 2));
                y += Font.Height + 4;
            }
        }
    }

    /// <summary>Loads and saves a chart's areas and series (not its points) as XML: a Chart element
    /// holding ChartArea elements (Name, AxisXMinimum, AxisXMaximum, AxisYMinimum, AxisYMaximum) and
    /// Series elements (Name, ChartArea, Type, XValueType, XAxisType, ValueMemberX, ValueMembersY, Color,
    /// BorderWidth, BorderStyle, MarkerStyle, MarkerSize, ToolTip).</summary>
    public class ChartSerializer
    {
        readonly Chart chart;
        internal ChartSerializer(Chart chart) { this.chart = chart; }

        public SerializationFormat Format { get; set; }

        static string S(double v) => v.ToString("R", CultureInfo.InvariantCulture);
        static double D(XmlElement e, string name, double def) => e.HasAttribute(name) ? double.Parse(e.GetAttribute(name), CultureInfo.InvariantCulture) : def;
        static T E<T>(XmlElement e, string name, T def) => e.HasAttribute(name) ? (T)Enum.Parse(typeof(T), e.GetAttribute(name), true) : def;

        public void Load(string fileName)
        {
            var doc = new XmlDocument();
            doc.Load(fileName);
            chart.Series.Clear();
            chart.ChartAreas.Clear();
            foreach (XmlNode node in doc.DocumentElement.ChildNodes)
            {
                if (!(node is XmlElement e)) continue;
                if (e.Name == "ChartArea")
                {
                    var a = new ChartArea(chart, e.GetAttribute("Name"));
                    a.AxisX.Minimum = D(e, "AxisXMinimum", double.NaN); a.AxisX.Maximum = D(e, "AxisXMaximum", double.NaN);
                    a.AxisY.Minimum = D(e, "AxisYMinimum", double.NaN); a.AxisY.Maximum = D(e, "AxisYMaximum", double.NaN);
                    chart.ChartAreas.Add(a);
                }
                else if (e.Name == "Series")
                {
                    var s = new Series(e.GetAttribute("Name"))
                    {
                        Type = E(e, "Type", SeriesChartType.Line),
                        XValueType = E(e, "XValueType", ChartValueTypes.Auto),
                        XAxisType = E(e, "XAxisType", AxisType.Primary),
                        BorderStyle = E(e, "BorderStyle", ChartDashStyle.Solid),
                        MarkerStyle = E(e, "MarkerStyle", MarkerStyle.None),
                        BorderWidth = (int)D(e, "BorderWidth", 1),
                        MarkerSize = (int)D(e, "MarkerSize", 5),
                        ValueMemberX = e.GetAttribute("ValueMemberX"),
                        ValueMembersY = e.GetAttribute("ValueMembersY"),
                        ToolTip = e.GetAttribute("ToolTip"),
                    };
                    if (e.HasAttribute("ChartArea")) s.ChartArea = e.GetAttribute("ChartArea");
                    if (e.HasAttribute("Color")) s.Color = ColorTranslator.FromHtml(e.GetAttribute("Color"));
                    chart.Series.Add(s);
                }
            }
            if (chart.ChartAreas.Count == 0) chart.ChartAreas.Add(new ChartArea(chart, "Default"));
        }

        public void Save(string fileName)
        {
            var doc = new XmlDocument();
            var root = (XmlElement)doc.AppendChild(doc.CreateElement("Chart"));
            foreach (ChartArea a in chart.ChartAreas)
            {
                var e = (XmlElement)root.AppendChild(doc.CreateElement("ChartArea"));
                e.SetAttribute("Name", a.Name);
                if (!double.IsNaN(a.AxisX.Minimum)) e.SetAttribute("AxisXMinimum", S(a.AxisX.Minimum));
                if (!double.IsNaN(a.AxisX.Maximum)) e.SetAttribute("AxisXMaximum", S(a.AxisX.Maximum));
                if (!double.IsNaN(a.AxisY.Minimum)) e.SetAttribute("AxisYMinimum", S(a.AxisY.Minimum));
                if (!double.IsNaN(a.AxisY.Maximum)) e.SetAttribute("AxisYMaximum", S(a.AxisY.Maximum));
            }
            foreach (Series s in chart.Series)
            {
                var e = (XmlElement)root.AppendChild(doc.CreateElement("Series"));
                e.SetAttribute("Name", s.Name);
                e.SetAttribute("ChartArea", s.ChartArea);
                e.SetAttribute("Type", s.Type.ToString());
                e.SetAttribute("XValueType", s.XValueType.ToString());
                e.SetAttribute("XAxisType", s.XAxisType.ToString());
                e.SetAttribute("ValueMemberX", s.ValueMemberX);
                e.SetAttribute("ValueMembersY", s.ValueMembersY);
                if (!s.Color.IsEmpty) e.SetAttribute("Color", ColorTranslator.ToHtml(s.Color));
                e.SetAttribute("BorderWidth", s.BorderWidth.ToString(CultureInfo.InvariantCulture));
                e.SetAttribute("BorderStyle", s.BorderStyle.ToString());
                e.SetAttribute("MarkerStyle", s.MarkerStyle.ToString());
                e.SetAttribute("MarkerSize", s.MarkerSize.ToString(CultureInfo.InvariantCulture));
                e.SetAttribute("ToolTip", s.ToolTip);
            }
            doc.Save(fileName);
        }
    }

    /// <summary>Prints the chart, scaled into the page margins.</summary>
    public class ChartPrinting
    {
        readonly Chart chart;
        PrintDocument document;

        internal ChartPrinting(Chart chart) { this.chart = chart; }

        PrintDocument Document
        {
            get
            {
                if (document != null) return document;
                document = new PrintDocument();
                document.PrintPage += (s, e) =>
                {
                    var m = e.MarginBounds;
                    float scale = Math.Min(m.Width / (float)Math.Max(1, chart.Width), m.Height / (float)Math.Max(1, chart.Height));
                    e.Graphics.TranslateTransform(m.X, m.Y);
                    e.Graphics.ScaleTransform(scale, scale);
                    chart.Render(e.Graphics, new Rectangle(0, 0, chart.Width, chart.Height));
                };
                return document;
            }
        }

        public void PageSetup()
        {
            using (var d = new PageSetupDialog { Document = Document }) d.ShowDialog();
        }

        public void PrintPreview()
        {
            using (var d = new PrintPreviewDialog { Document = Document }) d.ShowDialog();
        }

        public void Print(bool showPrintDialog)
        {
            if (showPrintDialog)
                using (var d = new PrintDialog { Document = Document })
                    if (d.ShowDialog() != DialogResult.OK) return;
            Document.Print();
        }
    }
}
