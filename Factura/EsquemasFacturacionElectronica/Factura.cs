/*
 * Describes an electronic invoice as a tree of mutable objects that Newtonsoft.Json writes to or
 * reads from JSON. Factura extends ComprobanteDE and holds the top-level sections. Its nested
 * classes describe the sale conditions under _datosFactura: a cash sale lists Pago entries that
 * may carry a Tarjeta, a Cheque and DatosMoneda; a credit sale lists Cuota instalments; a public
 * sale carries contract data. FacturaElectronica wraps one Factura. Every property is a bare
 * get/set over a private field with no validation or cross-field checks, so consistency between
 * sections is up to the filling code and no call order is required.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using static EsquemasFacturacionElectronica.ComprobanteDE;

namespace EsquemasFacturacionElectronica
{
    // Resumen:
    //     Esquemas de facturas electronicas
    public class Factura : ComprobanteDE
    {
        /// <summary>
        /// Each backing field starts as null, the nullable ints included, so a section that is
        /// never assigned stays null. With Newtonsoft's default settings it is written as a JSON
        /// null rather than left out.
        /// </summary>
        private CamposTotales camposTotalesField;

        private DatosFactura datosFacturaField;

        private DatosGeneralesOperacion datosGeneralesOperacionField;

        private DatosMonedaFactura datosMonedaFacturaField;

        private DatosReceptor datosReceptorField;

        private DatosTimbrado datosTimbradoField;

        private ItemsOperacion itemsOperacionField;

        private DatosComplemetariosGeneral datosComplemetariosGeneralField;

        private DocumentosAsociados documentosAsociadosField;

        private ResponsableGeneracionDE responsableGeneracionDEField;

        /// <summary>
        /// Being int?, an unset activity code stays null and can be told apart from an explicit
        /// code of 0.
        /// </summary>
        private int? codigoActividadEconomicaField;

        /// <summary>
        /// No attribute renames this property, so by default its JSON key is the C# name
        /// camposTotales. The same holds for every other section property in this class except
        /// _datosFactura.
        /// </summary>
        public CamposTotales camposTotales
        {
            get
            {
                return camposTotalesField;
            }
            set
            {
                camposTotalesField = value;
            }
        }

        /// <summary>
        /// The attribute makes Newtonsoft read and write this property under the key datosFactura,
        /// without the leading underscore. Renaming the C# property leaves the JSON unchanged, but
        /// editing the string changes the key that incoming and outgoing documents must use.
        /// </summary>
        [JsonProperty("datosFactura")]
        public DatosFactura _datosFactura
        {
            get
            {
                return datosFacturaField;
            }
            set
            {
                datosFacturaField = value;
            }
        }

        public DatosGeneralesOperacion datosGeneralesOperacion
        {
            get
            {
                return datosGeneralesOperacionField;
            }
            set
            {
                datosGeneralesOperacionField = value;
            }
        }

        public DatosMonedaFactura datosMonedaFactura
        {
            get
            {
                return datosMonedaFacturaField;
            }
            set
            {
                datosMonedaFacturaField = value;
            }
        }

        public DatosReceptor datosReceptor
        {
            get
            {
                return datosReceptorField;
            }
            set
            {
                datosReceptorField = value;
            }
        }

        public DatosTimbrado datosTimbrado
        {
            get
            {
                return datosTimbradoField;
            }
            set
            {
                datosTimbradoField = value;
            }
        }

        public ItemsOperacion itemsOperacion
        {
            get
            {
                return itemsOperacionField;
            }
            set
            {
                itemsOperacionField = value;
            }
        }

        public DatosComplemetariosGeneral datosComplemetariosGeneral
        {
            get
            {
                return datosComplemetariosGeneralField;
            }
            set
            {
                datosComplemetariosGeneralField = value;
            }
        }

        public DocumentosAsociados documentosAsociados
        {
            get
            {
                return documentosAsociadosField;
            }
            set
            {
                documentosAsociadosField = value;
            }
        }

        public ResponsableGeneracionDE responsableGeneracionDE
        {
            get
            {
                return responsableGeneracionDEField;
            }
            set
            {
                responsableGeneracionDEField = value;
            }
        }

        public int? codigoActividadEconomica
        {
            get
            {
                return codigoActividadEconomicaField;
            }
            set
            {
                codigoActividadEconomicaField = value;
            }
        }

        /// <summary>
        /// One instalment of a credit sale, held in VentaCredito.cuotas.
        /// </summary>
        public class Cuota
        {
            /// <summary>
            /// The due date is kept as a string and never parsed, so whatever text format the
            /// caller assigns is exactly what appears in the JSON. An invalid date is not caught
            /// here.
            /// </summary>
            private string fechaVencimientoField;

            /// <summary>
            /// decimal keeps amounts exact in base ten, so a value such as 150000.50 is stored and
            /// written as a JSON number without binary rounding. Null leaves the amount unset.
            /// </summary>
            private decimal? montoCuotaField;

            private string monedaCodigoField;

            public string fechaVencimiento
            {
                get
                {
                    return fechaVencimientoField;
                }
                set
                {
                    fechaVencimientoField = value;
                }
            }

            public decimal? montoCuota
            {
                get
                {
                    return montoCuotaField;
                }
                set
                {
                    montoCuotaField = value;
                }
            }

            public string monedaCodigo
            {
                get
                {
                    return monedaCodigoField;
                }
                set
                {
                    monedaCodigoField = value;
                }
            }
        }

        // Resumen:
        //     Esquemas de facturas electronicas
        public class DatosFactura
        {
            /// <summary>
            /// condicionVenta is a bare nullable code. The three sale-shape objects below are
            /// independent references, so nothing here ties which one is filled to the value of
            /// condicionVenta. Any number of them may be set, and each one left alone serializes as
            /// null.
            /// </summary>
            private int? condicionVentaField;

            /// <summary>
            /// Stored as given; it is not computed from the payments or instalments beneath it, so
            /// keeping it equal to their sum is the caller's job.
            /// </summary>
            private decimal? montoField;

            private VentaContadoPagoInicial ventaContadoPagoInicialField;

            private VentaCredito ventaCreditoField;

            private VentaPublica ventaPublicaField;

            /// <summary>
            /// This is the same DatosTransporte type that NotaCredito.DatosNotaCredito uses, so
            /// transport data has one shape in both documents.
            /// </summary>
            private DatosTransporte datosTransporteField;

            public int? condicionVenta
            {
                get
                {
                    return condicionVentaField;
                }
                set
                {
                    condicionVentaField = value;
                }
            }

            public decimal? monto
            {
                get
                {
                    return montoField;
                }
                set
                {
                    montoField = value;
                }
            }

            public VentaContadoPagoInicial ventaContadoPagoInicial
            {
                get
                {
                    return ventaContadoPagoInicialField;
                }
                set
                {
                    ventaContadoPagoInicialField = value;
                }
            }

            public VentaCredito ventaCredito
            {
                get
                {
                    return ventaCreditoField;
                }
                set
                {
                    ventaCreditoField = value;
                }
            }

            public VentaPublica ventaPublica
            {
                get
                {
                    return ventaPublicaField;
                }
                set
                {
                    ventaPublicaField = value;
                }
            }

            public DatosTransporte datosTransporte
            {
                get
                {
                    return datosTransporteField;
                }
                set
                {
                    datosTransporteField = value;
                }
            }
        }

        /// <summary>
        /// Cheque details referenced from Pago.cheque. Both values are plain strings, so a cheque
        /// number such as 000123 keeps its leading zeros.
        /// </summary>
        public class Cheque
        {
            private string numeroChequeField;

            private string bancoEmisorField;

            public string numeroCheque
            {
                get
                {
                    return numeroChequeField;
                }
                set
                {
                    numeroChequeField = value;
                }
            }

            public string bancoEmisor
            {
                get
                {
                    return bancoEmisorField;
                }
                set
                {
                    bancoEmisorField = value;
                }
            }
        }

        /// <summary>
        /// Per-payment currency data referenced from Pago.datosMoneda, separate from the
        /// invoice-level datosMonedaFactura section.
        /// </summary>
        public class DatosMoneda
        {
            private int? condicionTipoCambioField;

            private string monedaCodigoField;

            /// <summary>
            /// As an int?, tipoCambio only holds whole numbers within the int range. A fractional
            /// rate has to be turned into an integer by the caller before it can be assigned.
            /// </summary>
            private int? tipoCambioField;

            public int? condicionTipoCambio
            {
                get
                {
                    return condicionTipoCambioField;
                }
                set
                {
                    condicionTipoCambioField = value;
                }
            }

            public string monedaCodigo
            {
                get
                {
                    return monedaCodigoField;
                }
                set
                {
                    monedaCodigoField = value;
                }
            }

            public int? tipoCambio
            {
                get
                {
                    return tipoCambioField;
                }
                set
                {
                    tipoCambioField = value;
                }
            }
        }

        /// <summary>
        /// One payment entry inside VentaContadoPagoInicial.pagos.
        /// </summary>
        public class Pago
        {
            /// <summary>
            /// The code and tipoPagoDescripcion are stored independently, and the description is
            /// never derived from the code. The two match only if the caller sets them
            /// consistently.
            /// </summary>
            private int? tipoPagoCodigoField;

            private decimal? montoPagoField;

            /// <summary>
            /// tarjeta and cheque are separate optional references, so a Pago may carry either,
            /// both or neither. Nothing here checks them against tipoPagoCodigo.
            /// </summary>
            private Tarjeta tarjetaField;

            private Cheque chequeField;

            private DatosMoneda datosMonedaField;

            private string tipoPagoDescripcionField;

            public int? tipoPagoCodigo
            {
                get
                {
                    return tipoPagoCodigoField;
                }
                set
                {
                    tipoPagoCodigoField = value;
                }
            }

            public decimal? montoPago
            {
                get
                {
                    return montoPagoField;
                }
                set
                {
                    montoPagoField = value;
                }
            }

            public Tarjeta tarjeta
            {
                get
                {
                    return tarjetaField;
                }
                set
                {
                    tarjetaField = value;
                }
            }

            public Cheque cheque
            {
                get
                {
                    return chequeField;
                }
                set
                {
                    chequeField = value;
                }
            }

            public DatosMoneda datosMoneda
            {
                get
                {
                    return datosMonedaField;
                }
                set
                {
                    datosMonedaField = value;
                }
            }

            public string tipoPagoDescripcion
            {
                get
                {
                    return tipoPagoDescripcionField;
                }
                set
                {
                    tipoPagoDescripcionField = value;
                }
            }
        }

        /// <summary>
        /// Card details referenced from Pago.tarjeta. rucProcesadora and the description fields are
        /// strings that keep their text as given.
        /// </summary>
        public class Tarjeta
        {
            private int? denominacionTarjetaField;

            private string denominacionTarjetaDescField;

            private string rucProcesadoraField;

            private int? formaPagoTarjetaField;

            /// <summary>
            /// Being int?, the approval number is limited to values up to 2147483647, and leading
            /// zeros are not kept. An approval number held as text such as 00123 becomes 123.
            /// </summary>
            private int? numeroAprobacionTarjetaField;

            private string razonSocialProcesadoraTarjetaField;

            public int? denominacionTarjeta
            {
                get
                {
                    return denominacionTarjetaField;
                }
                set
                {
                    denominacionTarjetaField = value;
                }
            }

            public string denominacionTarjetaDesc
            {
                get
                {
                    return denominacionTarjetaDescField;
                }
                set
                {
                    denominacionTarjetaDescField = value;
                }
            }

            public string rucProcesadora
            {
                get
                {
                    return rucProcesadoraField;
                }
                set
                {
                    rucProcesadoraField = value;
                }
            }

            public int? formaPagoTarjeta
            {
                get
                {
                    return formaPagoTarjetaField;
                }
                set
                {
                    formaPagoTarjetaField = value;
                }
            }

            public int? numeroAprobacionTarjeta
            {
                get
                {
                    return numeroAprobacionTarjetaField;
                }
                set
                {
                    numeroAprobacionTarjetaField = value;
                }
            }

            public string razonSocialProcesadoraTarjeta
            {
                get
                {
                    return razonSocialProcesadoraTarjetaField;
                }
                set
                {
                    razonSocialProcesadoraTarjetaField = value;
                }
            }
        }

        /// <summary>
        /// Envelope for a single Factura. Serializing new FacturaElectronica(f) gives JSON of the
        /// form {"factura": {"datosFactura": {...}, ...}}, so the invoice sits one level down under
        /// the key factura.
        /// </summary>
        public class FacturaElectronica
        {
            private Factura facturaField;

            /// <summary>
            /// This is the only constructor, so a Factura has to be passed when the envelope is
            /// created; null is accepted and kept as is. Lacking a parameterless constructor,
            /// Newtonsoft uses this one when deserializing and fills the factura parameter from the
            /// JSON property of the same name.
            /// </summary>
            public FacturaElectronica(Factura factura)
            {
                this.factura = factura;
            }

            public Factura factura
            {
                get
                {
                    return facturaField;
                }
                set
                {
                    facturaField = value;
                }
            }
        }

        public class VentaContadoPagoInicial
        {
            /// <summary>
            /// The list is never created here, so pagos is null until a list is assigned, and
            /// pagos.Add on a fresh instance throws NullReferenceException. An assigned empty list
            /// serializes as [], while an unassigned one serializes as null.
            /// </summary>
            private List<Pago> pagosField;

            public List<Pago> pagos
            {
                get
                {
                    return pagosField;
                }
                set
                {
                    pagosField = value;
                }
            }
        }

        public class VentaCredito
        {
            /// <summary>
            /// Each credit term is stored on its own. For example, numeroCuotas = 3 with only two
            /// Cuota entries in cuotas is kept as is, because the count is never computed from or
            /// checked against the list.
            /// </summary>
            private int? condicionOperacionCreditoField;

            private int? numeroCuotasField;

            /// <summary>
            /// Nullable decimal; null and 0 stay distinct, so "no down payment given" and "down
            /// payment of zero" serialize differently.
            /// </summary>
            private decimal? montoEntregaCreditoField;

            /// <summary>
            /// plazo is free text and is not parsed into a number of days or dates.
            /// </summary>
            private string plazoField;

            /// <summary>
            /// Like pagos, the list starts as null, so a List&lt;Cuota&gt; has to be assigned
            /// before instalments can be added.
            /// </summary>
            private List<Cuota> cuotasField;

            public int? condicionOperacionCredito
            {
                get
                {
                    return condicionOperacionCreditoField;
                }
                set
                {
                    condicionOperacionCreditoField = value;
                }
            }

            public int? numeroCuotas
            {
                get
                {
                    return numeroCuotasField;
                }
                set
                {
                    numeroCuotasField = value;
                }
            }

            public decimal? montoEntregaCredito
            {
                get
                {
                    return montoEntregaCreditoField;
                }
                set
                {
                    montoEntregaCreditoField = value;
                }
            }

            public string plazo
            {
                get
                {
                    return plazoField;
                }
                set
                {
                    plazoField = value;
                }
            }

            public List<Cuota> cuotas
            {
                get
                {
                    return cuotasField;
                }
                set
                {
                    cuotasField = value;
                }
            }
        }

        /// <summary>
        /// Contract data for a public sale, referenced from DatosFactura.ventaPublica.
        /// </summary>
        public class VentaPublica
        {
            /// <summary>
            /// The year is an int? with no range check, so any integer, or null, is accepted.
            /// </summary>
            private int? anhoContratacionField;

            private int? entidadContratacionField;

            /// <summary>
            /// The date stays an unparsed string, just like Cuota.fechaVencimiento.
            /// </summary>
            private string fechaEmisionContratacionField;

            private string modalidadContratacionField;

            /// <summary>
            /// As a string, the sequence keeps leading zeros and any non-digit characters exactly
            /// as supplied.
            /// </summary>
            private string secuenciaContratacionField;

            public int? anhoContratacion
            {
                get
                {
                    return anhoContratacionField;
                }
                set
                {
                    anhoContratacionField = value;
                }
            }

            public int? entidadContratacion
            {
                get
                {
                    return entidadContratacionField;
                }
                set
                {
                    entidadContratacionField = value;
                }
            }

            public string fechaEmisionContratacion
            {
                get
                {
                    return fechaEmisionContratacionField;
                }
                set
                {
                    fechaEmisionContratacionField = value;
                }
            }

            public string modalidadContratacion
            {
                get
                {
                    return modalidadContratacionField;
                }
                set
                {
                    modalidadContratacionField = value;
                }
            }

            public string secuenciaContratacion
            {
                get
                {
                    return secuenciaContratacionField;
                }
                set
                {
                    secuenciaContratacionField = value;
                }
            }
        }
    }
}
