// Stand-in for MetroFramework's controls (not served by any registry): the plain WinForms
// controls, keeping the Metro settings the program gives them.
using System.Windows.Forms;

namespace MetroFramework
{
    public enum MetroButtonSize
    {
        Medium
    }

    public enum MetroLinkSize
    {
        Tall
    }

    public enum MetroLinkWeight
    {
        Regular
    }
}

namespace MetroFramework.Controls
{
    public class MetroLink : Button
    {
        public bool UseSelectable { get; set; }
        public bool UseCustomBackColor { get; set; }
        public bool UseCustomForeColor { get; set; }
        public MetroLinkSize FontSize { get; set; }
        public MetroLinkWeight FontWeight { get; set; }
    }

    public class MetroButton : Button
    {
        public bool UseSelectable { get; set; }
        public MetroButtonSize FontSize { get; set; }
    }

    public class MetroLabel : Label
    {
    }

    public class MetroComboBox : ComboBox
    {
        public bool UseSelectable { get; set; }
    }

    public class MetroPanel : Panel
    {
    }
}
