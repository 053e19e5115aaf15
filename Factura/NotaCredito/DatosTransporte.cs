/*
 * Has the same members as Factura.DatosTransporte but is a separate type, so values must be copied
 * across.
 */
namespace NotaCredito
{
    public class DatosTransporte
    {
        public string condicionEntrega { get; set; }
        public int? modalidadTransporte { get; set; }
        public int? responsableEmisionNota { get; set; }
        public int? responsablePago { get; set; }
    }
}
