/*
 * Prints a narrow receipt-style slip of header, sub-header, footer and item rows on a named
 * printer. Callers fill the ArrayList fields through the Add methods, optionally change the font
 * and width properties, then call PrintTicket. PrintTicket builds the fonts and a PrintDocument
 * whose single page is drawn by pr_PrintPage. Every Draw method shares the row counter count and
 * gets its y from YPosition, so blocks appear in the order they are called: header, sub-header,
 * footer, then the item table. Header, sub-header and footer text is word-wrapped to
 * printableWidth millimetres, while item names are cut every MaxCharDescription characters.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Printing;
using BarControls;

namespace BarControls2
{
    /// <summary>
    /// Builds one slip per PrintTicket call; count starts again at zero on each page, so a second
    /// print on the same instance starts at the top of the page.
    /// </summary>
    public class PagareCs
    {
        int                 cortar = 0;
        ArrayList           headerLines         = new ArrayList();
        ArrayList           subHeaderLines      = new ArrayList();
        ArrayList           items               = new ArrayList();
        ArrayList           totales             = new ArrayList();
        ArrayList           footerLines         = new ArrayList();

        Image               headerImage         = null;
        /// <summary>
        /// Wrap width compared with MeasureString results; since pr_PrintPage sets the page unit to
        /// millimetres, this means 72 mm.
        /// </summary>
        float               printableWidth      = 72;
        /// <summary>
        /// Row index shared by every Draw method; each drawn row increments it and YPosition turns
        /// it into a y coordinate.
        /// </summary>
        int                 count               = 0;
        /// <summary>
        /// Target column for AlignRightText, which pads a price by the difference between this and
        /// the price's length.
        /// </summary>
        int                 maxChar             = 35;
        int                 maxCharDescription  = 20;
        int                 imageHeight         = 0;
        float               leftMargin          = 0;
        float               topMargin           = 3;
        string              fontName            = "Draft";
        int                 fontSize            = 8;
        int                 fontSizedet         = 7;

        /// <summary>
        /// Created in PrintTicket from fontName and fontSize and null until then, so YPosition and
        /// the Draw methods rely on PrintTicket having run first.
        /// </summary>
        Font                printFont           = null;
        Font                printFontdet        = null;
        SolidBrush          myBrush             = new SolidBrush(Color.Black);
        /// <summary>
        /// Graphics of the page being printed, set by pr_PrintPage before any Draw method runs.
        /// </summary>
        Graphics            gfx                 = null;
        String              line                = null;

        public PagareCs()
        {
        }
        public Image HeaderImage
        {
            get { return headerImage; }
            set { if (headerImage == value) return; headerImage = value; }
        }
        /// <summary>
        /// These setters only store the value; font name and sizes take effect when the next
        /// PrintTicket builds the fonts.
        /// </summary>
        public int MaxChar
        {
            get { return maxChar; }
            set { if (value == maxChar) return; maxChar = value; }
        }
        public int MaxCharDescription
        {
            get { return maxCharDescription; }
            set { if (value == maxCharDescription) return; maxCharDescription = value; }
        }
        public int FontSize
        {
            get { return fontSize; }
            set { if (value == fontSize) return; fontSize = value; }
        }
        public int FontSizeDet
        {
            get { return fontSizedet; }
            set { if (value == fontSizedet) return; fontSizedet = value; }
        }
        public string FontName
        {
            get { return fontName; }
            set { if (value == fontName) return; fontName = value; }
        }
        public void AddHeaderLine(string line)
        {
            headerLines.Add(line);
        }

        public void AddSubHeaderLine(string line)
        {
            subHeaderLines.Add(line);
        }
        /// <summary>
        /// The string built by OrderItem.GenerateItem is stored as one entry and read back in
        /// DrawItems through GetItemCantidad, GetItemPrice and GetItemName.
        /// </summary>
        public void AddItem(string cantidad, string item, string price)
        {
            OrderItem myitem;
            myitem = new OrderItem('?');
            items.Add(myitem.GenerateItem(item, cantidad, price));
        }
        public void AddFooterLine(string line)
        {
            footerLines.Add(line);
        }

        /// <summary>
        /// Returns three spaces for each character the text is short of maxChar: with maxChar 35
        /// and a 5-character price, 30 repeats give 90 spaces; a text of maxChar characters or more
        /// gets an empty prefix.
        /// </summary>
        string AlignRightText(int lenght)
        {
            string ret = "";
            int numberSpaces = maxChar - (lenght);
            for (int i = 0; i < numberSpaces; i++)
                ret += "   ";
            return ret;
        }
        /// <summary>
        /// A separator of 37 '=' characters.
        /// </summary>
        string DottedLine()
        {
            string ret = "";
            for (int i = 0; i < 37; i++)
                ret += "=";
            return ret;
        }
        /// <summary>
        /// Returns printFont whatever line is passed, so every wrapped header, sub-header and
        /// footer row uses the same font.
        /// </summary>
        Font fuente(string linea)
        {
            return printFont;
        }

        /// <summary>
        /// Pads by character count, not measured width: a 20-character text with width 60 gets 40
        /// spaces of padding, 20 on each side; a text of 60 or more characters comes back
        /// unchanged.
        /// </summary>
        string CenterText2(string text, int printableWidth)
        {
            int totalPadding = printableWidth - text.Length;
            if (totalPadding <= 0) return text;

            int leftPadding = totalPadding / 2;
            int rightPadding = totalPadding - leftPadding;

            string centeredText = new string(' ', leftPadding) + text + new string(' ', rightPadding);
            return centeredText;
        }

        /// <summary>
        /// Compares against each installed printer name with case-sensitive string equality and
        /// returns on the first match.
        /// </summary>
        public bool PrinterExists(string impresora)
        {
            foreach (String item in PrinterSettings.InstalledPrinters)
                if (impresora == item)
                    return true;
            return false;
        }
        /// <summary>
        /// Both fonts are built anew on each call, so property changes made since the last print
        /// apply. StandardPrintController prints without the default status dialog, and Print
        /// raises PrintPage; HasMorePages is never set, so the output is a single page.
        /// </summary>
        public void PrintTicket(string impresora)
        {
            printFont = new Font(fontName, fontSize, FontStyle.Regular);
            printFontdet = new Font(fontName, fontSizedet, FontStyle.Regular);

            PrintDocument pr = new PrintDocument();
            pr.PrintController = new System.Drawing.Printing.StandardPrintController();
            pr.PrinterSettings.PrinterName = impresora;
            pr.PrintPage += new PrintPageEventHandler(pr_PrintPage);
            pr.Print();
        }
        void pr_PrintPage(object sender, PrintPageEventArgs e)
        {
            // Switching to millimetres makes printableWidth, topMargin and the font heights from
            // GetHeight(gfx) all millimetre values.
            e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Millimeter;
            this.gfx = e.Graphics;
            count = 0;
            DrawHeader();
            DrawSubHeader();
            DrawFooter();
            // The call order fixes the vertical order, because each Draw method continues from the
            // count the previous one left.
            DrawItems();
            if (headerImage != null) { HeaderImage.Dispose(); headerImage.Dispose(); }
        }
        /// <summary>
        /// Example: with topMargin 3 and a font 3.5 mm high, row 4 is drawn at 3 + 4 × 3.5 = 17 mm;
        /// imageHeight is then added to the row offset.
        /// </summary>
        float YPosition()
        {
            return topMargin + (count * printFont.GetHeight(gfx) + imageHeight);
        }

        void DrawHeader()
        {
            foreach (string linea in headerLines)
            {
                // Words are joined back with trailing spaces. When adding the next word would
                // exceed printableWidth, the buffer so far is drawn centred on a 60-character
                // field and that word starts a new buffer.
                string[] words = linea.Split(' ');
                string lines = "";

                foreach (var word in words)
                {
                    // Calcular el ancho de la línea con la palabra actual
                    string testLine = lines + word + " ";
                    if (gfx.MeasureString(testLine, fuente(linea)).Width > printableWidth)
                    {
                        // Si supera el ancho permitido, dibujar la línea actual
                        gfx.DrawString(CenterText2(lines, 60), fuente(linea), myBrush, leftMargin, YPosition(), new StringFormat());
                        count++;

                        // Comenzar una nueva línea con la palabra actual
                        lines = word + " ";
                    }
                    else
                    {
                        // Si no se supera el ancho, acumular la palabra
                        lines = testLine;
                    }
                }

                // Dibujar cualquier texto restante
                if (!string.IsNullOrEmpty(lines))
                {
                    gfx.DrawString(CenterText2(lines, 60), fuente(linea), myBrush, leftMargin, YPosition(), new StringFormat());

                    count++;
                }
            }

            line = DottedLine();
            gfx.DrawString(line, printFont, myBrush, 0, YPosition(), new StringFormat());
            count++;

        }

        void DrawSubHeader()
        {
            // Wraps the same way as DrawHeader, but rows are drawn left-aligned at leftMargin
            // without centring.
            foreach (string linea in subHeaderLines)
            {
                string[] words = linea.Split(' ');
                string lines = "";

                foreach (var word in words)
                {
                    // Calcular el ancho de la línea con la palabra actual
                    string testLine = lines + word + " ";
                    if (gfx.MeasureString(testLine, fuente(linea)).Width > printableWidth)
                    {
                        // Si supera el ancho permitido, dibujar la línea actual
                        gfx.DrawString(lines, fuente(linea), myBrush, leftMargin, YPosition(), new StringFormat());
                        count++;

                        // Comenzar una nueva línea con la palabra actual
                        lines = word + " ";
                    }
                    else
                    {
                        // Si no se supera el ancho, acumular la palabra
                        lines = testLine;
                    }
                }

                // Dibujar cualquier texto restante
                if (!string.IsNullOrEmpty(lines))
                {
                    gfx.DrawString(lines, fuente(linea), myBrush, leftMargin, YPosition(), new StringFormat());
                    count++;
                }
            }
        }

        void DrawItems()
        {
            // One OrderItem instance reads every stored item string.
            OrderItem myitem = new OrderItem('?');

            line = DottedLine();
            //**-- LINEA DE ENTRADA
            gfx.DrawString(line, printFont, myBrush, 0, YPosition(), new StringFormat());
            count++;
            //**-- TITULO FACTURAS
            gfx.DrawString("Num Factura     Fecha V.    Total Factura ", printFont, myBrush, leftMargin, YPosition(), new StringFormat());
            count++;
            //**-- LINEA DE SALIDA
            gfx.DrawString(line, printFont, myBrush, leftMargin, YPosition(), new StringFormat());
            
            line = DottedLine();
            //**-- LINEA DE ENTRADA
            gfx.DrawString(line, printFont, myBrush, 0, YPosition(), new StringFormat());
            count++;

            foreach (string linea in items)
            {
                // Quantity and price are drawn at the current y without advancing count, so they
                // share the row where the first part of the name is drawn next; the price is
                // pushed right by AlignRightText.
                line = myitem.GetItemCantidad(linea);
                gfx.DrawString(line, printFontdet, myBrush, leftMargin, YPosition(), new StringFormat());

                line = myitem.GetItemPrice(linea);
                line = AlignRightText(line.Length) + line;
                gfx.DrawString(line, printFontdet, myBrush, leftMargin, YPosition(), new StringFormat());

                string derecha = myitem.GetItemName(linea);
                leftMargin = 0;
                // Names longer than maxCharDescription are split into chunks of that length, each
                // on its own row indented by six spaces. Example with 20 and a 45-character name:
                // the loop draws characters 0–19 and 20–39, leaving l = 5, and the remainder 40–44
                // goes on a third row. A name of exactly 20 characters takes the else branch and
                // uses one row.
                if (derecha.Length > maxCharDescription)
                {
                    int i = 0;
                    int l = derecha.Length;
                    //**-- CONTROLAR LAS LINEAS SUPERIORES A LAS LETRAS PERMITIDAS
                    while (l > maxCharDescription)
                    {
                        line = myitem.GetItemName(linea);
                        gfx.DrawString("      " + line.Substring(i, maxCharDescription), printFontdet, myBrush, leftMargin, YPosition(), new StringFormat());
                        count++;
                        i = i + maxCharDescription;
                        l = l - maxCharDescription;
                    }
                    line = myitem.GetItemName(linea);
                    gfx.DrawString("      " + line.Substring(i, (line.Length - i)), printFontdet, myBrush, leftMargin, YPosition(), new StringFormat());
                    count++;
                }
                else
                {
                    gfx.DrawString("      " + myitem.GetItemName(linea), printFontdet, myBrush, leftMargin, YPosition(), new StringFormat());
                    count++;
                }

            }
            leftMargin = 0;

            // Closing separator of the item table, which is the last block drawn on the page.
            line = DottedLine();
            gfx.DrawString(line, printFont, myBrush, 0, YPosition(), new StringFormat());
            count++;
        }

        void DrawFooter()
        {
            // Wraps left-aligned like DrawSubHeader; since pr_PrintPage calls this before
            // DrawItems, footer rows appear above the item table.
            foreach (string linea in footerLines)
            {
                string[] words = linea.Split(' ');
                string lines = "";

                foreach (var word in words)
                {
                    // Calcular el ancho de la línea con la palabra actual
                    string testLine = lines + word + " ";
                    if (gfx.MeasureString(testLine, fuente(linea)).Width > printableWidth)
                    {
                        // Si supera el ancho permitido, dibujar la línea actual
                        gfx.DrawString(lines, fuente(linea), myBrush, leftMargin, YPosition(), new StringFormat());
                        count++;

                        // Comenzar una nueva línea con la palabra actual
                        lines = word + " ";
                    }
                    else
                    {
                        // Si no se supera el ancho, acumular la palabra
                        lines = testLine;
                    }
                }

                // Dibujar cualquier texto restante
                if (!string.IsNullOrEmpty(lines))
                {
                    gfx.DrawString(lines, fuente(linea), myBrush, leftMargin, YPosition(), new StringFormat());
                    count++;
                }
            }

            leftMargin = 0;
        }


    }
}
