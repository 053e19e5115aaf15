/*
 * Sends two kinds of SOAP request to the web service at Url, posting hand-built envelopes through
 * RestSharp: an anularRequest carrying a cdc and a motivo, and a procesarLotePorFacturaRequest
 * wrapping a movement's stored XML. Both public methods follow the same sequence. They return
 * false unless sentVentas.EsMolinos() holds, build the envelope, and post it with TLS 1.2 and the
 * configured timeout. On a successful response they parse the body and check for ns2:mensajeError
 * before reading any result node. Failures are written through funcion's logging methods and
 * reported with a MessageBox, so callers must run where dialogs can be shown.
 */
using System;
using System.Xml;
using System.Net;
using Funcion;
using RestSharp;
using System.Threading;
using SentVentas;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace JalreNix
{
    /// <summary>
    /// Each instance keeps its own log text and helper objects; a new RestClient is built from the
    /// current Url on every call, so changing Url takes effect on the next request.
    /// </summary>
    public class Ws
    {
        public string Url { get; set; }

        private int intentos = 1;
        /// <summary>
        /// Trace text built up by Addlog; it is only appended to in this class, never cleared.
        /// </summary>
        private String log = "";
        private Funcion.Funcion funcion = new Funcion.Funcion();
        private Funcion.Sistema funcion2 = new Funcion.Sistema();
        private Ventas sentVentas = new Ventas();
        private int maxIntentos = 1;


        /// <summary>
        /// The url is stored as given, with no check; it is only used when a request is sent.
        /// </summary>
        public Ws(string url)
        {

            Url = url;

        }


        /**
         * Anulacion
         **/

        public Boolean Anular(Int64 codigo, string cdc, string motivo, Int16 codEmpresa, Int16 codtipomov)
        {
            // Returns false before any logging or network call when EsMolinos() is false;
            // otherwise the result is what funcion.Mensaje makes of ns2:ok, or false on an
            // unparsable body or a reported ns2:mensajeError.
            if (!sentVentas.EsMolinos())
            {
                return false;
            }

            Addlog("-----Metodo Anular / CodMovimiento = " + codigo + "-----");

            Addlog("--Armando cuerpo de consulta");
            // SecurityElement.Escape turns XML special characters in the free-text motivo into
            // entities, e.g. a & b becomes a &amp; b, keeping the envelope well formed; cdc is
            // inserted as it stands.
            var body = " <soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" > " +
                       "<soapenv:Header/>     <soapenv:Body>         <anularRequest xmlns=\"http://ws.efactura.isaltda.py/\">" +
                       "                    <cdc>" + cdc + "</cdc>" +
                       "                    <motivo>" + System.Security.SecurityElement.Escape(motivo) + "</motivo>" +
                       "        </anularRequest>     </soapenv:Body> </soapenv:Envelope>";


            Addlog("+Armado");

            Addlog("+Armado");

            Addlog("--Creando cliente y peticion para conectar con la Web Service");
            var client = new RestClient(this.Url);
            // The timeout comes from Configuracion.tiempoespera, and at most one redirect is
            // followed.
            client.Timeout = Configuracion.tiempoespera;
            var request = new RestRequest(Method.POST);
            client.FollowRedirects = true;
            client.MaxRedirects = 1;
            request.AddHeader("Content-Type", "text/xml; charset=utf-8");
            // The envelope is sent raw as the request body with the text/xml content type, not as
            // a form field.
            request.AddParameter("text/xml; charset=utf-8", body, ParameterType.RequestBody);

            // This ServicePointManager setting is process-wide and must be in place before Execute
            // so this call's handshake uses TLS 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            Addlog("+Creado");

            Addlog("--Enviando peticion");
            // Execute blocks until a response or the timeout; RestSharp reports transport failures
            // in the response instead of throwing.
            IRestResponse response = client.Execute(request);



            Addlog("+Respuesta recibida, estado <<" + response.StatusCode + ">>");

            // Stays empty unless the success branch loads the body, so the failure branch works
            // against an empty document.
            XmlDocument responseXml = new XmlDocument();



            // IsSuccessful requires a completed transfer with a 2xx status; anything else,
            // including a 500, takes the else branch.
            if (response.IsSuccessful)
            {
                Addlog("+La respuesta fue exitosa");



                Addlog("--Cargando XML");

                // A body that is not well-formed XML ends the call with false, traced only by
                // Addlog, with no InsertarLog entry and no dialog.
                try { responseXml.LoadXml(response.Content); }
                catch (Exception ex)
                {

                    Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> ");

                    return false;
                }

                Addlog("+XML de respuesta cargado correctamente");
                Addlog("-<Webservice Response Status = " + response.ResponseStatus + ">-");


                // A successful HTTP response can still carry ns2:mensajeError; its presence is
                // treated as failure, and ns2:ok is read only when it is absent.
                if (funcion.ExistNode(responseXml, "ns2:mensajeError"))

                {

                    Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(responseXml, "ns2:mensajeError") + ">");

                    // The suffixes "1", " 2" and " 3" on the logged text tell apart which branch
                    // wrote the entry.
                    funcion.InsertarLog(funcion.GetValue(responseXml, "ns2:mensajeError") + "1", codigo, codtipomov);

                    MessageBox.Show("Error: Inconvenientes con el proceso Favor Comuniquese con su Administrador", "Anulacion Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return false;
                }
                else
                {
                    Addlog("--Consulta Finalizada");


                    // RecuperarOK2 passes the ns2:ok text unquoted, or the word NULL when the node
                    // is missing, and funcion.Mensaje decides the returned Boolean.
                    return funcion.Mensaje(RecuperarOK2(responseXml), codigo, codtipomov);
                }
            }
            else
            {
                try
                {
                    String content;
                    try { content = response.Content; } catch (Exception e) { content = ""; }
                    // responseXml is empty at this point, so the mensajeError lookup runs against
                    // an empty document; the useful part of the entry is RestSharp's ErrorMessage.
                    funcion.InsertarLog(response.ErrorMessage + Environment.NewLine + funcion.GetValue(responseXml, "ns2:mensajeError") + " 2", codigo, codtipomov);

                    // False is returned when the dialog result is OK; the final return true is
                    // reached only for any other result.
                    if (MessageBox.Show("Inconvenientes con el proceso Favor Comuniquese con su Administrador", "Anulacion Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) == DialogResult.OK)
                    {
                        return false;
                    }
                }
                catch (Exception e1)
                {
                    // If the logging or dialog above throws, the dialog is shown again and the
                    // status code with the sent body is logged under " 3".
                    if (MessageBox.Show("Inconvenientes con el proceso Favor Comuniquese con su Administrador", "Anulacion Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) == DialogResult.OK)
                    {
                        funcion.InsertarLog(response.StatusCode + Environment.NewLine + body + " 3", codigo, codtipomov);
                        return false;
                    }
                }

                return true;
            }
        }




        /// <summary>
        /// No await appears, so the method runs synchronously on the caller's thread and returns an
        /// already completed Task. It returns true after the result is stored and
        /// EnviarComprobanteElectronico is called, and false in most failure cases.
        /// </summary>
        public async Task<Boolean> ProcesarLotePorFactura(Int64 codigo, string Formato_kuDE, Int16 codEmpresa, Int16 codtipomov)
        {
            try
            {
                if (!sentVentas.EsMolinos())
                {
                    return false;
                }

                // rde is inserted into the envelope as raw XML, so it must already be the fragment
                // the service expects; the string "0" is the only value treated as not available.
                string rde = sentVentas.TraerXMLmovimiento(codtipomov, codigo);

                if (rde.Equals("0"))
                {
                    Addlog("Venta no enviada");
                    return false;
                }

                Addlog("-----Metodo ProcesarLotePorFactura / CodMovimiento = " + codigo + "-----");
                Addlog("--Armando cuerpo de consulta");
                // The processing parameters ask the service to return the kuDE and the signed XML,
                // which the success branch reads back; Formato_kuDE is inserted unescaped as the
                // template name.
                var body = "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" > " +
                           "<soapenv:Header/>     <soapenv:Body>         <procesarLotePorFacturaRequest xmlns=\"http://ws.efactura.isaltda.py/\">" +
                           "             <procesarDocumento>" +
                            rde +
                          
                           " \t\t\t\t<parametrosProcesamiento>" +
                           "                     <retornarKuDE>true</retornarKuDE>" +
                           "                     <retornarXmlFirmado>true</retornarXmlFirmado>" +
                           "                     <templateKuDE>" + Formato_kuDE + "</templateKuDE>" +
                           "                     <forzarReingreso>false</forzarReingreso>" +
                           "                     <notificarMail>true</notificarMail>" +
                           "                     <validarCalculos>false</validarCalculos>" +
                           "                 </parametrosProcesamiento>" +
                           "             </procesarDocumento>" +
                           "         </procesarLotePorFacturaRequest>" +
                           "     </soapenv:Body> </soapenv:Envelope>";

                Addlog("+Armado");

                Addlog("--Creando cliente y peticion para conectar con la Web Service");
                var client = new RestClient(this.Url);
                client.Timeout = Configuracion.tiempoespera;
                var request = new RestRequest(Method.POST);
                client.FollowRedirects = true;
                client.MaxRedirects = 1;
                request.AddHeader("Content-Type", "text/xml; charset=utf-8");
                request.AddParameter("text/xml; charset=utf-8", body, ParameterType.RequestBody);

                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                Addlog("+Creado");
                
                Addlog("--Enviando peticion");
                IRestResponse response = client.Execute(request);
                
                Addlog("+Respuesta recibida, estado <<" + response.StatusCode + ">>");

                XmlDocument responseXml = new XmlDocument();

                if (response.IsSuccessful)
                {
                    Addlog("+La respuesta fue exitosa");
                                    
                    Addlog("--Cargando XML");

                    try { responseXml.LoadXml(response.Content); }
                    catch (Exception ex)
                    {

                        Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> ");

                        return false;
                    }

                    Addlog("+XML de respuesta cargado correctamente");
                    Addlog("-<Webservice Response Status = " + response.ResponseStatus + ">-");


                    if (funcion.ExistNode(responseXml, "ns2:mensajeError"))

                    {
                        
                        Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(responseXml, "ns2:mensajeError") + ">");

                        // The error text, the sent body and the raw response all go to
                        // InsertarLogEspecial, and the dialog tells the user to resend from the
                        // REENVIAR button.
                        funcion.InsertarLogEspecial(funcion.GetValue(responseXml, "ns2:mensajeError"), body, response.Content, codigo, codtipomov);

                        MessageBox.Show("Error en comunicacion con la SET para el envio\nPara volver a Reenviar el Comprobante Electronico\nRealice desde el BOTON REENVIAR", "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        return false;
                    }
                    else
                    {
                        Addlog("--Recuperando XML Firmado");
                        string XmlFirmado = RecuperarXMLFirmado(responseXml);
                        Addlog("+Recuperado");

                        // This matches only when the ns2:xmlFirmado node was absent, because a
                        // value that is present always comes back wrapped in quotes. The invalid
                        // response gets logged and nothing is stored or sent.
                        if (XmlFirmado.Equals("NULL"))
                        {
                            Addlog("-Respuesta Inválida");
                            funcion.InsertarLogEspecial("Respuesta Inválida", body, response.Content, codigo, codtipomov);
                            return false;
                        }

                        Addlog("--Insertando KuDe, CDC, ID y XmlFirmado en la cabecera");
                        // Every value passes through LiteralSql, so each arrives as a quoted
                        // literal or the bare word NULL; the signed XML is checked first because
                        // nothing is stored without it.
                        funcion.InsertarKuDE(RecuperarKude(responseXml), XmlFirmado, RecuperarID(responseXml), RecuperarOK(responseXml), codigo, codtipomov);

                        Addlog("+Insertado");

                        // Called only on the success branch, after InsertarKuDE returns;
                        // AppPath(false) supplies the path argument.
                        this.sentVentas.EnviarComprobanteElectronico(codigo, funcion2.AppPath(false), 1, codtipomov);

                        XmlFirmado = "";
                    }
                }
                else
                {
      
                    // A 500 gets a labelled entry with the status and ErrorMessage, while any
                    // other failure logs ErrorMessage alone; both keep the sent body and raw
                    // response.
                    if (response.StatusCode != HttpStatusCode.InternalServerError)
                    {
                        funcion.InsertarLogEspecial(response.ErrorMessage, body, response.Content, codigo, codtipomov);
                    }
                    else
                    {
                        funcion.InsertarLogEspecial("Internal Server Error" + Environment.NewLine + response.StatusCode + Environment.NewLine + response.ErrorMessage, body, response.Content, codigo, codtipomov);

                    }

                    try
                    {
                        String content;
                        try { content = response.Content; } catch (Exception e) { content = ""; }


                        // A second, shorter entry goes through InsertarLog with the error message
                        // and the response text read above.
                        funcion.InsertarLog(response.ErrorMessage + Environment.NewLine + content, codigo, codtipomov);

                        if (MessageBox.Show("Error en comunicacion con la SET para el envio\nPara volver a Reenviar el Comprobante Electronico\nRealice desde el BOTON REENVIAR", "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)== DialogResult.OK)
                        return false;
                    }
                    catch (Exception e1)
                    {

                        // If that logging or dialog throws, the status and the full body are
                        // logged and also shown in the dialog itself.
                        funcion.InsertarLog(response.StatusCode + Environment.NewLine + body, codigo, codtipomov);

                        if (MessageBox.Show(response.StatusCode + Environment.NewLine + body, "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) == DialogResult.OK)
                        {
                            return false;
                        }
                    }
                }

                // Reached after a stored and sent result, or when a failure dialog returns a
                // result other than OK.
                return true;
            }
            catch (Exception e1)
            {
                // Any exception from the steps above, including from sentVentas or funcion calls,
                // ends here, and both paths return false.
                if (MessageBox.Show("Error en comunicacion con la SET para el envio\nPara volver a Reenviar el Comprobante Electronico\nRealice desde el BOTON REENVIAR", "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) == DialogResult.OK)
                {
                    return false;
                }

                return false;
            }
        }




        /// <summary>
        /// The Recuperar helpers each read one ns2 node through funcion.GetValue; this one and the
        /// next three wrap the value with LiteralSql.
        /// </summary>
        private String RecuperarKude(XmlDocument xml)
        {
            Addlog("--Recuperando...(kuDE)");
            return LiteralSql(funcion.GetValue(xml, "ns2:kuDE"));
        }

        private String RecuperarXMLFirmado(XmlDocument xml)
        {
            Addlog("--Recuperando...");
            return LiteralSql(funcion.GetValue(xml, "ns2:xmlFirmado"));
        }

        private String RecuperarID(XmlDocument xml)
        {
            Addlog("--Recuperando...(ID)");
            return LiteralSql(funcion.GetValue(xml, "ns2:id"));
        }

        private String RecuperarOK(XmlDocument xml)
        {
            Addlog("--Recuperando...(ok)");
            return LiteralSql(funcion.GetValue(xml, "ns2:ok"));
        }

        /// <summary>
        /// A null value becomes the bare word NULL; otherwise single quotes are doubled and the
        /// result is wrapped in quotes, e.g. d'a becomes 'd''a'.
        /// </summary>
        private static String LiteralSql(string valor)
        {
            if (valor == null)
            {
                return "NULL";
            }
            return "'" + valor.Replace("'", "''") + "'";
        }

        private String RecuperarOK2(XmlDocument xml)
        {
            Addlog("--Recuperando...(ok)");
            // Unlike RecuperarOK, the value is returned without quotes or escaping, and a missing
            // node gives the word NULL; GetValue is called twice on the same node.
            return funcion.GetValue(xml, "ns2:ok") != null ? ("" + funcion.GetValue(xml, "ns2:ok") + "") : ("NULL");
        }

        /// <summary>
        /// Every trace line goes both to the in-memory log and to standard output, in call order.
        /// </summary>
        private void Addlog(String linea)
        {
            log += linea + Environment.NewLine;
            Console.WriteLine(linea);
        }
    }
}
