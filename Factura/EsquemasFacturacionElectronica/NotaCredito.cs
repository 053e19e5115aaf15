/*
 * Describes a credit note as a tree of mutable objects for Newtonsoft.Json, built like Factura.
 * NotaCredito extends ComprobanteDE and uses the same shared section types, but its
 * document-specific part is _datosNotaCredito, which holds emission codes and optional transport
 * data in place of sale conditions. Root wraps one NotaCredito. All properties are bare get/set
 * pairs over private fields that start as null, with no validation, so callers choose which
 * sections to fill and in what order.
 */
using Newtonsoft.Json;
using static EsquemasFacturacionElectronica.ComprobanteDE;

namespace EsquemasFacturacionElectronica
{
    // Resumen:
    //     Esquemas de facturas electronicas
    public class NotaCredito : ComprobanteDE
    {
        /// <summary>
        /// Unassigned sections stay null, and with Newtonsoft's default settings they are written
        /// as JSON null rather than left out.
        /// </summary>
        private CamposTotales camposTotalesField;

        private DatosGeneralesOperacion datosGeneralesOperacionField;

        private DatosMonedaFactura datosMonedaFacturaField;

        private DatosNotaCredito datosNotaCreditoField;

        private DatosReceptor datosReceptorField;

        private DatosTimbrado datosTimbradoField;

        private ItemsOperacion itemsOperacionField;

        private DatosComplemetariosGeneral datosComplemetariosGeneralField;

        private DocumentosAsociados documentosAsociadosField;

        private ResponsableGeneracionDE responsableGeneracionDEField;

        private int? codigoActividadEconomicaField;

        /// <summary>
        /// Apart from _datosNotaCredito, no property here is renamed by an attribute, so by default
        /// the JSON keys match the C# property names.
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

        /// <summary>
        /// The attribute maps this property to the key datosNotaCredito, so the JSON name has no
        /// leading underscore. Editing the string changes the key that serialized credit notes
        /// carry.
        /// </summary>
        [JsonProperty("datosNotaCredito")]
        public DatosNotaCredito _datosNotaCredito
        {
            get
            {
                return datosNotaCreditoField;
            }
            set
            {
                datosNotaCreditoField = value;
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
        /// Holds three free string values exposed as voluptate__, tempore3 and auted9. By default
        /// Newtonsoft uses these property names as JSON keys, trailing underscores and digits
        /// included, whereas the backing field names lack those suffixes and play no part in the
        /// JSON.
        /// </summary>
        public class InfoAdcional
        {
            private string voluptateField;

            private string temporeField;

            private string autedField;

            public string voluptate__
            {
                get
                {
                    return voluptateField;
                }
                set
                {
                    voluptateField = value;
                }
            }

            public string tempore3
            {
                get
                {
                    return temporeField;
                }
                set
                {
                    temporeField = value;
                }
            }

            public string auted9
            {
                get
                {
                    return autedField;
                }
                set
                {
                    autedField = value;
                }
            }
        }

        /// <summary>
        /// The credit-note counterpart of Factura.DatosFactura. Both codes are int?, so an unset
        /// code stays null rather than becoming 0.
        /// </summary>
        public class DatosNotaCredito
        {
            private int? codigoMotivoEmisionField;

            private int? codigoResponsableEmisionField;

            /// <summary>
            /// This is the same DatosTransporte type as DatosFactura.datosTransporte, so the
            /// transport section has one JSON shape for invoices and credit notes.
            /// </summary>
            private DatosTransporte datosTransporteField;

            public int? codigoMotivoEmision
            {
                get
                {
                    return codigoMotivoEmisionField;
                }
                set
                {
                    codigoMotivoEmisionField = value;
                }
            }

            public int? codigoResponsableEmision
            {
                get
                {
                    return codigoResponsableEmisionField;
                }
                set
                {
                    codigoResponsableEmisionField = value;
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
        /// Every value here is stored independently.
        /// </summary>
        public class DatosToleranciaMercaderia
        {
            private int? codigoRelevanciaField;

            /// <summary>
            /// cantidadQuiebraMerma and porcentajeQuiebraMerma are separate decimal? values.
            /// Setting one never computes or checks the other.
            /// </summary>
            private decimal? cantidadQuiebraMermaField;

            private decimal? porcentajeQuiebraMermaField;

            /// <summary>
            /// Kept as a plain string, so its characters, leading zeros included, pass through
            /// unchanged.
            /// </summary>
            private string cdcAnticipoField;

            public int? codigoRelevancia
            {
                get
                {
                    return codigoRelevanciaField;
                }
                set
                {
                    codigoRelevanciaField = value;
                }
            }

            public decimal? cantidadQuiebraMerma
            {
                get
                {
                    return cantidadQuiebraMermaField;
                }
                set
                {
                    cantidadQuiebraMermaField = value;
                }
            }

            public decimal? porcentajeQuiebraMerma
            {
                get
                {
                    return porcentajeQuiebraMermaField;
                }
                set
                {
                    porcentajeQuiebraMermaField = value;
                }
            }

            public string cdcAnticipo
            {
                get
                {
                    return cdcAnticipoField;
                }
                set
                {
                    cdcAnticipoField = value;
                }
            }
        }

        /// <summary>
        /// Envelope for a single NotaCredito. Serializing new Root(n) gives JSON of the form
        /// {"notaCredito": {"datosNotaCredito": {...}, ...}}, placing the credit note under the key
        /// notaCredito.
        /// </summary>
        public class Root
        {
            private NotaCredito notaCreditoField;

            /// <summary>
            /// This is the only constructor, so the credit note (possibly null) is supplied on
            /// creation. Newtonsoft uses it when deserializing and binds the notaCredito parameter
            /// to the matching JSON property.
            /// </summary>
            public Root(NotaCredito notaCredito)
            {
                this.notaCredito = notaCredito;
            }

            public NotaCredito notaCredito
            {
                get
                {
                    return notaCreditoField;
                }
                set
                {
                    notaCreditoField = value;
                }
            }
        }
    }
}
