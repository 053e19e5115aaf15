/*
 * Holds the sections of a debit-note document as plain data that Newtonsoft.Json can read and
 * write. NotaDebito derives from ComprobanteDE and exposes each section as a read-write property
 * over its own private field, so any section may be left null. The nested classes hold the
 * note-specific codes with transport data, tolerance figures for goods, three loose strings, and
 * NotaDebitoElectronica, which wraps one NotaDebito. No call order is needed, and callers may set
 * properties in any order.
 */
using Newtonsoft.Json;


namespace EsquemasFacturacionElectronica 
{
    /// <summary>
    /// Every property below only passes through to its field, with no validation, defaults or
    /// cross-section rules, so keeping sections consistent is up to the code that fills them.
    /// </summary>
    public  class NotaDebito : ComprobanteDE
    {
        private CamposTotales _camposTotales;
        private DatosGeneralesOperacion _datosGeneralesOperacion;
        private DatosMonedaFactura _datosMonedaFactura;
        private DatosNotaDebito _dataNotaDebito;
        private DatosReceptor _datosReceptor;
        private DatosTimbrado _datosTimbrado;
        private ItemsOperacion _itemsOperacion;
        private DatosComplemetariosGeneral _datosComplementario;
        private DocumentosAsociados _documentosAsociados;
        private ResponsableGeneracionDE _responsableGeneracionDE;
        /// <summary>
        /// Nullable, so the activity code can stay unset instead of defaulting to zero.
        /// </summary>
        private int? _codigoActividadEconomica;

        public CamposTotales camposTotales { get => _camposTotales; set => _camposTotales = value; }
        public DatosGeneralesOperacion datosGeneralesOperacion { get => _datosGeneralesOperacion; set => _datosGeneralesOperacion = value; }
        public DatosMonedaFactura datosMonedaFactura { get => _datosMonedaFactura; set => _datosMonedaFactura = value; }
        /// <summary>
        /// The attribute makes Newtonsoft.Json use the key datosNotaDebito for this
        /// underscore-named property; removing it would change the key to _datosNotaDebito.
        /// </summary>
        [JsonProperty("datosNotaDebito")] public DatosNotaDebito _datosNotaDebito { get => _dataNotaDebito; set => _dataNotaDebito = value; }
        public DatosReceptor datosReceptor { get => _datosReceptor; set => _datosReceptor = value; }
        public DatosTimbrado datosTimbrado { get => _datosTimbrado; set => _datosTimbrado = value; }
        public ItemsOperacion itemsOperacion { get => _itemsOperacion; set => _itemsOperacion = value; }
        public DatosComplemetariosGeneral datosComplemetariosGeneral { get => _datosComplementario; set => _datosComplementario = value; }
        public DocumentosAsociados documentosAsociados { get => _documentosAsociados; set => _documentosAsociados = value; }
        public ResponsableGeneracionDE responsableGeneracionDE { get => _responsableGeneracionDE; set => _responsableGeneracionDE = value; }
        public int? codigoActividadEconomica { get => _codigoActividadEconomica; set => _codigoActividadEconomica = value; }

        /// <summary>
        /// Both codes are nullable ints, and the transport data is a nested object that may be
        /// absent.
        /// </summary>
        public class DatosNotaDebito
        {
            private int? _codigoMotivoEmision;
            private int? _codigoResponsableEmision;
            private DatosTransporte _datosTransporte;

            public int? codigoMotivoEmision { get => _codigoMotivoEmision; set => _codigoMotivoEmision = value; }
            public int? codigoResponsableEmision { get => _codigoResponsableEmision; set => _codigoResponsableEmision = value; }
            public DatosTransporte datosTransporte { get => _datosTransporte; set => _datosTransporte = value; }
        }
        /// <summary>
        /// Nullable decimals allow fractional quantities and percentages or no value at all;
        /// cdcAnticipo is an unchecked string.
        /// </summary>
        public class DatosToleranciaMercaderia
        {
            private int? _codigoRelevancia;
            private decimal? _cantidadQuiebraMerma;
            private decimal? _porcentajeQuiebraMerma;
            private string _cdcAnticipo;

            public int? codigoRelevancia { get => _codigoRelevancia; set => _codigoRelevancia = value; }
            public decimal? cantidadQuiebraMerma { get => _cantidadQuiebraMerma; set => _cantidadQuiebraMerma = value; }
            public decimal? porcentajeQuiebraMerma { get => _porcentajeQuiebraMerma; set => _porcentajeQuiebraMerma = value; }
            public string cdcAnticipo { get => _cdcAnticipo; set => _cdcAnticipo = value; }
        }
        /// <summary>
        /// Each property wraps one string field, and under Newtonsoft.Json's default naming the
        /// keys follow the property names, not the field names.
        /// </summary>
        public class InfoAdcional
        {
            private string _ciudadInfoAdicional;
            private string _direccionInfoAdicional;            
            private string _telefonoInfoAdicional;
            public string tempor_798 { get => _ciudadInfoAdicional; set => _ciudadInfoAdicional = value; }
            public string est_b3f { get => _direccionInfoAdicional; set => _direccionInfoAdicional = value; }
            public string Ut_77 { get => _telefonoInfoAdicional; set => _telefonoInfoAdicional = value; }
        }
        public class NotaDebitoElectronica
        {
            NotaDebito _notaDebito;

            /// <summary>
            /// The note goes through the setter, which stores whatever it gets, including null.
            /// </summary>
            public NotaDebitoElectronica(NotaDebito notaDebito)
            {
                this.notaDebito = notaDebito;
            }

            public NotaDebito notaDebito { get => _notaDebito; set => _notaDebito = value; }
        }
    }
}
