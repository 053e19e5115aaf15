/*
 * Has the same members as Factura.DatosTimbrado; the establishment and point codes are int?, so
 * "001" becomes 1.
 */
namespace NotaCredito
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
