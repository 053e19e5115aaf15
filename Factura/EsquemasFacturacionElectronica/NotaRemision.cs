/*
 * Holds the data of a remission note as a plain object graph that Newtonsoft.Json can write and
 * read. The root class adds transport sections to what it inherits from ComprobanteDE, and the
 * nested classes model the delivery and departure places, the carrier with its driver and agent,
 * the transport terms and the vehicles. Every member is a private backing field behind a get/set
 * property with no checks, so any part may be null and callers must keep the sections consistent.
 * Four properties carry JsonProperty so that their JSON keys drop the leading underscore, and the
 * rest are keyed by their C# names under the default naming.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace EsquemasFacturacionElectronica
{
    /// <summary>
    /// Root object of the note. It has no constructor of its own, so every section declared here
    /// starts null until a caller sets it or deserialization fills it.
    /// </summary>
    public class NotaRemision : ComprobanteDE
    {
        private DatosGeneralesOperacion mDatosGeneralesOperacion;
        /// <summary>
        /// Delivery places are a list, so a note can name more than one destination, while the
        /// departure place below is a single object. The list is not created here, so code that
        /// adds to it must assign a list first.
        /// </summary>
        private List<DatosLocalEntregaMercaderia> mDatosLocalEntregaMercaderias;
        private DatosLocalSalidaMercaderias mDatosLocalSalidaMercaderias;
        private DatosNotaRemision mDatosNotaRemision;
        private DatosReceptor mDatosReceptor;
        private DatosTimbrado mDatosTimbrado;
        private DatosTransportista mDatosTransportista;
        private DatosTrasporteMercaderias mDatosTrasporteMercaderias;
        /// <summary>
        /// Vehicles are likewise a list that starts null and must be assigned before items are
        /// added.
        /// </summary>
        private List<DatosVehiculoTrasladoMercaderia> mDatosVehiculoTrasladoMercaderias;
        private ItemsOperacion mItemsOperacion;
        private DatosComplemetariosGeneral mDatosComplemetariosGeneral;
        private DocumentosAsociados mDocumentosAsociados;
        private ResponsableGeneracionDE mResponsableGeneracionDE;
        /// <summary>
        /// Nullable so that an absent activity code can be told apart from zero.
        /// </summary>
        private int? mCodigoActividadEconomica;

        /// <summary>
        /// Properties without JsonProperty are written under their own camel-case names, so their
        /// spelling is part of the JSON contract.
        /// </summary>
        public DatosGeneralesOperacion datosGeneralesOperacion { get => mDatosGeneralesOperacion; set => mDatosGeneralesOperacion = value; }
        public List<DatosLocalEntregaMercaderia> datosLocalEntregaMercaderias { get => mDatosLocalEntregaMercaderias; set => mDatosLocalEntregaMercaderias = value; }
        /// <summary>
        /// JsonProperty fixes the key as datosLocalSalidaMercaderias. Renaming this C# property
        /// leaves the JSON unchanged, whereas renaming an unattributed one such as datosReceptor
        /// changes its key.
        /// </summary>
        [JsonProperty("datosLocalSalidaMercaderias")]
        public DatosLocalSalidaMercaderias _datosLocalSalidaMercaderias { get => mDatosLocalSalidaMercaderias; set => mDatosLocalSalidaMercaderias = value; }
        /// <summary>
        /// Same pattern: the underscore exists only on the C# side, and the JSON key stays
        /// datosNotaRemision.
        /// </summary>
        [JsonProperty("datosNotaRemision")]
        public DatosNotaRemision _datosNotaRemision { get => mDatosNotaRemision; set => mDatosNotaRemision = value; }
        public DatosReceptor datosReceptor { get => mDatosReceptor; set => mDatosReceptor = value; }
        public DatosTimbrado datosTimbrado { get => mDatosTimbrado; set => mDatosTimbrado = value; }
        [JsonProperty("datosTransportista")]
        public DatosTransportista _datosTransportista { get => mDatosTransportista; set => mDatosTransportista = value; }
        [JsonProperty("datosTrasporteMercaderias")]
        public DatosTrasporteMercaderias _datosTrasporteMercaderias { get => mDatosTrasporteMercaderias; set => mDatosTrasporteMercaderias = value; }
        public List<DatosVehiculoTrasladoMercaderia> datosVehiculoTrasladoMercaderias { get => mDatosVehiculoTrasladoMercaderias; set => mDatosVehiculoTrasladoMercaderias = value; }
        public ItemsOperacion itemsOperacion { get => mItemsOperacion; set => mItemsOperacion = value; }
        public DatosComplemetariosGeneral datosComplemetariosGeneral { get => mDatosComplemetariosGeneral; set => mDatosComplemetariosGeneral = value; }
        public DocumentosAsociados documentosAsociados { get => mDocumentosAsociados; set => mDocumentosAsociados = value; }
        public ResponsableGeneracionDE responsableGeneracionDE { get => mResponsableGeneracionDE; set => mResponsableGeneracionDE = value; }
        public int? codigoActividadEconomica { get => mCodigoActividadEconomica; set => mCodigoActividadEconomica = value; }

        /// <summary>
        /// Agent data nested inside DatosTransportista. All three values are free strings, so the
        /// ruc is not checked for format here.
        /// </summary>
        public class DatosAgente
        {
            private string mNombreRazonSocial;
            private string mRuc;
            private string mDireccion;

            public string nombreRazonSocial { get => mNombreRazonSocial; set => mNombreRazonSocial = value; }
            public string ruc { get => mRuc; set => mRuc = value; }
            public string direccion { get => mDireccion; set => mDireccion = value; }
        }

        /// <summary>
        /// Driver of the carrier, reached through DatosTransportista.datosChofer. numeroDocumento
        /// is a string, which keeps leading zeros or letters that a numeric type would lose.
        /// </summary>
        public class DatosChofer
        {
            private string mNombreCompleto;
            private string mNumeroDocumento;
            private string mDireccion;

            public string nombreCompleto { get => mNombreCompleto; set => mNombreCompleto = value; }
            public string numeroDocumento { get => mNumeroDocumento; set => mNumeroDocumento = value; }
            public string direccion { get => mDireccion; set => mDireccion = value; }
        }

        /// <summary>
        /// One delivery place. The city, department and district codes are nullable ints, so each
        /// can be sent or left empty on its own; numeroCasa is numeric while the phone stays a
        /// string.
        /// </summary>
        public class DatosLocalEntregaMercaderia
        {
            private int? mCodigoCiudad;
            private int? mCodigoDepartamento;
            private string mDireccion;
            private int? mNumeroCasa;
            private string mDireccionCalleSecundaria;
            private string mDireccionInfoExtra;
            private int? mCodigoDistrito;
            private string mTelefonoContacto;

            public int? codigoCiudad { get => mCodigoCiudad; set => mCodigoCiudad = value; }
            public int? codigoDepartamento { get => mCodigoDepartamento; set => mCodigoDepartamento = value; }
            public string direccion { get => mDireccion; set => mDireccion = value; }
            public int? numeroCasa { get => mNumeroCasa; set => mNumeroCasa = value; }
            public string direccionCalleSecundaria { get => mDireccionCalleSecundaria; set => mDireccionCalleSecundaria = value; }
            public string direccionInfoExtra { get => mDireccionInfoExtra; set => mDireccionInfoExtra = value; }
            public int? codigoDistrito { get => mCodigoDistrito; set => mCodigoDistrito = value; }
            public string telefonoContacto { get => mTelefonoContacto; set => mTelefonoContacto = value; }
        }

        /// <summary>
        /// Departure place with the same eight members as DatosLocalEntregaMercaderia, but it is a
        /// separate type, so a change to one shape does not carry over to the other.
        /// </summary>
        public class DatosLocalSalidaMercaderias
        {
            private int? mCodigoCiudad;
            private int? mCodigoDepartamento;
            private string mDireccion;
            private int? mNumeroCasa;
            private string mDireccionCalleSecundaria;
            private string mDireccionInfoExtra;
            private int? mCodigoDistrito;
            private string mTelefonoContacto;

            public int? codigoCiudad { get => mCodigoCiudad; set => mCodigoCiudad = value; }
            public int? codigoDepartamento { get => mCodigoDepartamento; set => mCodigoDepartamento = value; }
            public string direccion { get => mDireccion; set => mDireccion = value; }
            public int? numeroCasa { get => mNumeroCasa; set => mNumeroCasa = value; }
            public string direccionCalleSecundaria { get => mDireccionCalleSecundaria; set => mDireccionCalleSecundaria = value; }
            public string direccionInfoExtra { get => mDireccionInfoExtra; set => mDireccionInfoExtra = value; }
            public int? codigoDistrito { get => mCodigoDistrito; set => mCodigoDistrito = value; }
            public string telefonoContacto { get => mTelefonoContacto; set => mTelefonoContacto = value; }
        }

        /// <summary>
        /// Header values specific to the note. motivoEmisionCodigo and motivoEmisionDesc are
        /// independent properties, and nothing here keeps the description in step with the code.
        /// </summary>
        public class DatosNotaRemision
        {
            private int? mMotivoEmisionCodigo;
            private int? mResponsableEmisionCodigo;
            private string mMotivoEmisionDesc;
            private int? mKmsEstimadosRecorrido;
            /// <summary>
            /// Date kept as a string. No parsing or format check happens in this class, so the text
            /// is serialized exactly as assigned.
            /// </summary>
            private string mFechaFuturaEmisionFactura;

            public int? motivoEmisionCodigo { get => mMotivoEmisionCodigo; set => mMotivoEmisionCodigo = value; }
            public int? responsableEmisionCodigo { get => mResponsableEmisionCodigo; set => mResponsableEmisionCodigo = value; }
            public string motivoEmisionDesc { get => mMotivoEmisionDesc; set => mMotivoEmisionDesc = value; }
            public int? kmsEstimadosRecorrido { get => mKmsEstimadosRecorrido; set => mKmsEstimadosRecorrido = value; }
            public string fechaFuturaEmisionFactura { get => mFechaFuturaEmisionFactura; set => mFechaFuturaEmisionFactura = value; }
        }

        /// <summary>
        /// Tolerance data with decimal? quantities, so fractional values such as 2.5 pass through
        /// unchanged. cantidadQuiebraMerma and porcentajeQuiebraMerma are stored separately, and
        /// neither is derived from the other.
        /// </summary>
        public class DatosToleranciaMercaderia
        {
            private int? mCodigoRelevancia;
            private decimal? mCantidadQuiebraMerma;
            private decimal? mPorcentajeQuiebraMerma;
            private string mCdcAnticipo;

            public int? codigoRelevancia { get => mCodigoRelevancia; set => mCodigoRelevancia = value; }
            public decimal? cantidadQuiebraMerma { get => mCantidadQuiebraMerma; set => mCantidadQuiebraMerma = value; }
            public decimal? porcentajeQuiebraMerma { get => mPorcentajeQuiebraMerma; set => mPorcentajeQuiebraMerma = value; }
            public string cdcAnticipo { get => mCdcAnticipo; set => mCdcAnticipo = value; }
        }

        /// <summary>
        /// Carrier data. naturaleza and tipoDocumentoCodigo are nullable codes, and ruc and
        /// numeroDocumento exist side by side with nothing here choosing between them.
        /// </summary>
        public class DatosTransportista
        {
            private int? mNaturaleza;
            private string mNombreRazonSocial;
            private string mRuc;
            private int? mTipoDocumentoCodigo;
            private string mNumeroDocumento;
            private string mPaisCodigo;
            private string mDomicioFiscal;
            /// <summary>
            /// Driver and agent are nested objects that start null. Setting a property of
            /// datosChofer on a fresh instance needs a DatosChofer assigned first, or it throws
            /// NullReferenceException.
            /// </summary>
            private DatosChofer mDatosChofer;
            private DatosAgente mDatosAgente;

            public int? naturaleza { get => mNaturaleza; set => mNaturaleza = value; }
            public string nombreRazonSocial { get => mNombreRazonSocial; set => mNombreRazonSocial = value; }
            public string ruc { get => mRuc; set => mRuc = value; }
            public int? tipoDocumentoCodigo { get => mTipoDocumentoCodigo; set => mTipoDocumentoCodigo = value; }
            public string numeroDocumento { get => mNumeroDocumento; set => mNumeroDocumento = value; }
            public string paisCodigo { get => mPaisCodigo; set => mPaisCodigo = value; }
            public string domicioFiscal { get => mDomicioFiscal; set => mDomicioFiscal = value; }
            public DatosChofer datosChofer { get => mDatosChofer; set => mDatosChofer = value; }
            public DatosAgente datosAgente { get => mDatosAgente; set => mDatosAgente = value; }
        }

        /// <summary>
        /// Transport terms. The three codes are nullable ints while the estimated dates are
        /// strings, so no ordering between start and end is enforced.
        /// </summary>
        public class DatosTrasporteMercaderias
        {
            private int? mModalidadTransporteCodigo;
            private int? mResponsableCostoFlete;
            private int? mTipoTransporteCodigo;
            private string mCondicionNegacion;
            private string mNumeroManifiesto;
            private string mNumeroDespachoImportacion;
            /// <summary>
            /// Both estimated dates are written as given. For example, an end date earlier than the
            /// start date is stored and serialized without complaint.
            /// </summary>
            private string mFechaEstimadaInicioTraslado;
            private string mFechaEstimadaFinTraslado;
            private string mPaisDestinoCodigo;

            public int? modalidadTransporteCodigo { get => mModalidadTransporteCodigo; set => mModalidadTransporteCodigo = value; }
            public int? responsableCostoFlete { get => mResponsableCostoFlete; set => mResponsableCostoFlete = value; }
            public int? tipoTransporteCodigo { get => mTipoTransporteCodigo; set => mTipoTransporteCodigo = value; }
            public string condicionNegacion { get => mCondicionNegacion; set => mCondicionNegacion = value; }
            public string numeroManifiesto { get => mNumeroManifiesto; set => mNumeroManifiesto = value; }
            public string numeroDespachoImportacion { get => mNumeroDespachoImportacion; set => mNumeroDespachoImportacion = value; }
            public string fechaEstimadaInicioTraslado { get => mFechaEstimadaInicioTraslado; set => mFechaEstimadaInicioTraslado = value; }
            public string fechaEstimadaFinTraslado { get => mFechaEstimadaFinTraslado; set => mFechaEstimadaFinTraslado = value; }
            public string paisDestinoCodigo { get => mPaisDestinoCodigo; set => mPaisDestinoCodigo = value; }
        }

        /// <summary>
        /// One vehicle entry. numeroMatricula and numeroVuelo are both present, and the type does
        /// not require either one or check that it fits tipoVehiculo.
        /// </summary>
        public class DatosVehiculoTrasladoMercaderia
        {
            private string mMarca;
            /// <summary>
            /// Nullable code, so a vehicle entry can omit its identification type while still
            /// carrying numeroIdentificacion.
            /// </summary>
            private int? mTipoIdentificacionVehiculoCodigo;
            private string mTipoVehiculo;
            private string mNumeroIdentificacion;
            private string mDatosAdicionales;
            private string mNumeroMatricula;
            private string mNumeroVuelo;

            public string marca { get => mMarca; set => mMarca = value; }
            public int? tipoIdentificacionVehiculoCodigo { get => mTipoIdentificacionVehiculoCodigo; set => mTipoIdentificacionVehiculoCodigo = value; }
            public string tipoVehiculo { get => mTipoVehiculo; set => mTipoVehiculo = value; }
            public string numeroIdentificacion { get => mNumeroIdentificacion; set => mNumeroIdentificacion = value; }
            public string datosAdicionales { get => mDatosAdicionales; set => mDatosAdicionales = value; }
            public string numeroMatricula { get => mNumeroMatricula; set => mNumeroMatricula = value; }
            public string numeroVuelo { get => mNumeroVuelo; set => mNumeroVuelo = value; }
        }

        /// <summary>
        /// Two string properties under the names given. Both map to JSON by property name, so under
        /// default naming esse_9 keeps its underscore in the key.
        /// </summary>
        public class InfoAdcional
        {
            private string mEiusmod24a;
            private string mEsse9;

            public string eiusmod24a { get => mEiusmod24a; set => mEiusmod24a = value; }
            public string esse_9 { get => mEsse9; set => mEsse9 = value; }
        }
    }
}
