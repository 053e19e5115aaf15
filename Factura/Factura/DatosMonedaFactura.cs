/*
 * Holds the document currency; tipoCambio is decimal?, so a fractional rate such as 7350.75 is
 * kept.
 */
using System;

namespace Factura
{
    public class DatosMonedaFactura
    {
        public string monedaCodigo { get; set; }
        public Decimal? tipoCambio { get; set; }
        public int? condicionTipoCambio { get; set; }
    }
}
