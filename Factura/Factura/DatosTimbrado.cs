/*
 * Holds timbrado and numbering data. The codes are int?, so "001" becomes 1, while numeroTimbrado
 * and numeroSerie stay strings.
 */
namespace Factura
{
    public class DatosTimbrado
    {
        public int? establecimientoCodigo { get; set; }
        public string fechaInicioTimbrado { get; set; }
        public int? numeroDocumento { get; set; }
        public string numeroTimbrado { get; set; }
        public int? puntoExpedicionCodigo { get; set; }
        public string numeroSerie { get; set; }
    }
}
