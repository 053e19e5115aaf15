/*
 * Holds responsible-person data with a document type code and a description; nothing keeps the two
 * in step.
 */
namespace Factura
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
