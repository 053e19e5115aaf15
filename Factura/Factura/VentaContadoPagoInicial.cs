/*
 * Holds the list of Pago entries; a null list means none were given.
 */
using System.Collections.Generic;

namespace Factura
{
    public class VentaContadoPagoInicial
    {
        public List<Pago> pagos { get; set; }
    }
}
