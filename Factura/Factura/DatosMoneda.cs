/*
 * Holds per-payment currency data; tipoCambio is int?, unlike the decimal? rate in
 * DatosMonedaFactura.
 */
namespace Factura
{
    public class DatosMoneda
    {
        public int? condicionTipoCambio { get; set; }
        public string monedaCodigo { get; set; }
        public int? tipoCambio { get; set; }

    }
}
