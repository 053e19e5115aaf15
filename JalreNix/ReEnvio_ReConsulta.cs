using System;
using System.Net;
using System.Xml;
using RestSharp;

namespace JalreNix
{
    /// <summary>
    /// Asks the invoicing web service at Url (SOAP, as Ws and RucConsulta do) for the state of a
    /// document already sent: by its number (establishment, point of issue, timbrado, number and
    /// kind: 1 invoice, 4 self-invoice, 5 credit note, 7 remission) or by its CDC. Each query returns
    /// a new ReEnvio_ReConsulta holding the reply: Resultado "1" and ExisteComprobante "1" when the
    /// service knows the document, with its processing state (EstadoProceso), its cancellation state
    /// (Estado), the kuDE, the id, the CDC, the signed XML and the processing date as the service
    /// sends them. A service that is down, refuses the request or reports an error gives Resultado
    /// "0" and ExisteComprobante "0", with the other values empty.
    /// </summary>
    public class ReEnvio_ReConsulta
    {
        private string log = "";
        private Funcion.Funcion funcion = new Funcion.Funcion();

        public ReEnvio_ReConsulta(string url)
        {
            Url = url;
            Resultado = "0";
            ExisteComprobante = "0";
            ID_ELECTRONICA = "0";
            Estado = EstadoProceso = FechaProceso = KUDE = CDC = XML_FIRMADO = "";
        }

        public string Url { get; set; }
        public string Resultado { get; set; }
        public string ExisteComprobante { get; set; }
        public string Estado { get; set; }
        public string EstadoProceso { get; set; }
        public string FechaProceso { get; set; }
        public string KUDE { get; set; }
        public string ID_ELECTRONICA { get; set; }
        public string CDC { get; set; }
        public string XML_FIRMADO { get; set; }

        public ReEnvio_ReConsulta ConsultaEstadoFactura(string establecimiento, string puntoExpedicion, string timbrado, string numero, int tipoDocumento)
        {
            Addlog("-----Metodo ConsultaEstadoFactura / Comprobante = " + establecimiento + "-" + puntoExpedicion + "-" + numero + "-----");
            return Consultar("<consultaEstadoFacturaRequest xmlns=\"http://ws.efactura.isaltda.py/\">" +
                             "<establecimiento>" + Texto(establecimiento) + "</establecimiento>" +
                             "<puntoExpedicion>" + Texto(puntoExpedicion) + "</puntoExpedicion>" +
                             "<timbrado>" + Texto(timbrado) + "</timbrado>" +
                             "<numero>" + Texto(numero) + "</numero>" +
                             "<tipoDocumento>" + tipoDocumento + "</tipoDocumento>" +
                             "</consultaEstadoFacturaRequest>");
        }

        /// <summary>formatoKuDE names the kuDE's template, as ProcesarLotePorFactura sends it; "" for the service's own.</summary>
        public ReEnvio_ReConsulta ConsultaFacturaXCdc(string cdc, string formatoKuDE)
        {
            Addlog("-----Metodo ConsultaFacturaXCdc / CDC = " + cdc + "-----");
            return Consultar("<consultaFacturaXCdcRequest xmlns=\"http://ws.efactura.isaltda.py/\">" +
                             "<cdc>" + Texto(cdc) + "</cdc>" +
                             "<templateKuDE>" + Texto(formatoKuDE) + "</templateKuDE>" +
                             "</consultaFacturaXCdcRequest>");
        }

        /// <summary>
        /// Returns the dCarQR value of the signed document, or "" when it has none.
        /// </summary>
        public string Necesito(XmlDocument nodo1)
        {
            return funcion.NodoQR(nodo1, "dCarQR") ?? "";
        }

        private ReEnvio_ReConsulta Consultar(string peticion)
        {
            var respuesta = new ReEnvio_ReConsulta(Url);
            if (string.IsNullOrEmpty(Url))
            {
                Addlog("-No existe el enlace en BD");
                return respuesta;
            }
            string body = "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\"><soapenv:Header/><soapenv:Body>" +
                          peticion + "</soapenv:Body></soapenv:Envelope>";
            var client = new RestClient(Url) { Timeout = Configuracion.tiempoespera, FollowRedirects = true, MaxRedirects = 1 };
            var request = new RestRequest(Method.POST);
            request.AddHeader("Content-Type", "text/xml; charset=utf-8");
            request.AddParameter("text/xml; charset=utf-8", body, ParameterType.RequestBody);
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            Addlog("--Enviando peticion");
            IRestResponse response = client.Execute(request);
            Addlog("+Respuesta recibida, estado <<" + response.StatusCode + ">>");
            if (!response.IsSuccessful)
                return respuesta;
            XmlDocument xml = new XmlDocument();
            try { xml.LoadXml(response.Content); }
            catch (Exception ex)
            {
                Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> ");
                return respuesta;
            }
            if (funcion.ExistNode(xml, "ns2:mensajeError"))
            {
                Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(xml, "ns2:mensajeError") + ">");
                return respuesta;
            }
            respuesta.Resultado = funcion.GetValue(xml, "ns2:resultado") ?? "1";
            respuesta.ExisteComprobante = funcion.GetValue(xml, "ns2:existeComprobante") ?? "1";
            respuesta.Estado = funcion.GetValue(xml, "ns2:estado") ?? "";
            respuesta.EstadoProceso = funcion.GetValue(xml, "ns2:estadoProceso") ?? "";
            respuesta.FechaProceso = funcion.GetValue(xml, "ns2:fechaProceso") ?? "";
            respuesta.KUDE = funcion.GetValue(xml, "ns2:kuDE") ?? "";
            respuesta.ID_ELECTRONICA = funcion.GetValue(xml, "ns2:id") ?? "0";
            respuesta.CDC = funcion.GetValue(xml, "ns2:cdc") ?? "";
            respuesta.XML_FIRMADO = funcion.GetValue(xml, "ns2:xmlFirmado") ?? "";
            Addlog("--Consulta Finalizada, estado " + respuesta.EstadoProceso);
            return respuesta;
        }

        private static string Texto(string valor)
        {
            return System.Security.SecurityElement.Escape(valor ?? "");
        }

        private void Addlog(string linea)
        {
            log += linea + Environment.NewLine;
            Console.WriteLine(linea);
        }
    }
}
