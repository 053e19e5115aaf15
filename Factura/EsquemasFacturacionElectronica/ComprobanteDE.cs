/*
 * Holds the data of one electronic document as plain nested classes, whose properties each read
 * and write a private backing field with no validation, rounding or computation. Every value
 * starts as null, and stays null until someone assigns it. A few classes hold others:
 * DatosGeneralesOperacion holds an InfoAdcional, DocumentosAsociados holds lists of Electronico,
 * Impreso and Constancia, ItemsOperacion holds a list of Item, and each Item holds a DatosIva and
 * a DatosToleranciaMercaderia. The remaining classes stand alone, and no shown method links them.
 * So totals, rates and related codes are kept consistent only by whatever code assigns them, never
 * by these types.
 */
namespace EsquemasFacturacionElectronica
{
    /// <summary>
    /// ComprobanteDE has no fields or properties of its own, and its constructor does nothing. Its
    /// nested classes are reached by name, as in ComprobanteDE.Item. Creating one needs no
    /// ComprobanteDE instance and keeps no reference to one, because C# nested classes are not tied
    /// to an outer object.
    /// </summary>
    public class ComprobanteDE
    {
        public ComprobanteDE()
        {
        }

        /// <summary>
        /// Every amount here is decimal?, so null (never assigned) stays distinct from 0. C# lifted
        /// arithmetic turns any sum that touches a null into null: 5000m + null gives null, not
        /// 5000. Code that adds these values must test HasValue or use GetValueOrDefault() first.
        /// </summary>
        public class CamposTotales
        {
            /// <summary>
            /// Only stored; nothing in this class applies it to another amount. With totalPagar
            /// 10000 and campoRedondeo 50, totalPagar still reads 10000 unless it is assigned
            /// again.
            /// </summary>
            private decimal? campoRedondeoField;

            private decimal? descuentoTotalField;

            private decimal? montoAnticipoField;

            /// <summary>
            /// No range or scale check is made, so both 10 and 0.10 are accepted. Nothing ties it
            /// to descuentoTotal: setting it to 10 with totalVentaSinDescuento 50000 leaves
            /// descuentoTotal null rather than 5000.
            /// </summary>
            private decimal? porcentajeDescuentoTotalField;

            private decimal? totalDescuentoGlobalxItemField;

            private decimal? totalDescuentosField;

            private decimal? totalPagarField;

            private decimal? totalVentaSinDescuentoField;

            private decimal? subtotalVentaExentoField;

            private decimal? subtotalVentaExoneradasField;

            private decimal? subtotalIva5Field;

            private decimal? subtotalIva10Field;

            private decimal? liquidacionIva5Field;

            private decimal? liquidacionIva10Field;

            /// <summary>
            /// Not derived from the two parts. Setting liquidacionIva5 to 500 and liquidacionIva10
            /// to 1000 leaves liquidacionTotalIva null until 1500 is assigned, and changing a part
            /// later does not update it.
            /// </summary>
            private decimal? liquidacionTotalIvaField;

            private decimal? baseGravada5Field;

            private decimal? baseGravada10Field;

            /// <summary>
            /// Like liquidacionTotalIva, it is not the sum of baseGravada5 and baseGravada10. Each
            /// of the three is set on its own, and a mismatch between them goes unnoticed here.
            /// </summary>
            private decimal? totalBaseGravadaField;

            /// <summary>
            /// Independent of totalPagar. No exchange rate is applied in this class, and
            /// DatosMonedaFactura.tipoCambio is not read by it, so converting one amount into the
            /// other happens outside these types.
            /// </summary>
            private decimal? montoTotalGsField;

            private decimal? totalAnticipoPorItemField;

            private decimal? totalAnticipoGlobalPorItemField;

            private decimal? comisionOperacionField;

            private decimal? ivaComisionOperacionField;

            public decimal? campoRedondeo
            {
                get => campoRedondeoField;
                set => campoRedondeoField = value;
            }

            public decimal? descuentoTotal
            {
                get => descuentoTotalField;
                set => descuentoTotalField = value;
            }

            public decimal? montoAnticipo
            {
                get => montoAnticipoField;
                set => montoAnticipoField = value;
            }

            public decimal? porcentajeDescuentoTotal
            {
                get => porcentajeDescuentoTotalField;
                set => porcentajeDescuentoTotalField = value;
            }

            public decimal? totalDescuentoGlobalxItem
            {
                get => totalDescuentoGlobalxItemField;
                set => totalDescuentoGlobalxItemField = value;
            }

            public decimal? totalDescuentos
            {
                get => totalDescuentosField;
                set => totalDescuentosField = value;
            }

            public decimal? totalPagar
            {
                get => totalPagarField;
                set => totalPagarField = value;
            }

            public decimal? totalVentaSinDescuento
            {
                get => totalVentaSinDescuentoField;
                set => totalVentaSinDescuentoField = value;
            }

            public decimal? subtotalVentaExento
            {
                get => subtotalVentaExentoField;
                set => subtotalVentaExentoField = value;
            }

            public decimal? subtotalVentaExoneradas
            {
                get => subtotalVentaExoneradasField;
                set => subtotalVentaExoneradasField = value;
            }

            public decimal? subtotalIva5
            {
                get => subtotalIva5Field;
                set => subtotalIva5Field = value;
            }

            public decimal? subtotalIva10
            {
                get => subtotalIva10Field;
                set => subtotalIva10Field = value;
            }

            public decimal? liquidacionIva5
            {
                get => liquidacionIva5Field;
                set => liquidacionIva5Field = value;
            }

            public decimal? liquidacionIva10
            {
                get => liquidacionIva10Field;
                set => liquidacionIva10Field = value;
            }

            public decimal? liquidacionTotalIva
            {
                get => liquidacionTotalIvaField;
                set => liquidacionTotalIvaField = value;
            }

            public decimal? baseGravada5
            {
                get => baseGravada5Field;
                set => baseGravada5Field = value;
            }

            public decimal? baseGravada10
            {
                get => baseGravada10Field;
                set => baseGravada10Field = value;
            }

            public decimal? totalBaseGravada
            {
                get => totalBaseGravadaField;
                set => totalBaseGravadaField = value;
            }

            public decimal? montoTotalGs
            {
                get => montoTotalGsField;
                set => montoTotalGsField = value;
            }

            public decimal? totalAnticipoPorItem
            {
                get => totalAnticipoPorItemField;
                set => totalAnticipoPorItemField = value;
            }

            public decimal? totalAnticipoGlobalPorItem
            {
                get => totalAnticipoGlobalPorItemField;
                set => totalAnticipoGlobalPorItemField = value;
            }

            public decimal? comisionOperacion
            {
                get => comisionOperacionField;
                set => comisionOperacionField = value;
            }

            public decimal? ivaComisionOperacion
            {
                get => ivaComisionOperacionField;
                set => ivaComisionOperacionField = value;
            }
        }

        /// <summary>
        /// numeroConstancia is decimal? while numeroControlConstancia is a string. Text parsed into
        /// the decimal loses leading zeros: decimal.Parse("00123") gives 123. The string keeps
        /// exactly what was assigned.
        /// </summary>
        public class Constancia
        {
            private int? tipoConstanciaCodigoField;

            private decimal? numeroConstanciaField;

            private string numeroControlConstanciaField;

            public int? tipoConstanciaCodigo
            {
                get => tipoConstanciaCodigoField;
                set => tipoConstanciaCodigoField = value;
            }

            public decimal? numeroConstancia
            {
                get => numeroConstanciaField;
                set => numeroConstanciaField = value;
            }

            public string numeroControlConstancia
            {
                get => numeroControlConstanciaField;
                set => numeroControlConstanciaField = value;
            }
        }

        /// <summary>
        /// Carries the same property names as DatosIva, but baseGravadaIva and liquidacionIva are
        /// int? here, and there is no baseExentaItem. Copying from DatosIva needs an explicit
        /// (int?) cast, which truncates toward zero: 1523.75m becomes 1523. The cast throws
        /// OverflowException for values outside the int range.
        /// </summary>
        public class DatosToleranciaMercaderia
        {
            private int? afectacionIvaCodigoField;

            private int? baseGravadaIvaField;

            private int? liquidacionIvaField;

            private int? proporcionIvaCodigoField;

            private int? tasaIvaCodigoField;

            public int? afectacionIvaCodigo
            {
                get => afectacionIvaCodigoField;
                set => afectacionIvaCodigoField = value;
            }

            public int? baseGravadaIva
            {
                get => baseGravadaIvaField;
                set => baseGravadaIvaField = value;
            }

            public int? liquidacionIva
            {
                get => liquidacionIvaField;
                set => liquidacionIvaField = value;
            }

            public int? proporcionIvaCodigo
            {
                get => proporcionIvaCodigoField;
                set => proporcionIvaCodigoField = value;
            }

            public int? tasaIvaCodigo
            {
                get => tasaIvaCodigoField;
                set => tasaIvaCodigoField = value;
            }
        }
        /// <summary>
        /// Three free-text strings with no format or length check. An empty string and null are
        /// kept as different values.
        /// </summary>
        public class DatosComplemetariosGeneral
        {
            private string numeroOrdenCompraField;

            private string numeroOrdenVentaField;

            private string numeroAsientoContableField;

            public string numeroOrdenCompra
            {
                get => numeroOrdenCompraField;
                set => numeroOrdenCompraField = value;
            }

            public string numeroOrdenVenta
            {
                get => numeroOrdenVentaField;
                set => numeroOrdenVentaField = value;
            }

            public string numeroAsientoContable
            {
                get => numeroAsientoContableField;
                set => numeroAsientoContableField = value;
            }
        }

        /// <summary>
        /// A single string holder, which is reached only through
        /// DatosGeneralesOperacion.infoAdcional in the shown code. That reference is null until an
        /// instance is created and assigned.
        /// </summary>
        public class InfoAdcional
        {
            private string sit_3f_Field;

            public string sit_3f_
            {
                get => sit_3f_Field;
                set => sit_3f_Field = value;
            }
        }

        /// <summary>
        /// Code and description pairs, such as tipoTransaccionCodigo and
        /// tipoTransaccionDescripcion, are separate fields. Setting one never fills or checks the
        /// other, so they can disagree.
        /// </summary>
        public class DatosGeneralesOperacion
        {
            /// <summary>
            /// The assigned DateTime is stored with its Kind and ticks unchanged. No time-zone
            /// conversion or truncation happens here, and null means no value was given.
            /// </summary>
            private System.DateTime? fechaHoraEmisionField;

            private int? tipoImpuestoField;

            private int? indicadorPresenciaCodigoField;

            private string indicadorPresenciaDescripcionField;

            private int? tipoTransaccionCodigoField;

            private string tipoTransaccionDescripcionField;

            private string informacionExtraEmisorField;

            private string informacionExtraFiscoField;

            /// <summary>
            /// Null by default, so reading infoAdcional.sit_3f_ before assigning an InfoAdcional
            /// throws NullReferenceException; use infoAdcional?.sit_3f_ instead. The getter returns
            /// the stored object itself, so edits made through it change what this instance holds.
            /// </summary>
            private ComprobanteDE.InfoAdcional infoAdcionalField;

            private int? condicionAnticipoCodigoField;

            /// <summary>
            /// No ordering check against fechaHoraEmision is made, so a date earlier than the
            /// emission date is accepted as is.
            /// </summary>
            private System.DateTime? fechaFuturaTransaladoMercaderiaField;

            public System.DateTime? fechaHoraEmision
            {
                get => fechaHoraEmisionField;
                set => fechaHoraEmisionField = value;
            }

            public int? tipoImpuesto
            {
                get => tipoImpuestoField;
                set => tipoImpuestoField = value;
            }

            public int? indicadorPresenciaCodigo
            {
                get => indicadorPresenciaCodigoField;
                set => indicadorPresenciaCodigoField = value;
            }

            public string indicadorPresenciaDescripcion
            {
                get => indicadorPresenciaDescripcionField;
                set => indicadorPresenciaDescripcionField = value;
            }

            public int? tipoTransaccionCodigo
            {
                get => tipoTransaccionCodigoField;
                set => tipoTransaccionCodigoField = value;
            }

            public string tipoTransaccionDescripcion
            {
                get => tipoTransaccionDescripcionField;
                set => tipoTransaccionDescripcionField = value;
            }

            public string informacionExtraEmisor
            {
                get => informacionExtraEmisorField;
                set => informacionExtraEmisorField = value;
            }

            public string informacionExtraFisco
            {
                get => informacionExtraFiscoField;
                set => informacionExtraFiscoField = value;
            }

            public ComprobanteDE.InfoAdcional infoAdcional
            {
                get => infoAdcionalField;
                set => infoAdcionalField = value;
            }

            public int? condicionAnticipoCodigo
            {
                get => condicionAnticipoCodigoField;
                set => condicionAnticipoCodigoField = value;
            }

            public System.DateTime? fechaFuturaTransaladoMercaderia
            {
                get => fechaFuturaTransaladoMercaderiaField;
                set => fechaFuturaTransaladoMercaderiaField = value;
            }
        }

        /// <summary>
        /// Amounts are decimal?, while afectacionIvaCodigo, proporcionIvaCodigo and tasaIvaCodigo
        /// are int? codes that accept any int. liquidacionIva is not computed from baseGravadaIva
        /// and the rate code: setting baseGravadaIva to 100000 leaves liquidacionIva null.
        /// </summary>
        public class DatosIva
        {
            private int? afectacionIvaCodigoField;

            private decimal? baseGravadaIvaField;

            private decimal? liquidacionIvaField;

            private int? proporcionIvaCodigoField;

            private decimal? baseExentaItemField;

            private int? tasaIvaCodigoField;

            public int? afectacionIvaCodigo
            {
                get => afectacionIvaCodigoField;
                set => afectacionIvaCodigoField = value;
            }

            public decimal? baseGravadaIva
            {
                get => baseGravadaIvaField;
                set => baseGravadaIvaField = value;
            }

            public decimal? liquidacionIva
            {
                get => liquidacionIvaField;
                set => liquidacionIvaField = value;
            }

            public int? proporcionIvaCodigo
            {
                get => proporcionIvaCodigoField;
                set => proporcionIvaCodigoField = value;
            }

            public decimal? baseExentaItem
            {
                get => baseExentaItemField;
                set => baseExentaItemField = value;
            }

            public int? tasaIvaCodigo
            {
                get => tasaIvaCodigoField;
                set => tasaIvaCodigoField = value;
            }
        }

        /// <summary>
        /// monedaCodigo is unchecked text. tipoCambio accepts 0 and negative values. Decimal
        /// division by a tipoCambio of 0 throws DivideByZeroException, so any code that divides by
        /// it should test for zero first.
        /// </summary>
        public class DatosMonedaFactura
        {
            private string monedaCodigoField;

            private decimal? tipoCambioField;

            private int? condicionTipoCambioField;

            public string monedaCodigo
            {
                get => monedaCodigoField;
                set => monedaCodigoField = value;
            }

            public decimal? tipoCambio
            {
                get => tipoCambioField;
                set => tipoCambioField = value;
            }

            public int? condicionTipoCambio
            {
                get => condicionTipoCambioField;
                set => condicionTipoCambioField = value;
            }
        }

        /// <summary>
        /// Text fields such as rucReceptor and numeroDocumentoReceptor are strings, so hyphens and
        /// leading zeros survive exactly as assigned. The code fields are int? and accept any int.
        /// </summary>
        public class DatosReceptor
        {
            private int? naturalezaReceptorCodigoField;

            private int? tipoOperacionCodigoField;

            private string paisReceptorCodigoField;

            private string rucReceptorField;

            private int? tipoContribuyenteReceptorField;

            private string tipoContribuyenteReceptorDescField;

            private int? tipoDocumentoReceptorCodigoField;

            private string numeroDocumentoReceptorField;

            private string razonSocialReceptorField;

            private string nombreFantasiaReceptorField;

            private string direccionReceptorField;

            private string telefonoReceptorField;

            private string mailReceptorField;

            private string codClienteField;

            /// <summary>
            /// Stored apart from mailReceptor, and nothing copies one into the other, so both can
            /// hold different addresses or either can be null.
            /// </summary>
            private string envioEmailDireccionField;

            /// <summary>
            /// Nothing checks that codigoDistrito or codigoCiudad belongs to codigoDepartamento.
            /// Being int, these lose leading zeros: "05" parsed becomes 5.
            /// </summary>
            private int? codigoDepartamentoField;

            private int? codigoDistritoField;

            private int? codigoCiudadField;

            /// <summary>
            /// Holds whole numbers only. A value such as 12B has no int form, so it cannot be kept
            /// here and would need to go into a text field instead.
            /// </summary>
            private int? numeroCasaField;

            public int? naturalezaReceptorCodigo
            {
                get => naturalezaReceptorCodigoField;
                set => naturalezaReceptorCodigoField = value;
            }

            public int? tipoOperacionCodigo
            {
                get => tipoOperacionCodigoField;
                set => tipoOperacionCodigoField = value;
            }

            public string paisReceptorCodigo
            {
                get => paisReceptorCodigoField;
                set => paisReceptorCodigoField = value;
            }

            public string rucReceptor
            {
                get => rucReceptorField;
                set => rucReceptorField = value;
            }

            public int? tipoContribuyenteReceptor
            {
                get => tipoContribuyenteReceptorField;
                set => tipoContribuyenteReceptorField = value;
            }

            public string tipoContribuyenteReceptorDesc
            {
                get => tipoContribuyenteReceptorDescField;
                set => tipoContribuyenteReceptorDescField = value;
            }

            public int? tipoDocumentoReceptorCodigo
            {
                get => tipoDocumentoReceptorCodigoField;
                set => tipoDocumentoReceptorCodigoField = value;
            }

            public string numeroDocumentoReceptor
            {
                get => numeroDocumentoReceptorField;
                set => numeroDocumentoReceptorField = value;
            }

            public string razonSocialReceptor
            {
                get => razonSocialReceptorField;
                set => razonSocialReceptorField = value;
            }

            public string nombreFantasiaReceptor
            {
                get => nombreFantasiaReceptorField;
                set => nombreFantasiaReceptorField = value;
            }

            public string direccionReceptor
            {
                get => direccionReceptorField;
                set => direccionReceptorField = value;
            }

            public string telefonoReceptor
            {
                get => telefonoReceptorField;
                set => telefonoReceptorField = value;
            }

            public string mailReceptor
            {
                get => mailReceptorField;
                set => mailReceptorField = value;
            }

            public string codCliente
            {
                get => codClienteField;
                set => codClienteField = value;
            }

            public string envioEmailDireccion
            {
                get => envioEmailDireccionField;
                set => envioEmailDireccionField = value;
            }

            public int? codigoDepartamento
            {
                get => codigoDepartamentoField;
                set => codigoDepartamentoField = value;
            }

            public int? codigoDistrito
            {
                get => codigoDistritoField;
                set => codigoDistritoField = value;
            }

            public int? codigoCiudad
            {
                get => codigoCiudadField;
                set => codigoCiudadField = value;
            }

            public int? numeroCasa
            {
                get => numeroCasaField;
                set => numeroCasaField = value;
            }
        }

        /// <summary>
        /// The numeric parts (establecimientoCodigo, puntoExpedicionCodigo, numeroDocumento) are
        /// int? and lose zero padding: "001" parsed becomes 1. Formatting with ToString("D3") turns
        /// 1 back into "001" where a fixed width is wanted.
        /// </summary>
        public class DatosTimbrado
        {
            private int? establecimientoCodigoField;

            /// <summary>
            /// A string rather than DateTime?, so it is neither parsed nor validated here. It keeps
            /// whatever format was assigned, unlike the DateTime? dates in DatosGeneralesOperacion.
            /// </summary>
            private string fechaInicioTimbradoField;

            private int? numeroDocumentoField;

            /// <summary>
            /// A string here, while Impreso.timbradoDocumentoReferenciado is int?, so moving a
            /// value between them needs parsing. int tops out at 2147483647, so nine digits always
            /// fit, but int.Parse("3000000000") throws OverflowException.
            /// </summary>
            private string numeroTimbradoField;

            private int? puntoExpedicionCodigoField;

            private string numeroSerieField;

            public int? establecimientoCodigo
            {
                get => establecimientoCodigoField;
                set => establecimientoCodigoField = value;
            }

            public string fechaInicioTimbrado
            {
                get => fechaInicioTimbradoField;
                set => fechaInicioTimbradoField = value;
            }

            public int? numeroDocumento
            {
                get => numeroDocumentoField;
                set => numeroDocumentoField = value;
            }

            public string numeroTimbrado
            {
                get => numeroTimbradoField;
                set => numeroTimbradoField = value;
            }

            public int? puntoExpedicionCodigo
            {
                get => puntoExpedicionCodigoField;
                set => puntoExpedicionCodigoField = value;
            }

            public string numeroSerie
            {
                get => numeroSerieField;
                set => numeroSerieField = value;
            }
        }

        /// <summary>
        /// condicionEntrega is free text. The three int? properties are not limited to any set of
        /// values, so any int, including 0 or a negative, is accepted.
        /// </summary>
        public class DatosTransporte
        {
            private string condicionEntregaField;

            private int? modalidadTransporteField;

            private int? responsableEmisionNotaField;

            private int? responsablePagoField;

            public string condicionEntrega
            {
                get => condicionEntregaField;
                set => condicionEntregaField = value;
            }

            public int? modalidadTransporte
            {
                get => modalidadTransporteField;
                set => modalidadTransporteField = value;
            }

            public int? responsableEmisionNota
            {
                get => responsableEmisionNotaField;
                set => responsableEmisionNotaField = value;
            }

            public int? responsablePago
            {
                get => responsablePagoField;
                set => responsablePagoField = value;
            }
        }

        /// <summary>
        /// All three lists are null until assigned, so calling electronicos.Add before assigning
        /// new List&lt;ComprobanteDE.Electronico&gt;() throws NullReferenceException. The setter
        /// stores the given list reference, so the caller's list and this property are the same
        /// object, and later changes to either show in both.
        /// </summary>
        public class DocumentosAsociados
        {
            private System.Collections.Generic.List<ComprobanteDE.Electronico> electronicosField;

            private System.Collections.Generic.List<ComprobanteDE.Impreso> impresosField;

            private System.Collections.Generic.List<ComprobanteDE.Constancia> constanciasField;

            public System.Collections.Generic.List<ComprobanteDE.Electronico> electronicos
            {
                get => electronicosField;
                set => electronicosField = value;
            }

            public System.Collections.Generic.List<ComprobanteDE.Impreso> impresos
            {
                get => impresosField;
                set => impresosField = value;
            }

            public System.Collections.Generic.List<ComprobanteDE.Constancia> constancias
            {
                get => constanciasField;
                set => constanciasField = value;
            }
        }

        /// <summary>
        /// Holds one string with no length or check-digit validation. Null and empty are kept as
        /// given.
        /// </summary>
        public class Electronico
        {
            private string cdcDocumentoReferenciadoField;

            public string cdcDocumentoReferenciado
            {
                get => cdcDocumentoReferenciadoField;
                set => cdcDocumentoReferenciadoField = value;
            }
        }

        /// <summary>
        /// fechaEmision is an unparsed string, and the numeric parts are int? that drop leading
        /// zeros, as in DatosTimbrado. tipoDocumentoAsociado accepts any int.
        /// </summary>
        public class Impreso
        {
            private int? establecimientoCodigoField;

            private int? numeroDocumentoField;

            private int? puntoExpedicionCodigoField;

            /// <summary>
            /// int? here, while DatosTimbrado.numeroTimbrado is a string, so values above
            /// 2147483647 cannot be stored in this field.
            /// </summary>
            private int? timbradoDocumentoReferenciadoField;

            private int? tipoDocumentoAsociadoField;

            private string fechaEmisionField;

            public int? establecimientoCodigo
            {
                get => establecimientoCodigoField;
                set => establecimientoCodigoField = value;
            }

            public int? numeroDocumento
            {
                get => numeroDocumentoField;
                set => numeroDocumentoField = value;
            }

            public int? puntoExpedicionCodigo
            {
                get => puntoExpedicionCodigoField;
                set => puntoExpedicionCodigoField = value;
            }

            public int? timbradoDocumentoReferenciado
            {
                get => timbradoDocumentoReferenciadoField;
                set => timbradoDocumentoReferenciadoField = value;
            }

            public int? tipoDocumentoAsociado
            {
                get => tipoDocumentoAsociadoField;
                set => tipoDocumentoAsociadoField = value;
            }

            public string fechaEmision
            {
                get => fechaEmisionField;
                set => fechaEmisionField = value;
            }
        }

        /// <summary>
        /// No amount is derived from another. With cantidadItem 3 and precioUnitarioItem 1500,
        /// valorTotalBrutoPorItem stays null until 4500 is assigned, and a later change to
        /// cantidadItem does not update it.
        /// </summary>
        public class Item
        {
            private decimal? cantidadItemField;

            private string codigoInternoItemField;

            private string descripcionItemField;

            private decimal? precioUnitarioItemField;

            private int? unidadMedidaField;

            private decimal? valorTotalBrutoPorItemField;

            /// <summary>
            /// Not linked to valorTotalVentaItemGS or tipoCambioItem. With valorTotalVentaItem 20
            /// and tipoCambioItem 7000, valorTotalVentaItemGS stays null rather than becoming
            /// 140000.
            /// </summary>
            private decimal? valorTotalVentaItemField;

            /// <summary>
            /// partidaArancelariaItem and ncmItem are int?, limited to 2147483647, and they drop
            /// leading zeros: "0402" parsed becomes 402. Printing them at a fixed width requires
            /// padding them again.
            /// </summary>
            private int? partidaArancelariaItemField;

            private int? ncmItemField;

            private int? codigoGeneralDncpField;

            private int? codigoEspecificoDncpField;

            /// <summary>
            /// Product and package codes are long?, so a 13- or 14-digit GTIN fits.
            /// </summary>
            private long? codigoProductoGtinField;

            /// <summary>
            /// Being numeric, a 14-digit code that begins with 0 is stored as a 13-digit number.
            /// Restoring the full width needs formatting such as ToString("D14").
            /// </summary>
            private long? codigoPaqueteGtinField;

            private string informacionExtraItemField;

            private decimal? descuentoItemField;

            /// <summary>
            /// Not tied to descuentoItem, and its scale (10 or 0.10) is not fixed by this class.
            /// </summary>
            private decimal? porcentajeDescuentoField;

            /// <summary>
            /// These per-item global discount and advance values are not summed into
            /// CamposTotales.totalDescuentoGlobalxItem or the totals for advances. Each is set on
            /// its own.
            /// </summary>
            private decimal? descuentoGlobalSobrePrecioItemField;

            private decimal? anticipoParticularSobrePrecioItemField;

            private decimal? anticipoGlobalSobrePrecioItemField;

            private decimal? tipoCambioItemField;

            private decimal? valorTotalVentaItemGSField;

            /// <summary>
            /// Null by default, so item.datosIva.baseGravadaIva throws NullReferenceException on an
            /// Item whose datosIva was never assigned.
            /// </summary>
            private ComprobanteDE.DatosIva datosIvaField;

            /// <summary>
            /// Also null until assigned, and independent of datosIva. Both can be set, either one,
            /// or neither.
            /// </summary>
            private ComprobanteDE.DatosToleranciaMercaderia datosToleranciaMercaderiaField;

            public decimal? cantidadItem
            {
                get => cantidadItemField;
                set => cantidadItemField = value;
            }

            public string codigoInternoItem
            {
                get => codigoInternoItemField;
                set => codigoInternoItemField = value;
            }

            public string descripcionItem
            {
                get => descripcionItemField;
                set => descripcionItemField = value;
            }

            public decimal? precioUnitarioItem
            {
                get => precioUnitarioItemField;
                set => precioUnitarioItemField = value;
            }

            public int? unidadMedida
            {
                get => unidadMedidaField;
                set => unidadMedidaField = value;
            }

            public decimal? valorTotalBrutoPorItem
            {
                get => valorTotalBrutoPorItemField;
                set => valorTotalBrutoPorItemField = value;
            }

            public decimal? valorTotalVentaItem
            {
                get => valorTotalVentaItemField;
                set => valorTotalVentaItemField = value;
            }

            public int? partidaArancelariaItem
            {
                get => partidaArancelariaItemField;
                set => partidaArancelariaItemField = value;
            }

            public int? ncmItem
            {
                get => ncmItemField;
                set => ncmItemField = value;
            }

            public int? codigoGeneralDncp
            {
                get => codigoGeneralDncpField;
                set => codigoGeneralDncpField = value;
            }

            public int? codigoEspecificoDncp
            {
                get => codigoEspecificoDncpField;
                set => codigoEspecificoDncpField = value;
            }

            public long? codigoProductoGtin
            {
                get => codigoProductoGtinField;
                set => codigoProductoGtinField = value;
            }

            public long? codigoPaqueteGtin
            {
                get => codigoPaqueteGtinField;
                set => codigoPaqueteGtinField = value;
            }

            public string informacionExtraItem
            {
                get => informacionExtraItemField;
                set => informacionExtraItemField = value;
            }

            public decimal? descuentoItem
            {
                get => descuentoItemField;
                set => descuentoItemField = value;
            }

            public decimal? porcentajeDescuento
            {
                get => porcentajeDescuentoField;
                set => porcentajeDescuentoField = value;
            }

            public decimal? descuentoGlobalSobrePrecioItem
            {
                get => descuentoGlobalSobrePrecioItemField;
                set => descuentoGlobalSobrePrecioItemField = value;
            }

            public decimal? anticipoParticularSobrePrecioItem
            {
                get => anticipoParticularSobrePrecioItemField;
                set => anticipoParticularSobrePrecioItemField = value;
            }

            public decimal? anticipoGlobalSobrePrecioItem
            {
                get => anticipoGlobalSobrePrecioItemField;
                set => anticipoGlobalSobrePrecioItemField = value;
            }

            public decimal? tipoCambioItem
            {
                get => tipoCambioItemField;
                set => tipoCambioItemField = value;
            }

            public decimal? valorTotalVentaItemGS
            {
                get => valorTotalVentaItemGSField;
                set => valorTotalVentaItemGSField = value;
            }

            public ComprobanteDE.DatosIva datosIva
            {
                get => datosIvaField;
                set => datosIvaField = value;
            }

            public ComprobanteDE.DatosToleranciaMercaderia datosToleranciaMercaderia
            {
                get => datosToleranciaMercaderiaField;
                set => datosToleranciaMercaderiaField = value;
            }
        }

        /// <summary>
        /// items is null until assigned. The list keeps insertion order and allows duplicates.
        /// Adding the same Item instance twice puts one object in two positions, so an edit made
        /// through either position shows in both.
        /// </summary>
        public class ItemsOperacion
        {
            private System.Collections.Generic.List<ComprobanteDE.Item> itemsField;

            public System.Collections.Generic.List<ComprobanteDE.Item> items
            {
                get => itemsField;
                set => itemsField = value;
            }
        }

        /// <summary>
        /// numeroDocumentoResponsable is a string, so leading zeros and separators are kept.
        /// tipoDocumentoResponsableCodigo and tipoDocumentoResponsableDescripcion are set
        /// separately and are not kept in step.
        /// </summary>
        public class ResponsableGeneracionDE
        {
            private string cargoResponsableField;

            private string numeroDocumentoResponsableField;

            private string razonSocialResponsableField;

            private int? tipoDocumentoResponsableCodigoField;

            private string tipoDocumentoResponsableDescripcionField;

            public string cargoResponsable
            {
                get => cargoResponsableField;
                set => cargoResponsableField = value;
            }

            public string numeroDocumentoResponsable
            {
                get => numeroDocumentoResponsableField;
                set => numeroDocumentoResponsableField = value;
            }

            public string razonSocialResponsable
            {
                get => razonSocialResponsableField;
                set => razonSocialResponsableField = value;
            }

            public int? tipoDocumentoResponsableCodigo
            {
                get => tipoDocumentoResponsableCodigoField;
                set => tipoDocumentoResponsableCodigoField = value;
            }

            public string tipoDocumentoResponsableDescripcion
            {
                get => tipoDocumentoResponsableDescripcionField;
                set => tipoDocumentoResponsableDescripcionField = value;
            }
        }
    }
}
