// Stand-in for Microsoft Excel, reached through CreateObject("Excel.Application"), and for the
// types of its interop assembly (Microsoft.Office.Interop.Excel) that the program names; no
// registry serves them. Workbooks are real .xlsx files, written and read with EPPlus. There is no
// Excel window here: Visible and DisplayAlerts keep their values and show nothing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using OfficeOpenXml;
using OfficeOpenXml.Style;

namespace Microsoft.Office.Interop.Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        private readonly Workbooks workbooks;

        public Application()
        {
            workbooks = new Workbooks(this);
        }

        public bool Visible { get; set; }
        public bool DisplayAlerts { get; set; }
        public Workbooks Workbooks { get { return workbooks; } }

        /// <summary>The sheets of the workbook last added or opened.</summary>
        public Sheets Worksheets { get { return workbooks.Last.Worksheets; } }
        public Sheets Sheets { get { return workbooks.Last.Worksheets; } }

        public void Quit()
        {
            workbooks.Close();
        }
    }

    public class Workbooks
    {
        private readonly Application application;
        private readonly List<Workbook> items = new List<Workbook>();

        internal Workbooks(Application application)
        {
            this.application = application;
        }

        internal Workbook Last { get { return items[items.Count - 1]; } }

        public Workbook Add()
        {
            var package = new ExcelPackage();
            package.Workbook.Worksheets.Add("Hoja1");
            items.Add(new Workbook(application, package));
            return Last;
        }

        public Workbook Open(string Filename)
        {
            if (!File.Exists(Filename))
                throw new FileNotFoundException("No se encuentra el archivo.", Filename);
            items.Add(new Workbook(application, new ExcelPackage(new FileInfo(Filename))));
            return Last;
        }

        public void Close()
        {
            foreach (var book in items)
                book.Close();
            items.Clear();
        }
    }

    public class Workbook
    {
        private readonly ExcelPackage package;
        private readonly Sheets sheets;

        internal Workbook(Application application, ExcelPackage package)
        {
            Application = application;
            this.package = package;
            sheets = new Sheets(this, package);
        }

        public Application Application { get; private set; }
        public Sheets Worksheets { get { return sheets; } }
        public Sheets Sheets { get { return sheets; } }

        /// <summary>Saves as .xlsx; a name with no extension gets ".xlsx", as Excel gives it.</summary>
        internal void SaveAs(string fileName)
        {
            if (Path.GetExtension(fileName).Length == 0)
                fileName += ".xlsx";
            package.SaveAs(new FileInfo(fileName));
        }

        public void Close()
        {
            package.Dispose();
        }
    }

    public class Sheets
    {
        private readonly Workbook book;
        private readonly ExcelPackage package;

        internal Sheets(Workbook book, ExcelPackage package)
        {
            this.book = book;
            this.package = package;
        }

        public int Count { get { return package.Workbook.Worksheets.Count; } }

        /// <summary>A sheet by its position from 1, or by its name.</summary>
        public Worksheet this[object Index]
        {
            get
            {
                var all = package.Workbook.Worksheets;
                var name = Index as string;
                return new Worksheet(book, name != null ? all[name] : all.ElementAt(Convert.ToInt32(Index) - 1));
            }
        }
    }

    public class Worksheet
    {
        private readonly Workbook book;
        private readonly ExcelWorksheet sheet;

        internal Worksheet(Workbook book, ExcelWorksheet sheet)
        {
            this.book = book;
            this.sheet = sheet;
        }

        public Application Application { get { return book.Application; } }
        public string Name { get { return sheet.Name; } }
        public Range Cells { get { return new Range(sheet, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns, RangeKind.Cells); } }
        public Range Columns { get { return new Range(sheet, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns, RangeKind.Columns); } }

        public Range UsedRange
        {
            get
            {
                var used = sheet.Dimension;
                return used == null ? new Range(sheet, 1, 1, 1, 1, RangeKind.Cells)
                    : new Range(sheet, used.Start.Row, used.Start.Column, used.End.Row, used.End.Column, RangeKind.Cells);
            }
        }

        /// <summary>The block from Cell1 to Cell2: each a cell of this sheet or an address such as "A1".</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            var first = Cell1 as Range ?? Cells.At(Cell1, null);
            var last = Cell2 == null ? first : Cell2 as Range ?? Cells.At(Cell2, null);
            return new Range(sheet, Math.Min(first.Row1, last.Row1), Math.Min(first.Col1, last.Col1),
                Math.Max(first.Row2, last.Row2), Math.Max(first.Col2, last.Col2), RangeKind.Cells);
        }

        /// <summary>Makes the sheet the selected one in Excel's window; there is none here.</summary>
        public void Select()
        {
        }

        public void SaveAs(string Filename)
        {
            book.SaveAs(Filename);
        }
    }

    internal enum RangeKind
    {
        Cells,
        Columns,
        Rows
    }

    public class Range
    {
        private readonly ExcelWorksheet sheet;
        private readonly RangeKind kind;
        internal readonly int Row1, Col1, Row2, Col2;

        internal Range(ExcelWorksheet sheet, int row1, int col1, int row2, int col2, RangeKind kind)
        {
            this.sheet = sheet;
            Row1 = row1;
            Col1 = col1;
            Row2 = row2;
            Col2 = col2;
            this.kind = kind;
        }

        private ExcelRange Block { get { return sheet.Cells[Row1, Col1, Row2, Col2]; } }

        /// <summary>Cells(row, column) from this block's first cell; Columns(n) the n-th column;
        /// Columns("A:A") or Cells("B2") an address of the sheet.</summary>
        public object this[object RowIndex, object ColumnIndex = null]
        {
            get { return At(RowIndex, ColumnIndex); }
            set { At(RowIndex, ColumnIndex).Value = value; }
        }

        internal Range At(object rowIndex, object columnIndex)
        {
            var address = rowIndex as string;
            if (address != null)
            {
                var a = new ExcelAddress(address);
                return new Range(sheet, a.Start.Row, a.Start.Column, a.End.Row, a.End.Column, kind);
            }
            int i = Convert.ToInt32(rowIndex) - 1;
            if (columnIndex != null)
            {
                int c = Col1 + Convert.ToInt32(columnIndex) - 1;
                return new Range(sheet, Row1 + i, c, Row1 + i, c, RangeKind.Cells);
            }
            if (kind == RangeKind.Columns)
                return new Range(sheet, Row1, Col1 + i, Row2, Col1 + i, RangeKind.Columns);
            if (kind == RangeKind.Rows)
                return new Range(sheet, Row1 + i, Col1, Row1 + i, Col2, RangeKind.Rows);
            int width = Col2 - Col1 + 1;
            return new Range(sheet, Row1 + i / width, Col1 + i % width, Row1 + i / width, Col1 + i % width, RangeKind.Cells);
        }

        public Range Cells { get { return new Range(sheet, Row1, Col1, Row2, Col2, RangeKind.Cells); } }
        public Range Columns { get { return new Range(sheet, Row1, Col1, Row2, Col2, RangeKind.Columns); } }
        public Range Rows { get { return new Range(sheet, Row1, Col1, Row2, Col2, RangeKind.Rows); } }

        public int Count
        {
            get
            {
                int rows = Row2 - Row1 + 1, columns = Col2 - Col1 + 1;
                return kind == RangeKind.Columns ? columns : kind == RangeKind.Rows ? rows : rows * columns;
            }
        }

        /// <summary>The first cell's value; set, every cell of the block. A text that starts with
        /// an apostrophe is kept as text without it, and a date is shown as a date, as in Excel.</summary>
        public object Value
        {
            get { return sheet.Cells[Row1, Col1].Value; }
            set
            {
                var v = value is DBNull ? null : value;
                var text = v as string;
                if (text != null && text.StartsWith("'"))
                    v = text.Substring(1);
                if (v is DateTime)
                    Block.Style.Numberformat.Format = "dd/mm/yyyy";
                Block.Value = v;
            }
        }

        public Font Font { get { return new Font(Block.Style.Font); } }

        public object HorizontalAlignment
        {
            set { Block.Style.HorizontalAlignment = Convert.ToInt32(value) == (int)Constants.xlCenter ? ExcelHorizontalAlignment.Center : ExcelHorizontalAlignment.General; }
        }

        public object VerticalAlignment
        {
            set { Block.Style.VerticalAlignment = Convert.ToInt32(value) == (int)Constants.xlCenter ? ExcelVerticalAlignment.Center : ExcelVerticalAlignment.Bottom; }
        }

        public object WrapText
        {
            set { Block.Style.WrapText = Convert.ToBoolean(value); }
        }

        public object NumberFormat
        {
            set { Block.Style.Numberformat.Format = Convert.ToString(value); }
        }

        public object ColumnWidth
        {
            set
            {
                for (int c = Col1; c <= Col2; c++)
                    sheet.Column(c).Width = Convert.ToDouble(value);
            }
        }

        public void Merge()
        {
            Block.Merge = true;
        }
    }

    public class Font
    {
        private readonly ExcelFont font;

        internal Font(ExcelFont font)
        {
            this.font = font;
        }

        public object Bold
        {
            get { return font.Bold; }
            set { font.Bold = Convert.ToBoolean(value); }
        }

        public object Size
        {
            get { return font.Size; }
            set { font.Size = Convert.ToSingle(value); }
        }

        public object Name
        {
            get { return font.Name; }
            set { font.Name = Convert.ToString(value); }
        }
    }

    public enum Constants
    {
        xlCenter = -4108
    }

    /// <summary>Named by the program only as the type of fields that it leaves unused.</summary>
    public interface DataTable
    {
    }
}
