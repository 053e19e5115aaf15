/*
 * Holds receiver data for a NotaCredito, all optional, with the same members as
 * Factura.DatosReceptor. Being distinct types, neither can be assigned to the other without
 * copying each member. The numeric codes are int?, so parsing "07" into codigoDistrito stores 7,
 * while telefonoReceptor and numeroDocumentoReceptor keep text as given.
 */
namespace NotaCredito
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
