// Stand-in for the LaMarvin.Windows.Forms.ColorPicker control and the ColorPickerEB48 one
// (neither served by any registry): a swatch of Color, with its name when TextDisplayed, that
// opens the colour dialog when clicked and raises ColorChanged when its colour changes.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace LaMarvin.Windows.Forms
{
    public class ColorPicker : Control
    {
        private Color color = SystemColors.Control;
        private bool textDisplayed = true;

        public event EventHandler ColorChanged;

        public Color Color
        {
            get { return color; }
            set
            {
                if (value == color)
                    return;
                color = value;
                Invalidate();
                if (ColorChanged != null)
                    ColorChanged(this, EventArgs.Empty);
            }
        }

        public bool TextDisplayed
        {
            get { return textDisplayed; }
            set
            {
                textDisplayed = value;
                Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var brush = new SolidBrush(color))
                e.Graphics.FillRectangle(brush, ClientRectangle);
            if (textDisplayed)
                TextRenderer.DrawText(e.Graphics, color.Name, Font, ClientRectangle, ForeColor);
            base.OnPaint(e);
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            using (var dialog = new ColorDialog { Color = color })
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    Color = dialog.Color;
        }
    }
}

namespace ColorPickerEB48
{
    public class ColorPicker : LaMarvin.Windows.Forms.ColorPicker
    {
        /// <summary>The second colour that the designer gives the picker; it is not drawn.</summary>
        public System.Drawing.Color Color2 { get; set; }
    }
}
