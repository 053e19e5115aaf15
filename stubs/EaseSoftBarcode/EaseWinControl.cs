// Stand-in for the EaseSoft barcode control (EaseSoftBarcode.EaseWinControl, not served by any
// registry). Picture draws TextToEncode with ZXing.Net in the chosen symbology, its bars
// NarrowBarWidth wide and BarHeight high (both in thousandths of an inch) at ResolutionDPI.
// Margins, comments and the check-digit options keep their values; ZXing adds the check digits
// that a symbology requires.
using System;
using System.Drawing;
using System.Windows.Forms;
using ZXing;
using ZXing.Common;

namespace EaseSoftBarcode
{
    public enum Symbology
    {
        Code128,
        Codabar,
        Code39,
        Code93,
        Ean8,
        Ean13,
        EanSupp5,
        Code11,
        MSI,
        QRCode,
        DataMatrix,
        CIPCode39Check,
        GS1128
    }

    public class EaseWinControl : Control
    {
        public Symbology SymbologyID { get; set; }
        public string TextToEncode { get; set; }
        public double BarHeight { get; set; }
        public double NarrowBarWidth { get; set; }
        public int ResolutionDPI { get; set; }
        public bool AddCheckDigit { get; set; }
        public bool AddCheckDigitToText { get; set; }
        public double LeftMargin { get; set; }
        public double TopMargin { get; set; }
        public double TextMargin { get; set; }
        public string TopComment { get; set; }
        public double TopCommentLeftMargin { get; set; }
        public double TopCommentTopMargin { get; set; }
        public string BottomComment { get; set; }
        public double BottomCommentLeftMargin { get; set; }
        public double BottomCommentBottomMargin { get; set; }
        public byte DataMatrixModuleSize { get; set; }
        public double PDFAspectRatio { get; set; }
        public double PDFModuleHeight { get; set; }
        public double PDFModuleWidth { get; set; }

        public Image Picture
        {
            get
            {
                var options = new EncodingOptions { Width = 1, Height = 1, Margin = 0 };
                if (SymbologyID == Symbology.GS1128)
                    options.Hints[EncodeHintType.GS1_FORMAT] = true;
                var writer = new BarcodeWriter { Format = Format(), Options = options };
                int module = Math.Max(1, (int)(NarrowBarWidth * ResolutionDPI / 1000));
                options.Width = writer.Encode(TextToEncode).Width * module;
                bool square = SymbologyID == Symbology.QRCode || SymbologyID == Symbology.DataMatrix;
                options.Height = square ? options.Width : Math.Max(1, (int)(BarHeight * ResolutionDPI / 1000));
                return writer.Write(TextToEncode);
            }
        }

        private BarcodeFormat Format()
        {
            switch (SymbologyID)
            {
                case Symbology.Code128:
                case Symbology.GS1128:
                    return BarcodeFormat.CODE_128;
                case Symbology.Codabar:
                    return BarcodeFormat.CODABAR;
                case Symbology.Code39:
                case Symbology.CIPCode39Check:
                    return BarcodeFormat.CODE_39;
                case Symbology.Code93:
                    return BarcodeFormat.CODE_93;
                case Symbology.Ean8:
                    return BarcodeFormat.EAN_8;
                case Symbology.Ean13:
                    return BarcodeFormat.EAN_13;
                case Symbology.MSI:
                    return BarcodeFormat.MSI;
                case Symbology.QRCode:
                    return BarcodeFormat.QR_CODE;
                case Symbology.DataMatrix:
                    return BarcodeFormat.DATA_MATRIX;
                default:
                    throw new NotSupportedException("No hay codificador para " + SymbologyID + ".");
            }
        }
    }
}
