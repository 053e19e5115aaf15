/*
 * Plain data shapes for electronic-invoicing exchanges: an error body, a Ruc lookup result, a
 * base64 document, a CDC status query, a nomination, and request and response bodies for issuer
 * and receiver events. No member holds logic. Every property is an auto-property with a public
 * getter and setter, so instances start with null references and zero or null values until a
 * caller or a name-based mapper fills them. EventosEmisor and EventosReceptor each declare their
 * own ProcesamientoAgendado, RespuestaProcesamientoEvento, ResultadoProcesamiento and Response, so
 * the two sets are distinct types even though their members match.
 */
using System;
using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    /// <summary>
    /// Holds four string fields only. Nothing here ties it to a status code, so the caller decides
    /// when a response body is read into it.
    /// </summary>
    public class BadRequest400
    {
        public string code { get; set; }
        public string message { get; set; }
        public string type { get; set; }
        public string userMesagge { get; set; }
    }

    /// <summary>
    /// Serves only as a container: its nested classes are reached as EsquemasVarios.Ruc,
    /// EsquemasVarios.EventosEmisor.Response and so on.
    /// </summary>
    public class EsquemasVarios
    {
        /// <summary>
        /// codRpta and msgRpta are kept as text, so "01" and "1" stay distinct values.
        /// </summary>
        public class Ruc
        {
            public string ruc { get; set; }
            public string razonSocial { get; set; }
            public string estado { get; set; }
            /// <summary>
            /// Being nullable, it has three states: true, false, or null when the value was never
            /// set.
            /// </summary>
            public bool? facturadorElectronico { get; set; }
            public string msgRpta { get; set; }
            public string codRpta { get; set; }
        }

        public class kuDE
        {
            /// <summary>
            /// Holds the document as base64 text, which a caller decodes, for example with
            /// Convert.FromBase64String, before using the bytes.
            /// </summary>
            public string kudeBase64 { get; set; }
        }
        /// <summary>
        /// Every value-type member is nullable (int?, DateTime?, decimal?, long?), so a missing
        /// field reads as null rather than 0 or DateTime.MinValue.
        /// </summary>
        public class ConsultaCDC
        {
            public string id { get; set; }
            public string emisorId { get; set; }
            public int? tipoDocumentoCod { get; set; }
            public string tipoDocumentoDesc { get; set; }
            public string cdc { get; set; }
            public string protocoloAutorizacion { get; set; }
            public string estadoFactura { get; set; }
            public DateTime? fecha { get; set; }
            public DateTime? fechaVerificacion { get; set; }
            public string rucReceptor { get; set; }
            public string razonSocialRepector { get; set; }
            public string nroDocumento { get; set; }
            public decimal? monto { get; set; }
            /// <summary>
            /// Carries the document as a plain string; this class does not parse it.
            /// </summary>
            public string xml { get; set; }
            public long? operationId { get; set; }
            public string emailEnvioDe { get; set; }
            public string emailEstadoEnvio { get; set; }
            public string mensaje { get; set; }
        }

        /// <summary>
        /// Its receiver fields largely mirror Factura.DatosReceptor, with some differences: it adds
        /// celularReceptor, names the client code codigoCliente instead of codCliente, and has no
        /// tipoContribuyenteReceptorDesc or envioEmailDireccion. Copying between the two therefore
        /// needs explicit mapping.
        /// </summary>
        public class Nominaciones
        {
            public int? idEvento { get; set; }
            public string cdc { get; set; }
            public string motivo { get; set; }
            public int? naturalezaReceptorCodigo { get; set; }
            public int? tipoOperacionCodigo { get; set; }
            public string paisReceptorCodigo { get; set; }
            public int? tipoContribuyenteReceptor { get; set; }
            public string rucReceptor { get; set; }
            public int? tipoDocumentoReceptorCodigo { get; set; }
            public string numeroDocumentoReceptor { get; set; }
            public string razonSocialReceptor { get; set; }
            public string nombreFantasiaReceptor { get; set; }
            public string direccionReceptor { get; set; }
            public int? numeroCasa { get; set; }
            public int? codigoDepartamento { get; set; }
            public int? codigoDistrito { get; set; }
            public int? codigoCiudad { get; set; }
            public string telefonoReceptor { get; set; }
            public string celularReceptor { get; set; }
            public string mailReceptor { get; set; }
            public string codigoCliente { get; set; }
        }

        public class EventosEmisor
        {
            /// <summary>
            /// Unlike the nullable members elsewhere, numeroTimbrado, tipoDocumentoCodigo and
            /// idEvento are plain int. An unset one is 0, not null, and cannot be told apart from
            /// an explicit 0.
            /// </summary>
            public class InutilizacionNroDeDataList
            {
                public int numeroTimbrado { get; set; }
                /// <summary>
                /// establecimiento, puntoExpedicion and the range bounds are strings, so a value
                /// such as "001" keeps its leading zeros. DatosTimbrado, by contrast, stores
                /// establecimientoCodigo as int? and would hold 1.
                /// </summary>
                public string establecimiento { get; set; }
                public string puntoExpedicion { get; set; }
                public string inicioRango { get; set; }
                public string finRango { get; set; }
                public string motivo { get; set; }
                public int tipoDocumentoCodigo { get; set; }
                public int idEvento { get; set; }
            }

            public class InutilizacionRequest
            {
                /// <summary>
                /// A null list and an empty list are different states; enumerating a null one
                /// throws NullReferenceException.
                /// </summary>
                public List<InutilizacionNroDeDataList> inutilizacionNroDeDataList { get; set; }
            }

            /// <summary>
            /// Identifies one document by cdc. idEvento is a plain int, so it is 0 when not set.
            /// </summary>
            public class CancelacionDataList
            {
                public string cdc { get; set; }
                public int idEvento { get; set; }
                public string motivo { get; set; }
            }

            public class CancelacionRequest
            {
                public List<CancelacionDataList> cancelacionDataList { get; set; }
            }

            /// <summary>
            /// fechaEstimadaProcesamiento is a non-nullable DateTime, so an unset value is
            /// DateTime.MinValue rather than null.
            /// </summary>
            public class ProcesamientoAgendado
            {
                public string tipo { get; set; }
                public DateTime fechaEstimadaProcesamiento { get; set; }
            }

            public class RespuestaProcesamientoEvento
            {
                public List<ResultadoProcesamiento> resultadoProcesamiento { get; set; }
            }

            public class ResultadoProcesamiento
            {
                public string estado { get; set; }
                public string codigo { get; set; }
                public string codigoSet { get; set; }
                public string mensaje { get; set; }
                /// <summary>
                /// idEvento is a string here while the request types carry it as int. Matching a
                /// result to its request therefore needs a conversion such as int.TryParse or
                /// ToString.
                /// </summary>
                public string idEvento { get; set; }
                public string protocoloAutorizacion { get; set; }
            }

            /// <summary>
            /// respuestaProcesamientoEvento and procesamientoAgendado are both optional references,
            /// and nothing here requires exactly one of them, so a reader has to null-check each.
            /// </summary>
            public class Response
            {
                public List<string> xmlList { get; set; }
                public DateTime fechaProceso { get; set; }
                public RespuestaProcesamientoEvento respuestaProcesamientoEvento { get; set; }
                public string tipoEnvio { get; set; }
                public ProcesamientoAgendado procesamientoAgendado { get; set; }
            }
        }

        /// <summary>
        /// Its ProcesamientoAgendado, RespuestaProcesamientoEvento, ResultadoProcesamiento and
        /// Response repeat the EventosEmisor members but are separate types. An
        /// EventosEmisor.Response cannot be assigned to an EventosReceptor.Response without
        /// copying.
        /// </summary>
        public class EventosReceptor
        {
            public class NotificacionRecepcion
            {
                public int idEvento { get; set; }
                public string cdc { get; set; }
                /// <summary>
                /// fechaEmision and fechaRecepcion are non-nullable, so an unset value is
                /// DateTime.MinValue; only totalGs is nullable.
                /// </summary>
                public DateTime fechaEmision { get; set; }
                public DateTime fechaRecepcion { get; set; }
                public decimal? totalGs { get; set; }
            }

            public class Disconformidad
            {
                public int idEvento { get; set; }
                public string cdc { get; set; }
                public string motivo { get; set; }
            }

            public class Desconocimiento
            {
                public int idEvento { get; set; }
                public string cdc { get; set; }
                public DateTime fechaEmision { get; set; }
                public DateTime fechaRecepcion { get; set; }
                public string motivo { get; set; }
            }
            public class Conformidad
            {
                public int idEvento { get; set; }
                public string cdc { get; set; }
            }

            public class ConformidadParcial
            {
                public int idEvento { get; set; }
                public string cdc { get; set; }
                /// <summary>
                /// fechaEstimadaRecepcion is non-nullable and is DateTime.MinValue when not set.
                /// </summary>
                public DateTime fechaEstimadaRecepcion { get; set; }
            }

            public class ProcesamientoAgendado
            {
                public string tipo { get; set; }
                public DateTime fechaEstimadaProcesamiento { get; set; }
            }

            public class RespuestaProcesamientoEvento
            {
                public List<ResultadoProcesamiento> resultadoProcesamiento { get; set; }
            }

            public class ResultadoProcesamiento
            {
                public string estado { get; set; }
                public string codigo { get; set; }
                public string codigoSet { get; set; }
                public string mensaje { get; set; }
                public string idEvento { get; set; }
                public string protocoloAutorizacion { get; set; }
            }

            public class Response
            {
                public List<string> xmlList { get; set; }
                public DateTime fechaProceso { get; set; }
                public RespuestaProcesamientoEvento respuestaProcesamientoEvento { get; set; }
                public string tipoEnvio { get; set; }
                public ProcesamientoAgendado procesamientoAgendado { get; set; }
            }


        }
    }
}
