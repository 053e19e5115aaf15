/*
 * Has the same members as Factura.ResponsableGeneracionDE but is a separate type; the document
 * type code and its description are kept independently.
 */
namespace NotaCredito
{
    public class ResponsableGeneracionDE
    {
        public string cargoResponsable { get; set; }
        public string numeroDocumentoResponsable { get; set; }
        public string razonSocialResponsable { get; set; }
        public int? tipoDocumentoResponsableCodigo { get; set; }
        public string tipoDocumentoResponsableDescripcion { get; set; }
    }
}
