/*
 * Holds the document totals as nullable decimals, with null meaning not given. No member computes
 * or checks anything, so liquidacionTotalIva matches liquidacionIva5 plus liquidacionIva10 only if
 * the caller sets it that way: 50 and 100 with 140 is stored as given.
 */
namespace Factura
{
    public class CamposTotales
    {

        public decimal? campoRedondeo { get; set; }
        public decimal? descuentoTotal { get; set; }
        public decimal? montoAnticipo { get; set; }
        public decimal? porcentajeDescuentoTotal { get; set; }
        public decimal? totalDescuentoGlobalxItem { get; set; }
        public decimal? totalDescuentos { get; set; }
        public decimal? totalPagar { get; set; }
        public decimal? totalVentaSinDescuento { get; set; }
        public decimal? subtotalVentaExento { get; set; }
        public decimal? subtotalVentaExoneradas { get; set; }
        public decimal? subtotalIva5 { get; set; }
        public decimal? subtotalIva10 { get; set; }
        public decimal? liquidacionIva5 { get; set; }
        public decimal? liquidacionIva10 { get; set; }
        public decimal? liquidacionTotalIva { get; set; }
        public decimal? baseGravada5 { get; set; }
        public decimal? baseGravada10 { get; set; }
        public decimal? totalBaseGravada { get; set; }
        /// <summary>
        /// montoTotalGs is its own field; nothing here derives it from totalPagar and an exchange
        /// rate.
        /// </summary>
        public decimal? montoTotalGs { get; set; }
        public decimal? totalAnticipoPorItem { get; set; }
        public decimal? totalAnticipoGlobalPorItem { get; set; }
        public decimal? comisionOperacion { get; set; }
        public decimal? ivaComisionOperacion { get; set; }
    }
}
