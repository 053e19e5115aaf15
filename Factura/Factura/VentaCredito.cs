/*
 * Holds credit terms. numeroCuotas is not tied to cuotas.Count, so 3 with a two-entry list is
 * stored as given.
 */
using System.Collections.Generic;

namespace Factura
{
    public class VentaCredito
    {
        public int? condicionOperacionCredito { get; set; }
        public int? numeroCuotas { get; set; }
        public decimal? montoEntregaCredito { get; set; }
        public string plazo { get; set; }
        public List<Cuota> cuotas { get; set; }
    }
}
