// Stand-in for the Dundas chart control's object model (Dundas.Charting.WinControl: Series, DataPoint,
// ChartArea, Axis and their enums). Mono's System.Windows.Forms.DataVisualization cannot draw (its
// collections throw NotImplementedException), so Chart.cs draws these plainly with GDI+.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Globalization;

namespace Dundas.Charting.WinControl
{
    public enum SerializationFormat { Xml, Binary }

    public enum ChartImageFormat { Jpeg, Png, Bmp, Gif, Tiff, Emf }

    /// <summary>Type of the X values; DateTime, Date and Time (8, 9, 10) are shown as dates.</summary>
    public enum ChartValueTypes { Auto = 0, Double = 1, Single = 2, Int32 = 3, Int64 = 4, UInt32 = 5, UInt64 = 6, String = 7, DateTime = 8, Date = 9, Time = 10 }

    /// <summary>How a series is drawn; Pie (15) and Doughnut (16) are the round ones.</summary>
    public enum SeriesChartType { Point = 0, Line = 3, Spline = 4, StepLine = 5, Bar = 7, Column = 10, Area = 13, Pie = 15, Doughnut = 16 }

    public enum DateTimeIntervalType { Auto, Number, Years, Months, Weeks, Days, Hours, Minutes, Seconds, Milliseconds, NotSet }

    public enum AxisType { Primary, Secondary }

    public enum MarkerStyle { None, Square, Circle, Diamond, Triangle, Cross }

    public enum ChartDashStyle { NotSet, Dash, DashDot, DashDotDot, Dot, Solid }

    /// <summary>Elements of one kind, found by position or by name.</summary>
    public class NamedCollection<T> : IEnumerable where T : class
    {
        internal readonly List<T> Items = new List<T>();
        readonly Func<T, string> nameOf;
        internal Action Changed = delegate { };

        internal NamedCollection(Func<T, string> nameOf) { this.nameOf = nameOf; }

        public int Count => Items.Count;
        public T this[int index] => Items[index];
        public T this[string name]
        {
            get
            {
                foreach (var item in Items) if (nameOf(item) == name) return item;
                throw new ArgumentException("No element named '" + name + "'.");
            }
        }
        public void Add(T item) { Items.Add(item); Changed(); }
        public void RemoveAt(int index) { Items.RemoveAt(index); Changed(); }
        public void Clear() { Items.Clear(); Changed(); }
        public IEnumerator GetEnumerator() => Items.GetEnumerator();
    }

    public class SeriesCollection : NamedCollection<Series>
    {
        internal SeriesCollection() : base(s => s.Name) { }

        /// <summary>A new series of this name, added to the chart.</summary>
        public Series Add(string name)
        {
            var s = new Series(name);
            Add(s);
            return s;
        }
    }

    /// <summary>The look of a point; EmptyPointStyle keeps it for points without a Y value.</summary>
    public class DataPointAttributes
    {
        public Color Color { get; set; }
        public int BorderWidth { get; set; } = 1;
        public Color BorderColor { get; set; }
        public Color MarkerColor { get; set; }
        public int MarkerSize { get; set; } = 5;
        public MarkerStyle MarkerStyle { get; set; }
        public ChartDashStyle BorderStyle { get; set; } = ChartDashStyle.Solid;
    }

    public class DataPoint
    {
        public double XValue { get; set; }
        public double[] YValues { get; set; }
        /// <summary>The text of an X value that is not a number (its XValue is then its position, from 1).</summary>
        public string AxisLabel { get; set; } = "";
        /// <summary>Set for a point whose Y value was missing (DBNull or Nothing).</summary>
        public bool Empty { get; set; }
    }

    public class DataPointCollection : IEnumerable
    {
        readonly Series series;
        internal readonly List<DataPoint> Items = new List<DataPoint>();
        internal Action Changed = delegate { };

        internal DataPointCollection(Series series) { this.series = series; }

        public int Count => Items.Count;
        public DataPoint this[int index] => Items[index];
        public IEnumerator GetEnumerator() => Items.GetEnumerator();
        public void Clear() { Items.Clear(); Changed(); }

        public int AddXY(object xValue, params object[] yValue)
        {
            Add(xValue, yValue);
            Changed();
            return Items.Count - 1;
        }

        void Add(object x, object[] y)
        {
            var p = new DataPoint();
            if (x is DateTime d)
            {
                p.XValue = d.ToOADate();
                if (series.XValueType == ChartValueTypes.Auto) series.XValueType = ChartValueTypes.DateTime;
            }
            else if (x == null || x is DBNull) p.XValue = Items.Count + 1;
            else if (x is string s && !double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out _))
            {
                p.XValue = Items.Count + 1;
                p.AxisLabel = s;
            }
            else p.XValue = Convert.ToDouble(x, CultureInfo.CurrentCulture);
            p.YValues = new double[Math.Max(1, y.Length)];
            for (int i = 0; i < y.Length; i++)
            {
                if (y[i] == null || y[i] is DBNull) p.Empty = true;
                else p.YValues[i] = y[i] is DateTime dy ? dy.ToOADate() : Convert.ToDouble(y[i], CultureInfo.CurrentCulture);
            }
            Items.Add(p);
        }

        /// <summary>Points from the items of two lists: X from the first, Y from the second.</summary>
        public void DataBindXY(IEnumerable xValue, IEnumerable yValue)
        {
            Items.Clear();
            var y = yValue.GetEnumerator();
            foreach (var x in xValue) Add(x, new[] { y.MoveNext() ? y.Current : null });
            Changed();
        }

        /// <summary>Points from the records of a data source (a data reader, a DataTable or DataView, or
        /// any list of records): X from the field xField, Y from the comma-separated fields yFields.
        /// When both sources are the same reader it is read once.</summary>
        public void DataBindXY(object xValue, string xField, object yValue, string yFields)
        {
            Items.Clear();
            var yNames = yFields.Split(',');
            foreach (var record in Records(xValue))
            {
                var y = new object[yNames.Length];
                for (int i = 0; i < y.Length; i++) y[i] = record(yNames[i].Trim());
                Add(string.IsNullOrEmpty(xField) ? null : record(xField), y);
            }
            Changed();
        }

        /// <summary>The records of a data source, each as a lookup of a field by name.</summary>
        internal static IEnumerable<Func<string, object>> Records(object source)
        {
            if (source is DataTable t) source = t.DefaultView;
            if (source is IDataReader reader)
            {
                while (reader.Read())
                {
                    var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                    for (int i = 0; i < reader.FieldCount; i++) values[reader.GetName(i)] = reader.GetValue(i);
                    yield return name => values[name];
                }
                yield break;
            }
            foreach (var item in (IEnumerable)source)
            {
                if (item is Func<string, object> f) yield return f;
                else if (item is IDataRecord r) { var rec = r; yield return name => rec[name]; }
                else if (item is DataRowView v) { var row = v; yield return name => row[name]; }
                else { var o = item; yield return name => o.GetType().GetProperty(name).GetValue(o, null); }
            }
        }
    }

    public class Series : DataPointAttributes
    {
        internal Action Changed = delegate { };

        public Series() : this("") { }

        public Series(string name)
        {
            Name = name;
            Points = new DataPointCollection(this);
            Points.Changed = () => Changed();
        }

        public string Name { get; set; }
        public SeriesChartType Type { get; set; } = SeriesChartType.Line;
        public AxisType XAxisType { get; set; }
        /// <summary>The name of the chart area the series is drawn in.</summary>
        public string ChartArea { get; set; } = "Default";
        /// <summary>The field of the chart's DataSource that gives X; empty for X = 1, 2, 3 …</summary>
        public string ValueMemberX { get; set; } = "";
        /// <summary>The field(s), comma-separated, of the chart's DataSource that give Y.</summary>
        public string ValueMembersY { get; set; } = "";
        public ChartValueTypes XValueType { get; set; }
        public DataPointAttributes EmptyPointStyle { get; } = new DataPointAttributes();
        public string ToolTip { get; set; } = "";
        public DataPointCollection Points { get; }
    }

    public class AxisCursor
    {
        public DateTimeIntervalType IntervalType { get; set; } = DateTimeIntervalType.Auto;
    }

    public class Axis
    {
        readonly Chart chart;
        readonly ChartArea area;
        readonly bool isX;

        internal Axis(Chart chart, ChartArea area, bool isX) { this.chart = chart; this.area = area; this.isX = isX; }

        /// <summary>The lowest value shown; NaN to take it from the data.</summary>
        public double Minimum { get; set; } = double.NaN;
        /// <summary>The highest value shown; NaN to take it from the data.</summary>
        public double Maximum { get; set; } = double.NaN;

        /// <summary>Where a value of this axis falls, in pixels of the chart, as last laid out.</summary>
        public double ValueToPixelPosition(double value)
        {
            var layout = chart.Layout(area, chart.ClientRectangle);
            return isX ? layout.X(value) : layout.Y(value);
        }
    }

    public class ChartArea
    {
        internal ChartArea(Chart chart, string name)
        {
            Name = name;
            AxisX = new Axis(chart, this, true);
            AxisY = new Axis(chart, this, false);
        }

        public string Name { get; set; }
        public Axis AxisX { get; }
        public Axis AxisY { get; }
        public AxisCursor CursorX { get; } = new AxisCursor();
    }
}
