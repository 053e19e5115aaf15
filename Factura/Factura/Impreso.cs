/*
 * Points to a printed document by establishment, point, number and timbrado. These are all int?,
 * so leading zeros are not kept; fechaEmision is text.
 */
namespace Factura
{
    public class Impreso
    {
        public int? establecimientoCodigo { get; set; }
        public int? numeroDocumento { get; set; }
        public int? puntoExpedicionCodigo { get; set; }
        public int? timbradoDocumentoReferenciado { get; set; }
        public int? tipoDocumentoAsociado { get; set; }
        public string fechaEmision { get; set; }
    }
}
