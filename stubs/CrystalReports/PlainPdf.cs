// Part of the Crystal Reports stand-in: writes text pages as a plain PDF (Courier, A4), the
// form in which a report is exported to PDF here.
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace CrystalDecisions.CrystalReports.Engine
{
    internal static class PlainPdf
    {
        public static byte[] Write(List<List<string>> pages)
        {
            var pdf = new MemoryStream();
            var offsets = new List<long>();
            Write(pdf, "%PDF-1.4\n");
            var kids = new StringBuilder();
            for (int i = 0; i < pages.Count; i++)
                kids.Append(4 + 2 * i).Append(" 0 R ");
            Object(pdf, offsets, "<< /Type /Catalog /Pages 2 0 R >>");
            Object(pdf, offsets, "<< /Type /Pages /Kids [" + kids + "] /Count " + pages.Count + " >>");
            Object(pdf, offsets, "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>");
            for (int i = 0; i < pages.Count; i++)
            {
                Object(pdf, offsets, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (5 + 2 * i) + " 0 R >>");
                var text = new StringBuilder("BT /F1 8 Tf 10 TL 30 812 Td\n");
                foreach (var line in pages[i])
                    text.Append('(').Append(line.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '\n");
                text.Append("ET");
                Object(pdf, offsets, "<< /Length " + Latin1(text.ToString()).Length + " >>\nstream\n" + text + "\nendstream");
            }
            long xref = pdf.Position;
            Write(pdf, "xref\n0 " + (offsets.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var offset in offsets)
                Write(pdf, offset.ToString("D10") + " 00000 n \n");
            Write(pdf, "trailer\n<< /Size " + (offsets.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return pdf.ToArray();
        }

        private static void Object(MemoryStream pdf, List<long> offsets, string body)
        {
            offsets.Add(pdf.Position);
            Write(pdf, offsets.Count + " 0 obj\n" + body + "\nendobj\n");
        }

        private static void Write(MemoryStream pdf, string text)
        {
            var bytes = Latin1(text);
            pdf.Write(bytes, 0, bytes.Length);
        }

        // Courier's WinAnsiEncoding matches Latin-1 for the accented letters of Spanish text.
        private static byte[] Latin1(string text)
        {
            var bytes = new byte[text.Length];
            for (int i = 0; i < text.Length; i++)
                bytes[i] = text[i] < 256 ? (byte)text[i] : (byte)'?';
            return bytes;
        }
    }
}
