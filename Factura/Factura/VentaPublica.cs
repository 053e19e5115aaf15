/*
 * Holds contract references. The year and entity are int?, while the date, modality and sequence
 * are kept as text.
 */
namespace Factura
{
    public class VentaPublica
    {
        public int? anhoContratacion { get; set; }
        public int? entidadContratacion { get; set; }
        public string fechaEmisionContratacion { get; set; }
        public string modalidadContratacion { get; set; }
        public string secuenciaContratacion { get; set; }
    }
}
