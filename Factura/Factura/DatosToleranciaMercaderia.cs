/*
 * Uses the DatosIva member names, but baseGravadaIva and liquidacionIva are int? here, so
 * fractional amounts cannot be stored.
 */
namespace Factura
{
    public class DatosToleranciaMercaderia
    {
        public int? afectacionIvaCodigo { get; set; }
        public int? baseGravadaIva { get; set; }
        public int? liquidacionIva { get; set; }
        public int? proporcionIvaCodigo { get; set; }
        public int? tasaIvaCodigo { get; set; }
    }
}
