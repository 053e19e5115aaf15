/*
 * A plain data model for a self-issued invoice document, read and written with Newtonsoft.Json and
 * holding no logic. The top-level class extends ComprobanteDE, keeps its own sub-blocks as nested
 * classes, and uses outside types for the other blocks such as totals, currency, receiver,
 * stamping and items. Four properties carry a leading underscore in C#, and JsonProperty
 * attributes map them back to JSON names without it. Nearly every value field is nullable, so a
 * member missing from the JSON stays null instead of becoming zero.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    public class Autofactura : ComprobanteDE
    {
        public CamposTotales camposTotales { get; set; }

        /// <summary>
        /// The attribute fixes the JSON name, so the C# property can be renamed freely, but editing
        /// this string changes the wire format.
        /// </summary>
        [JsonProperty("datosFactura")]
        public Datosfactura _datosFactura { get; set; }

        public DatosGeneralesOperacion datosGeneralesOperacion { get; set; }
        public DatosMonedaFactura datosMonedaFactura { get; set; }
        public DatosReceptor datosReceptor { get; set; }
        public DatosTimbrado datosTimbrado { get; set; }

        [JsonProperty("datosTransaccionAutofactura")]
        public Datostransaccionautofactura _datosTransaccionAutofactura { get; set; }

        [JsonProperty("datosVendedor")]
        public Datosvendedor _datosVendedor { get; set; }

        public ItemsOperacion itemsOperacion { get; set; }
        public DatosComplemetariosGeneral datosComplemetariosGeneral { get; set; }
        public DocumentosAsociados documentosAsociados { get; set; }

        [JsonProperty("responsableGeneracionDE")]
        public Responsablegeneracionde _responsableGeneracionDE { get; set; }

        /// <summary>
        /// Whether a null here is written out or omitted depends on the serializer settings of the
        /// caller.
        /// </summary>
        public int? codigoActividadEconomica { get; set; }

        /// <summary>
        /// Nothing in this class ties condicionVenta to which sale sub-block is filled, so cash,
        /// credit and public-sale data can all be set at once.
        /// </summary>
        public class Datosfactura
        {
            public int? condicionVenta { get; set; }
            public decimal? monto { get; set; }
            public Ventacontadopagoinicial ventaContadoPagoInicial { get; set; }
            public Ventacredito ventaCredito { get; set; }
            public Ventapublica ventaPublica { get; set; }
            public DatosTransporte datosTransporte { get; set; }
            public Datosseguro datosSeguro { get; set; }
        }

        public class DatosToleranciaMercaderia
        {
            public int? codigoRelevancia { get; set; }
            public decimal? cantidadQuiebraMerma { get; set; }
            public decimal? porcentajeQuiebraMerma { get; set; }
            /// <summary>
            /// Kept as a string, so its format and length are not checked on deserialization.
            /// </summary>
            public string cdcAnticipo { get; set; }
        }

        public class Ventacontadopagoinicial
        {
            public List<Pago> pagos { get; set; }
        }

        /// <summary>
        /// Card and cheque details are separate optional objects, and the class allows both, either
        /// or neither to be set, whatever tipoPagoCodigo holds.
        /// </summary>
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
            /// <summary>
            /// Stored as int?, so leading zeros are lost and a JSON number beyond the Int32 range
            /// makes deserialization fail.
            /// </summary>
            public int? numeroAprobacionTarjeta { get; set; }
            public string razonSocialProcesadoraTarjeta { get; set; }
        }

        public class Cheque
        {
            public string numeroCheque { get; set; }
            public string bancoEmisor { get; set; }
        }

        public class DatosMoneda
        {
            public string monedaCodigo { get; set; }
            public decimal? tipoCambio { get; set; }
            public int? condicionTipoCambio { get; set; }
        }

        public class Ventacredito
        {
            public int? condicionOperacionCredito { get; set; }
            public int? numeroCuotas { get; set; }
            public decimal? montoEntregaCredito { get; set; }
            /// <summary>
            /// The term is free text, and it is not checked against numeroCuotas or the length of
            /// cuotas.
            /// </summary>
            public string plazo { get; set; }
            public List<Cuota> cuotas { get; set; }
        }

        public class Cuota
        {
            public decimal? montoCuota { get; set; }
            /// <summary>
            /// The due date stays a raw string and is passed through without being parsed.
            /// </summary>
            public string fechaVencimiento { get; set; }
            public string monedaCodigo { get; set; }
        }

        public class Ventapublica
        {
            public int? anhoContratacion { get; set; }
            public int? entidadContratacion { get; set; }
            public string fechaEmisionContratacion { get; set; }
            public string modalidadContratacion { get; set; }
            public string secuenciaContratacion { get; set; }
        }

        public class Datosseguro
        {
            public string codigoEmpresa { get; set; }
            public List<Poliza> polizas { get; set; }
        }

        public class Poliza
        {
            public string codigo { get; set; }
            public string unidadTiempoDesc { get; set; }
            public decimal? vigencia { get; set; }
            public string numero { get; set; }
            /// <summary>
            /// Unlike the string dates elsewhere in this model, these are parsed into DateTime by
            /// the serializer, so a malformed value makes deserialization fail.
            /// </summary>
            public DateTime? fechaInicioVigencia { get; set; }
            public DateTime? fechaFinVigencia { get; set; }
            public string codigoInternoItem { get; set; }
        }

        public class Infoadcional
        {
            public string do_f5 { get; set; }
        }

        public class Datostransaccionautofactura
        {
            public int? ciudadTransaccionCodigo { get; set; }
            public int? departamentoTransaccionCodigo { get; set; }
            public int? distritoTransaccionCodigo { get; set; }
            public string lugarTransaccion { get; set; }
        }

        public class Datosvendedor
        {
            public int? ciudadVendedorCodigo { get; set; }
            public int? departamentoVendedorCodigo { get; set; }
            public string direccionVendedor { get; set; }
            public int? naturalezaVendedorCodigo { get; set; }
            public string nombreCompletoVendedor { get; set; }
            public int? numeroDeCasaVendedor { get; set; }
            /// <summary>
            /// A string, so leading zeros and separators in the document number survive.
            /// </summary>
            public string numeroDocumentoVendedor { get; set; }
            public int? tipoDocumentoVendedorCodigo { get; set; }
            public int? distritoVendedorCodigo { get; set; }
        }

        /// <summary>
        /// Both a document type code and its description are carried, and nothing checks that they
        /// match.
        /// </summary>
        public class Responsablegeneracionde
        {
            public string cargoResponsable { get; set; }
            public string numeroDocumentoResponsable { get; set; }
            public string razonSocialResponsable { get; set; }
            public int? tipoDocumentoResponsableCodigo { get; set; }
            public string tipoDocumentoResponsableDescripcion { get; set; }
        }
    }
}
