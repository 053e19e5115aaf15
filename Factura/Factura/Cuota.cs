/*
 * Describes one instalment; fechaVencimiento is free text, so no date format is checked here.
 */
namespace Factura
{
    public class Cuota
    {
        public string fechaVencimiento { get; set; }
        public decimal? montoCuota { get; set; }
        public string monedaCodigo { get; set; }
    }
}
