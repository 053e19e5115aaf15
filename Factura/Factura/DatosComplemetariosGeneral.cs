/*
 * Holds optional reference numbers as strings, so leading zeros and letters are preserved.
 */
namespace Factura
{
    public class DatosComplemetariosGeneral
    {
        public string numeroOrdenCompra { get; set; }
        public string numeroOrdenVenta { get; set; }
        public string numeroAsientoContable { get; set; }
    }
}
