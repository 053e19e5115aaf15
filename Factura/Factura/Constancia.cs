/*
 * Refers to a constancia by type code, number and control number, all optional.
 */
namespace Factura
{
    public class Constancia
    {
        public int? tipoConstanciaCodigo { get; set; }
        public int? numeroConstancia { get; set; }
        public string numeroControlConstancia { get; set; }
    }
}
