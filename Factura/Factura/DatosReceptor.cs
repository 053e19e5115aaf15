/*
 * Holds receiver data for a Factura, all optional. It has the same members as
 * NotaCredito.DatosReceptor, but the two are distinct types, so moving data between them needs a
 * member-by-member copy. Codes such as codigoDepartamento and numeroCasa are int?, so parsing "07"
 * into one stores 7 and the leading zero is lost.
 */
namespace Factura
{
    public class DatosReceptor
    {

        public int? naturalezaReceptorCodigo { get; set; }
        public int? tipoOperacionCodigo { get; set; }
        public string paisReceptorCodigo { get; set; }
        public string rucReceptor { get; set; }
        public int? tipoContribuyenteReceptor { get; set; }
        public string tipoContribuyenteReceptorDesc { get; set; }
        public int? tipoDocumentoReceptorCodigo { get; set; }
        public string numeroDocumentoReceptor { get; set; }
        public string razonSocialReceptor { get; set; }
        public string nombreFantasiaReceptor { get; set; }
        public string direccionReceptor { get; set; }
        public string telefonoReceptor { get; set; }
        public string mailReceptor { get; set; }
        public string codCliente { get; set; }
        public string envioEmailDireccion { get; set; }
        public int? codigoDepartamento { get; set; }
        public int? codigoDistrito { get; set; }
        public int? codigoCiudad { get; set; }
        public int? numeroCasa { get; set; }
    }

}
