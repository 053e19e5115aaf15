// Stand-in for Crystal Reports' report engine (CrystalDecisions.CrystalReports.Engine), which no
// registry serves. It is a plain renderer: a report is the data source that the program hands it,
// shown by CrystalReportViewer as its tables and rows, exported as CSV, tab-separated text or a
// plain-text PDF, and printed as those text lines. Report layouts (.rpt) are not read.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        private object dataSource;
        private readonly PrintOptions printOptions = new PrintOptions();
        private readonly ExportOptions exportOptions = new ExportOptions();
        private readonly ReportDefinition reportDefinition = new ReportDefinition();
        private readonly DataSourceConnections dataSourceConnections = new DataSourceConnections();

        public ReportDocument()
        {
            FormatEngine = new FormatEngine(this);
        }

        public PrintOptions PrintOptions { get { return printOptions; } }
        public ExportOptions ExportOptions { get { return exportOptions; } }
        public ReportDefinition ReportDefinition { get { return reportDefinition; } }
        public DataSourceConnections DataSourceConnections { get { return dataSourceConnections; } }
        public FormatEngine FormatEngine { get; private set; }

        /// <summary>Takes the path of a report layout (.rpt); layouts are not read here.</summary>
        public virtual void Load(string filename)
        {
        }

        public virtual void SetDataSource(object dataSet)
        {
            dataSource = dataSet;
        }

        public virtual void Close()
        {
            dataSource = null;
        }

        /// <summary>The tables of the data source: a DataSet's tables, a DataTable or DataView,
        /// a data reader's rows, or a list of objects whose public properties are the columns.</summary>
        internal IList<DataTable> DataTables()
        {
            var tables = new List<DataTable>();
            if (dataSource is DataSet)
                tables.AddRange(((DataSet)dataSource).Tables.Cast<DataTable>());
            else if (dataSource is DataTable)
                tables.Add((DataTable)dataSource);
            else if (dataSource is DataView)
                tables.Add(((DataView)dataSource).ToTable());
            else if (dataSource is IDataReader)
            {
                var table = new DataTable();
                table.Load((IDataReader)dataSource);
                tables.Add(table);
            }
            else if (dataSource is IEnumerable)
                tables.Add(TableOf((IEnumerable)dataSource));
            return tables;
        }

        private static DataTable TableOf(IEnumerable items)
        {
            var table = new DataTable();
            var list = items.Cast<object>().ToList();
            if (list.Count == 0)
                return table;
            var properties = TypeDescriptor.GetProperties(list[0]);
            foreach (PropertyDescriptor p in properties)
                table.Columns.Add(p.Name);
            foreach (var item in list)
                table.Rows.Add(properties.Cast<PropertyDescriptor>().Select(p => p.GetValue(item)).ToArray());
            return table;
        }

        /// <summary>The report as text lines: each table's name, its column names and its rows,
        /// in columns padded to their widest value.</summary>
        internal List<string> TextLines()
        {
            var lines = new List<string>();
            foreach (var table in DataTables())
            {
                var cells = new List<string[]>();
                cells.Add(table.Columns.Cast<DataColumn>().Select(c => c.ColumnName).ToArray());
                foreach (DataRow row in table.Rows)
                    cells.Add(row.ItemArray.Select(v => Convert.ToString(v).Trim()).ToArray());
                var widths = Enumerable.Range(0, table.Columns.Count)
                    .Select(i => Math.Min(40, cells.Max(r => r[i].Length))).ToArray();
                if (lines.Count > 0)
                    lines.Add("");
                lines.Add(table.TableName);
                foreach (var r in cells)
                    lines.Add(string.Join(" ", r.Select((v, i) => Fit(v, widths[i]))).TrimEnd());
            }
            return lines;
        }

        private static string Fit(string value, int width)
        {
            return value.Length > width ? value.Substring(0, width) : value.PadRight(width);
        }

        private string Separated(char separator)
        {
            var text = new StringBuilder();
            foreach (var table in DataTables())
            {
                if (text.Length > 0)
                    text.AppendLine();
                text.AppendLine(string.Join(separator.ToString(),
                    table.Columns.Cast<DataColumn>().Select(c => Quote(c.ColumnName, separator))));
                foreach (DataRow row in table.Rows)
                    text.AppendLine(string.Join(separator.ToString(),
                        row.ItemArray.Select(v => Quote(Convert.ToString(v), separator))));
            }
            return text.ToString();
        }

        private static string Quote(string value, char separator)
        {
            if (value.IndexOfAny(new[] { separator, '"', '\r', '\n' }) < 0)
                return value;
            return "\"" + value.Replace("\"", "\"\"") + "\"";
        }

        public Stream ExportToStream(ExportFormatType formatType)
        {
            byte[] bytes;
            if (formatType == ExportFormatType.PortableDocFormat)
                bytes = PlainPdf.Write(FormatEngine.Pages());
            else
                bytes = Encoding.UTF8.GetBytes(Separated(formatType == ExportFormatType.TabSeperatedText ? '\t' : ','));
            return new MemoryStream(bytes);
        }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            using (var stream = ExportToStream(formatType))
            using (var file = File.Create(fileName))
                stream.CopyTo(file);
        }

        public void Export(ExportOptions options)
        {
            var disk = options.ExportDestinationOptions as DiskFileDestinationOptions;
            if (options.ExportDestinationType == ExportDestinationType.DiskFile && disk != null)
                ExportToDisk(options.ExportFormatType, disk.DiskFileName);
        }

        /// <summary>Prints the report's text lines on PrintOptions.PrinterName (the default
        /// printer when it is not installed); pages from startPageN to endPageN, all when both
        /// are 0. A machine with no printer prints nothing.</summary>
        public virtual void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            var pages = FormatEngine.Pages();
            int first = startPageN > 0 ? startPageN : 1;
            int last = endPageN > 0 ? Math.Min(endPageN, pages.Count) : pages.Count;
            using (var document = new PrintDocument())
            {
                if (PrinterSettings.InstalledPrinters.Cast<string>().Contains(printOptions.PrinterName))
                    document.PrinterSettings.PrinterName = printOptions.PrinterName;
                if (!document.PrinterSettings.IsValid)
                    return;
                document.PrinterSettings.Copies = (short)Math.Max(1, nCopies);
                document.PrinterSettings.Collate = collated;
                var m = printOptions.PageMargins;
                document.DefaultPageSettings.Margins = new Margins(m.leftMargin * 100 / 1440,
                    m.rightMargin * 100 / 1440, m.topMargin * 100 / 1440, m.bottomMargin * 100 / 1440);
                int page = first;
                using (var font = new Font(FontFamily.GenericMonospace, 8f))
                {
                    document.PrintPage += (sender, e) =>
                    {
                        float y = e.MarginBounds.Top;
                        foreach (var line in pages[page - 1])
                        {
                            e.Graphics.DrawString(line, font, Brushes.Black, e.MarginBounds.Left, y);
                            y += font.GetHeight(e.Graphics);
                        }
                        page++;
                        e.HasMorePages = page <= last;
                    };
                    if (first <= last)
                        document.Print();
                }
            }
        }
    }

    /// <summary>Base of the typed report classes that the report designer generates.</summary>
    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; }
    }

    public class PrintOptions
    {
        private PageMargins pageMargins = new PageMargins(360, 360, 360, 360);

        public string PrinterName { get; set; }
        public PageMargins PageMargins { get { return pageMargins; } }

        public void ApplyPageMargins(PageMargins margins)
        {
            pageMargins = margins;
        }
    }

    /// <summary>Splits a report into printed pages of text lines.</summary>
    public class FormatEngine
    {
        internal const int LinesPerPage = 70;
        private readonly ReportDocument report;

        internal FormatEngine(ReportDocument report)
        {
            this.report = report;
        }

        internal List<List<string>> Pages()
        {
            var lines = report.TextLines();
            var pages = new List<List<string>>();
            for (int i = 0; i < lines.Count; i += LinesPerPage)
                pages.Add(lines.Skip(i).Take(LinesPerPage).ToList());
            if (pages.Count == 0)
                pages.Add(new List<string>());
            return pages;
        }

        public int GetLastPageNumber(RequestContext reqContext)
        {
            return Pages().Count;
        }
    }

    public class ReportDefinition
    {
        private readonly Sections sections = new Sections();

        public Sections Sections { get { return sections; } }
    }

    /// <summary>The report's sections by position. No layout is read, so a section is made the
    /// first time its position is asked for.</summary>
    public class Sections
    {
        private readonly List<Section> items = new List<Section>();

        public Section this[int index]
        {
            get
            {
                while (items.Count <= index)
                    items.Add(new Section());
                return items[index];
            }
        }
    }

    public class Section
    {
    }

    /// <summary>The report's own database connections; a report here reads only the data
    /// source that it is handed, so there are none to clear.</summary>
    public class DataSourceConnections
    {
        public void Clear()
        {
        }
    }
}
