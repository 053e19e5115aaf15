/*
 * References another electronic document by its cdc string alone, like Factura.Electronico.
 */
namespace NotaCredito
{
    public class Electronico
    {
        public string cdcDocumentoReferenciado { get; set; }
    }
}
