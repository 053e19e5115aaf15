// Stand-in for RareFind DigitalDocumentCreation (not served by any registry), the engine that
// turned printed pages into DOC, JPG, PDF, HTML or XLS files. The engine can't be had here: the
// settings keep their values, and BeginDoc ... EndDoc make no file.
namespace RareFind.DigitalDocumentCreation
{
    public enum DocumentFormats
    {
        DOC,
        JPG,
        PDF,
        HTML,
        XLS
    }

    public class SaveSettings
    {
        public string FileName { get; set; }
        public bool ViewCreatedFile { get; set; }
        public bool OpenFolder { get; set; }
        public bool CreateNewFolder { get; set; }
    }

    public class FormatSettings
    {
        private readonly SaveSettings save = new SaveSettings();

        public SaveSettings Save { get { return save; } }
    }

    public class HtmlSettings : FormatSettings
    {
        private readonly HtmlPages pages = new HtmlPages();
        private readonly HtmlStyleSheet styleSheet = new HtmlStyleSheet();
        private readonly HtmlNavigator navigator = new HtmlNavigator();

        public string ImageFolder { get; set; }
        public HtmlPages Pages { get { return pages; } }
        public HtmlStyleSheet StyleSheet { get { return styleSheet; } }
        public HtmlNavigator Navigator { get { return navigator; } }
    }

    public class HtmlPages
    {
        public bool AllPagesInSingleFile { get; set; }
        public bool PageEndLines { get; set; }
    }

    public class HtmlStyleSheet
    {
        public bool SaveStylesInCSSFile { get; set; }
    }

    public class HtmlNavigator
    {
        public bool ShowNavigator { get; set; }
    }

    public class Graphics
    {
        private readonly FormatSettings docProperties = new FormatSettings();
        private readonly HtmlSettings htmlProperties = new HtmlSettings();
        private readonly FormatSettings imageProperties = new FormatSettings();
        private readonly FormatSettings pdfProperties = new FormatSettings();
        private readonly FormatSettings excelProperties = new FormatSettings();

        public string LicenseKey { get; set; }
        public DocumentFormats SelectedFormat { get; set; }
        public bool SilentMode { get; set; }
        public bool ShowPropertiesDialog { get; set; }
        public FormatSettings DOCProperties { get { return docProperties; } }
        public HtmlSettings HTMLProperties { get { return htmlProperties; } }
        public FormatSettings ImageProperties { get { return imageProperties; } }
        public FormatSettings PDFProperties { get { return pdfProperties; } }
        public FormatSettings ExcelProperties { get { return excelProperties; } }

        public void BeginDoc()
        {
        }

        public void BeginPage()
        {
        }

        public void EndPage()
        {
        }

        public void EndDoc()
        {
        }
    }
}
