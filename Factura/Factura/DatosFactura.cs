/*
 * Groups the sale condition with optional cash, credit, public-sale and transport parts. Nothing
 * here requires the filled parts to match condicionVenta.
 */
namespace Factura
{
    public class DatosFactura
    {
        public int? condicionVenta { get; set; }
        public decimal? monto { get; set; }
        public VentaContadoPagoInicial ventaContadoPagoInicial { get; set; }
        public VentaCredito ventaCredito { get; set; }
        public VentaPublica ventaPublica { get; set; }
        public DatosTransporte datosTransporte { get; set; }
    }
}
