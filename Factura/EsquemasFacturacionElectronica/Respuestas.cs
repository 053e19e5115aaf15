using System.Collections.Generic;

namespace EsquemasFacturacionElectronica
{
    /// <summary>
    /// Reply to one document sent synchronously: its cdc, the XML the service generated and
    /// signed (deGenerado) and the tax authority's state.
    /// </summary>
    public class DocumentoElectronicoResponse
    {
        public class OK201
        {
            public string cdc { get; set; }
            public long operationId { get; set; }
            public string deGenerado { get; set; }
            public string estado { get; set; }
            public RespuestaProcesamiento respuestaProcesamiento { get; set; }
        }

        public class RespuestaProcesamiento
        {
            public string estadoSet { get; set; }
            public string mensajeSet { get; set; }
        }
    }

    /// <summary>
    /// Reply to a batch sent asynchronously: the documents refused at once (errores), the batch's
    /// state and, when the authority took it, the protocol number to ask for its result.
    /// </summary>
    public class DocmentoElectronicoAsincronoResponse
    {
        public class OK201
        {
            public string estado { get; set; }
            public List<Errore> errores { get; set; }
            public List<Resultado> resultados { get; set; }
            public DatosProcesamientoLote datosProcesamientoLote { get; set; }
        }

        public class Errore
        {
            public string nroEstablecimiento { get; set; }
            public string puntodeExpedicion { get; set; }
            public string nroDocumento { get; set; }
            public string numeroSerie { get; set; }
            public string descripcion { get; set; }
        }

        public class Resultado
        {
            public string cdc { get; set; }
            public string deGenerado { get; set; }
        }

        public class DatosProcesamientoLote
        {
            public string numeroProtocoloAutorizacion { get; set; }
        }
    }

    /// <summary>
    /// Reply to the query of a batch by its protocol number: one entry a document, with the
    /// authority's state and messages.
    /// </summary>
    public class ConsultaDocumentoElectronico
    {
        public class OK201
        {
            public List<RespuestaProcesamiento> respuestaProcesamiento { get; set; }
        }

        public class RespuestaProcesamiento
        {
            public string cdc { get; set; }
            public string estadoSet { get; set; }
            public List<Resultado> resultados { get; set; }
        }

        public class Resultado
        {
            public string mensajeSet { get; set; }
        }
    }
}
