/*
 * References another electronic document by its cdc string alone.
 */
namespace Factura
{
    public class Electronico
    {
        public string cdcDocumentoReferenciado { get; set; }
    }
}
