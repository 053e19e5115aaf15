/*
 * Unlike Factura.DatosToleranciaMercaderia, holds a relevance code, a quantity and a percentage as
 * decimal?, plus a cdcAnticipo string.
 */
namespace NotaCredito
{
    public class DatosToleranciaMercaderia
    {
        public int? codigoRelevancia { get; set; }
        public decimal? cantidadQuiebraMerma { get; set; }
        public decimal? porcentajeQuiebraMerma { get; set; }
        public string cdcAnticipo { get; set; }
    }
}
