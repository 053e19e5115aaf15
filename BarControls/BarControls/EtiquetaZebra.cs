/*
 * Prints a queue of text rows onto a small custom-size label through a PrintDocument. Callers
 * queue rows with AddLine, either one text in one font or several aligned parts sharing one row,
 * then call PrintToPrinter to start the job. PrintPage draws rows downward from the shared
 * printIndex, moving down by each row's height times the lineHeight factor, and asks for another
 * page when it reaches the bottom margin. The queue is kept after printing, so a later print
 * includes every earlier row too.
 */
using System;
using System.Drawing.Printing;
using System.Collections.Generic;
using System.Drawing;

namespace BarControls
{
    public class EtiquetaZebra
    {
        PrintDocument printDocument;
        /// <summary>
        /// Queued rows in print order; nothing here removes entries, so they persist across prints.
        /// </summary>
        List<lines> my_lines;
        float lineHeight = 0;
        /// <summary>
        /// Index of the next row to draw; it survives between PrintPage calls so that a new page
        /// resumes where the previous one stopped.
        /// </summary>
        int printIndex = 0;

        /// <summary>
        /// lineHeight multiplies each row's own height rather than setting an absolute spacing.
        /// Paper size and margins are in hundredths of an inch, giving a 3.93 × 1.97 inch label
        /// with a 0.6 inch left margin.
        /// </summary>
        public EtiquetaZebra(float lineHeight = 1.4f)
        {
            printDocument = new PrintDocument();
            printDocument.PrintPage += new PrintPageEventHandler(PrintPage);
            printDocument.DefaultPageSettings.PaperSize = new System.Drawing.Printing.PaperSize("Custom", 393, 197);
            printDocument.DefaultPageSettings.Margins = new System.Drawing.Printing.Margins(60, 5, 5, 5);
            this.lineHeight = lineHeight;
            my_lines = new List<lines>();
        }
        /// <summary>
        /// Adds a one-part, left-aligned row whose advance is the font's own height.
        /// </summary>
        public void AddLine(string text, Font font)
        {
            my_lines.Add(new lines(text, font));
        }
        /// <summary>
        /// Adds a row whose parts are all drawn at the same y; nextlinesize is the advance to the
        /// next row before the lineHeight factor is applied.
        /// </summary>
        public void AddLine(line[] _newline, float nextlinesize)
        {
            my_lines.Add(new lines(_newline, nextlinesize));
        }
        public enum Aligment { Left = 0, Right = 1, Center = 2 }
        public class line
        {
            public string linedata;
            public Font font;
            public Aligment line_aligment;
            public line()
            {
                line_aligment = Aligment.Left;
            }
            public line(Aligment aligment)
            {
                line_aligment = aligment;
            }
        }
        public class lines
        {
            public line[] linedata;
            public float nextLineSize;
            public lines(line[] _linedata, float _nextLineSize)
            {
                linedata = _linedata;
                nextLineSize = _nextLineSize;
            }
            public lines(string _linedata, Font _font, Aligment _alignment = Aligment.Left)
            {
                linedata = new line[1] { new line(_alignment)
                {
                    linedata = _linedata, font = _font
                } }; //1 linea
                nextLineSize = _font.GetHeight();
            }
        }


        public void PrintToPrinter(string printerName)
        {
            printDocument.PrinterSettings.PrinterName = printerName;
            // Resetting here makes each print start with the first queued row; otherwise a second
            // print would begin past the end and draw nothing.
            printIndex = 0;
            printDocument.Print();
        }
        // Event that occurs when printing a page
        private void PrintPage(object sender, PrintPageEventArgs e)
        {
            // Setting the current line height as the margin top.
            System.Drawing.Graphics graph = e.Graphics;
            float lineHeight_current = e.MarginBounds.Top;

            while (printIndex < my_lines.Count)
            {
                lines line = my_lines[printIndex++];
                foreach (var single_line in line.linedata)
                {
                    switch (single_line.line_aligment)
                    {
                        case Aligment.Left: graph.DrawString(single_line.linedata, single_line.font, Brushes.Black, e.MarginBounds.Left, lineHeight_current); break;
                        // Right-aligned parts end at the right margin: x is MarginBounds.Right
                        // minus the measured text width.
                        case Aligment.Right: graph.DrawString(single_line.linedata, single_line.font, Brushes.Black, e.MarginBounds.Right - e.Graphics.MeasureString(single_line.linedata, single_line.font).Width, lineHeight_current); break;
                        case Aligment.Center: throw new Exception("Prepara vos porque no hubo tiempo de hacer, tenes que dividir el ((int)e.MarginsBounds.width / 2) y el 'Y' tiene que ser e.MarginBouds.Y, eso se tiene,que convertir en tu point que despues tenes que transformar en Rectangle, suerte en tu viaje...");
                    }
                }
                // Example: a row of height 15 with factor 1.4 moves the next row down 21 units.
                // The bottom check comes after drawing, so a row that crosses the bottom margin
                // still prints on this page.
                lineHeight_current += line.nextLineSize * lineHeight;

                // When the cursor reaches the bottom margin another page is requested, and the
                // next page continues from the next entry, since the position in my_lines is
                // kept between pages.
                if (lineHeight_current >= e.MarginBounds.Bottom)
                {
                    e.HasMorePages = true;
                    return;
                }
            }
        }
    }
}
