// Stand-in for MetroFramework's MetroForm (not served by any registry): a plain Form, window
// frame and all, that keeps the Metro settings the program gives it.
using System.Windows.Forms;

namespace MetroFramework
{
    public enum MetroColorStyle
    {
        Green
    }
}

namespace MetroFramework.Forms
{
    public enum MetroFormBorderStyle
    {
        FixedSingle
    }

    public class MetroForm : Form
    {
        public MetroColorStyle Style { get; set; }
        public new MetroFormBorderStyle BorderStyle { get; set; }
        public bool DisplayHeader { get; set; }
        public int BackMaxSize { get; set; }
    }
}
