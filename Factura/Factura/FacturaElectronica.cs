/*
 * Wraps one Factura in its factura property; the public setter lets a caller replace it later.
 */
namespace Factura
{
    public class FacturaElectronica
    {
        public FacturaElectronica(Factura factura)
        {
            this.factura = factura;
        }
        public Factura factura { get; set; }
    }
}
