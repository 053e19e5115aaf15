// Stand-in for Crystal Reports' CrystalDecisions.Shared (not served by any registry): the export
// settings, page margins and request contexts that the program's reports are handed.
namespace CrystalDecisions.Shared
{
    public enum ExportFormatType
    {
        PortableDocFormat,
        CharacterSeparatedValues,
        TabSeperatedText
    }

    public enum ExportDestinationType
    {
        NoDestination,
        DiskFile
    }

    public class ExportOptions
    {
        public ExportFormatType ExportFormatType { get; set; }
        public ExportDestinationType ExportDestinationType { get; set; }
        public object ExportDestinationOptions { get; set; }

        public static DiskFileDestinationOptions CreateDiskFileDestinationOptions()
        {
            return new DiskFileDestinationOptions();
        }
    }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class ExcelFormatOptions
    {
    }

    public class PdfRtfWordFormatOptions
    {
    }

    public class HTMLFormatOptions
    {
    }

    /// <summary>Page margins in twips (1/1440 inch).</summary>
    public struct PageMargins
    {
        public int leftMargin;
        public int topMargin;
        public int rightMargin;
        public int bottomMargin;

        public PageMargins(int leftMargin, int topMargin, int rightMargin, int bottomMargin)
        {
            this.leftMargin = leftMargin;
            this.topMargin = topMargin;
            this.rightMargin = rightMargin;
            this.bottomMargin = bottomMargin;
        }
    }

    public class RequestContext
    {
    }

    public class ReportPageRequestContext : RequestContext
    {
    }
}
