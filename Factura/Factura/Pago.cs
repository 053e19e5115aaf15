/*
 * Pago carries a type code, an amount, and optional Tarjeta, Cheque and DatosMoneda parts. Nothing
 * here requires the filled part to match tipoPagoCodigo. Tarjeta.numeroAprobacionTarjeta is int?,
 * so an approval number with leading zeros or above 2,147,483,647 cannot be held.
 */
namespace Factura
{
    public class Cheque
    {
        public string numeroCheque { get; set; }
        public string bancoEmisor { get; set; }
    }

    public class Pago
    {
        public int? tipoPagoCodigo { get; set; }
        public decimal? montoPago { get; set; }
        public Tarjeta tarjeta { get; set; }
        public Cheque cheque { get; set; }
        public DatosMoneda datosMoneda { get; set; }
        public string tipoPagoDescripcion { get; set; }
    }

    public class Tarjeta
    {
        public int? denominacionTarjeta { get; set; }
        public string denominacionTarjetaDesc { get; set; }
        public string rucProcesadora { get; set; }
        public int? formaPagoTarjeta { get; set; }
        public int? numeroAprobacionTarjeta { get; set; }
        public string razonSocialProcesadoraTarjeta { get; set; }
    }
}
