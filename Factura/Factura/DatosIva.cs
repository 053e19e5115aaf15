/*
 * Holds per-item IVA values. The amounts are decimal?, while baseExentaItem is int? and holds only
 * whole numbers.
 */
namespace Factura
{
    public class DatosIva
    {
        public int? afectacionIvaCodigo { get; set; }
        public decimal? baseGravadaIva { get; set; }
        public decimal? liquidacionIva { get; set; }
        public int? proporcionIvaCodigo { get; set; }
        public int? tasaIvaCodigo { get; set; }
        public int? baseExentaItem { get; set; }
    }
}
