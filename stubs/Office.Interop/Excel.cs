// Stand-in for the Office interop assembly Microsoft.Office.Interop.Excel (Application/ApplicationClass,
// Workbooks, Workbook, Sheets, Worksheet/WorksheetClass, Range, LanguageSettings). There is no Excel and
// no COM here: each workbook is a real .xlsx file read and written through EPPlus.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using OfficeOpenXml;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>The members of Application (a type cannot hold a member of its own name).</summary>
    public abstract class _Application
    {
        readonly Workbooks workbooks;
        bool visible;

        protected _Application() { workbooks = new Workbooks((Application)this); }

        public Application Application => (Application)this;
        public LanguageSettings LanguageSettings { get; } = new LanguageSettings();
        public string Version => "16.0";
        public int Hwnd => 0;
        public Workbooks Workbooks => workbooks;
        public Workbook ActiveWorkbook => workbooks.Active;
        public Sheets Worksheets => ActiveWorkbook.Worksheets;

        /// <summary>With no window to show, making Excel visible leaves each workbook not yet saved
        /// as a file named after it (Book1.xlsx, …) in the user's documents folder, and opens it there.</summary>
        public bool Visible
        {
            get => visible;
            set
            {
                visible = value;
                if (!value) return;
                foreach (Workbook wb in workbooks)
                {
                    if (wb.FullName != null) continue;
                    string folder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments);
                    Directory.CreateDirectory(folder);
                    wb.SaveAs(Path.Combine(folder, wb.Name + ".xlsx"));
                    try { System.Diagnostics.Process.Start(wb.FullName); } catch (Exception) { }
                }
            }
        }

        /// <summary>There are no prompts to show: the setting is kept and nothing else.</summary>
        public bool DisplayAlerts { get; set; }

        public void Quit()
        {
            foreach (Workbook wb in workbooks) wb.Close();
            workbooks.Clear();
        }
    }

    public class Application : _Application { }

    public class ApplicationClass : Application { }

    public class LanguageSettings
    {
        /// <summary>The user interface language: the culture this program runs under.</summary>
        public int LanguageID(Microsoft.Office.Core.MsoAppLanguageID id)
        {
            int lcid = CultureInfo.CurrentUICulture.LCID;
            return lcid == 4096 ? CultureInfo.InvariantCulture.LCID : lcid;
        }
    }

    public class Workbooks : IEnumerable
    {
        readonly Application app;
        readonly List<Workbook> list = new List<Workbook>();
        int made;

        internal Workbooks(Application app) { this.app = app; }
        internal Workbook Active => list.Count == 0 ? null : list[list.Count - 1];
        internal void Clear() => list.Clear();

        public int Count => list.Count;
        public Workbook this[int index] => list[index - 1];

        /// <summary>A new workbook, named Book1, Book2, … in this application, with one sheet.</summary>
        public Workbook Add()
        {
            var wb = new Workbook(new ExcelPackage(), "Book" + (++made), null);
            wb.Worksheets.Add();
            list.Add(wb);
            return wb;
        }

        public Workbook Open(string filename)
        {
            var file = new FileInfo(filename);
            if (!file.Exists) throw new FileNotFoundException("'" + filename + "' could not be found.", filename);
            var wb = new Workbook(new ExcelPackage(file), Path.GetFileNameWithoutExtension(filename), file.FullName);
            list.Add(wb);
            return wb;
        }

        public IEnumerator GetEnumerator() => list.ToArray().GetEnumerator();
    }

    public class Workbook
    {
        internal readonly ExcelPackage Package;

        internal Workbook(ExcelPackage package, string name, string fullName)
        {
            Package = package; Name = name; FullName = fullName;
            Worksheets = new Sheets(this);
        }

        public string Name { get; private set; }
        /// <summary>The file the workbook was opened from or saved to; Nothing until then.</summary>
        public string FullName { get; private set; }
        public Sheets Worksheets { get; }
        public Sheets Sheets => Worksheets;

        /// <summary>Saves as .xlsx; a name without an extension gets ".xlsx", as Excel's default format.</summary>
        public void SaveAs(object filename)
        {
            string path = Convert.ToString(filename);
            if (Path.GetExtension(path) == "") path += ".xlsx";
            Package.SaveAs(new FileInfo(path));
            FullName = new FileInfo(path).FullName;
            Name = Path.GetFileName(path);
        }

        public void Save()
        {
            if (FullName == null) SaveAs(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Name));
            else Package.SaveAs(new FileInfo(FullName));
        }

        public void Close() => Package.Dispose();
    }

    public class Sheets : IEnumerable
    {
        readonly Workbook book;
        int active;
        int made;

        internal Sheets(Workbook book) { this.book = book; }
        ExcelWorksheets All => book.Package.Workbook.Worksheets;

        public int Count => All.Count;

        /// <summary>A sheet by its 1-based position or by its name.</summary>
        public Worksheet this[object index]
        {
            get
            {
                var ws = index is string name ? All[name] : All[Convert.ToInt32(index)];
                if (ws == null) throw new ArgumentException("No sheet " + index);
                return new WorksheetClass(ws);
            }
        }

        /// <summary>A new sheet, put before the active one, that becomes the active sheet.</summary>
        public Worksheet Add()
        {
            string name;
            do name = "Sheet" + (++made); while (All[name] != null);
            var ws = All.Add(name);
            if (active > 0) All.MoveBefore(ws.Index, active);
            active = ws.Index;
            return new WorksheetClass(ws);
        }

        public IEnumerator GetEnumerator()
        {
            var sheets = new List<Worksheet>();
            foreach (var ws in All) sheets.Add(new WorksheetClass(ws));
            return sheets.GetEnumerator();
        }
    }

    public class Worksheet
    {
        internal ExcelWorksheet Sheet;

        internal Worksheet(ExcelWorksheet sheet) { Sheet = sheet; }

        public string Name
        {
            get => Sheet.Name;
            set => Sheet.Name = value;
        }

        /// <summary>All cells of the sheet; index it as Cells(row, column).</summary>
        public Range Cells => new Range(Sheet, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns);
    }

    /// <summary>A sheet that the caller news up and then points at a sheet of a workbook.</summary>
    public class WorksheetClass : Worksheet
    {
        public WorksheetClass() : base(null) { }
        internal WorksheetClass(ExcelWorksheet sheet) : base(sheet) { }
    }

    public class Range
    {
        readonly ExcelWorksheet sheet;
        readonly int row, column, rows, columns;

        internal Range(ExcelWorksheet sheet, int row, int column, int rows, int columns)
        {
            this.sheet = sheet; this.row = row; this.column = column; this.rows = rows; this.columns = columns;
        }

        /// <summary>The cell at (row, column), counted from 1 inside this range.</summary>
        public Range this[object rowIndex, object columnIndex] =>
            new Range(sheet, row + Convert.ToInt32(rowIndex) - 1, column + Convert.ToInt32(columnIndex) - 1, 1, 1);

        public Range Resize(object rowSize, object columnSize) =>
            new Range(sheet, row, column, Convert.ToInt32(rowSize), Convert.ToInt32(columnSize));

        /// <summary>One cell's value; for several cells a (rows, columns) array. An array set on a range
        /// fills it row by row, a single value fills every cell.</summary>
        public object Value
        {
            get
            {
                if (rows == 1 && columns == 1) return sheet.Cells[row, column].Value;
                var result = new object[rows, columns];
                for (int r = 0; r < rows; r++)
                    for (int c = 0; c < columns; c++) result[r, c] = sheet.Cells[row + r, column + c].Value;
                return result;
            }
            set
            {
                if (value is Array a && a.Rank == 2)
                {
                    for (int r = 0; r < Math.Min(rows, a.GetLength(0)); r++)
                        for (int c = 0; c < Math.Min(columns, a.GetLength(1)); c++)
                            sheet.Cells[row + r, column + c].Value = a.GetValue(r + a.GetLowerBound(0), c + a.GetLowerBound(1));
                }
                else if (value is Array b && !(value is byte[]))
                {
                    int i = 0;
                    for (int r = 0; r < rows; r++)
                        for (int c = 0; c < columns && i < b.Length; c++, i++)
                            sheet.Cells[row + r, column + c].Value = b.GetValue(i + b.GetLowerBound(0));
                }
                else
                {
                    for (int r = 0; r < rows; r++)
                        for (int c = 0; c < columns; c++) sheet.Cells[row + r, column + c].Value = value;
                }
            }
        }
    }
}
