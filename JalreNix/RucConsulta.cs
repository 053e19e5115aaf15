/*
 * Checks a taxpayer identifier (the ruc argument) against a SOAP web service by posting a
 * hand-built XML envelope to the address in Url and reading fields out of the XML reply. The four
 * query methods repeat the same sequence: build the envelope, stop early if Url is empty, send it
 * with RestSharp, load the reply into an XmlDocument, check for ns2:mensajeError, then map
 * ns2:codigoRespuesta and ns2:descripcionEstadoRuc to a result. They differ only in what they
 * return: a bool, a name string, a status string, or a DatosRuc carrying the raw fields. Failures
 * are recorded through funcion.InsertarLogRuc, and several methods block on MessageBox dialogs.
 * Progress lines go through Addlog, and the retry counter is kept per instance, so repeated calls
 * on one object share it.
 */
using System;
using System.Data;
using System.Net;
using System.Windows.Forms;
using JalreNix;
using RestSharp;
using System.Xml;
using Funcion;

namespace JalreNix
{
    public class RucConsulta
    {
        /// <summary>
        /// Addlog appends every progress line here with a newline, and nothing in this class clears
        /// it, so it grows for the life of the instance.
        /// </summary>
        string log = "";
        /// <summary>
        /// Incremented only when the user picks Retry in ConsultarRazonSocial and never reset, so
        /// it counts retries across every call made on this instance.
        /// </summary>
        int intentos = 0;
        /// <summary>
        /// Supplies the XML lookups (ExistNode, GetValue, NodoQR) and the failure logging
        /// (InsertarLogRuc) used by every query method.
        /// </summary>
        Funcion.Funcion funcion = new Funcion.Funcion();
        Funcion.Sistema funcion2 = new Funcion.Sistema();
        /// <summary>
        /// Because intentos starts at 0 and is incremented before this comparison, a limit of 1
        /// means the first Retry already reaches it (0 becomes 1, and 1 &gt;= 1).
        /// </summary>
        int maxIntentos = 1;
        SentVentas.Ventas sentVentas = new SentVentas.Ventas();

        /// <summary>
        /// The address is only stored here. Each query compares it to "" before building a client,
        /// so an empty string makes every query log and return a sentinel without touching the
        /// network.
        /// </summary>
        public RucConsulta(string url)
        {
            Url = url;
           
        }
        public string Url { get; set; }
        #region RucConsulta
        /// <summary>
        /// Returns true only when codigoRespuesta is "EXISTE" and descripcionEstadoRuc is "ACTIVO".
        /// Every other outcome returns false, including a non-2xx response, which produces no
        /// dialog and no InsertarLogRuc entry.
        /// </summary>
        [Obsolete]
        public bool ConsultarRuc(string ruc, short codEmpresa)
        {
            Addlog("--Armando cuerpo de consulta");
            // The ruc value is concatenated into the envelope as-is, so the caller must pass text
            // that stays well-formed inside an XML element. retornarRespuestaOriginal is sent as
            // true in every request built by this class.
            string Body = " <soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ws=\"http://ws.efactura.example/\"> <soapenv:Header/>" +
                    "     <soapenv:Body>" +
                    "         <ws:consultaRucRequest>" +
                    "                     <ws:ruc>" + ruc + "</ws:ruc>" +
                    "                      <ws:retornarRespuestaOriginal>true</ws:retornarRespuestaOriginal>" +
                    "         </ws:consultaRucRequest>" +
                    "     </soapenv:Body> </soapenv:Envelope>";
            Addlog("+Armado");
            Addlog("+Armado");
            Addlog("--Creando cliente y peticion para conectar con la Web Service");
            // This check runs before the client is created, so a missing address is logged with
            // the given ruc and the method returns false without sending anything.
            if (Url == "")
            {
                funcion.InsertarLogRuc("No existe el enlace en BD", 1, ruc);
                return false;
            }
            // The timeout comes from Configuracion.tiempoespera. Redirects are followed, but at
            // most one hop.
            var cliente = new RestClient(this.Url) { Timeout = Configuracion.tiempoespera };
            var request = new RestRequest(Method.POST);
            cliente.FollowRedirects = true;
            cliente.MaxRedirects = 1;
            request.AddHeader("Content-Type", "text/xml; charset=utf-8");
            request.AddParameter("text/xml; charset=utf-8", Body, ParameterType.RequestBody);
            // ServicePointManager.SecurityProtocol is process-wide, so assigning TLS 1.2 here
            // before Execute also applies to every other connection the process opens.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            Addlog("+Creado");
            Addlog("--Enviando peticion");
            // RestSharp's Execute reports transport failures through the response object
            // (StatusCode, ErrorMessage, ResponseStatus), so the branches below test IsSuccessful
            // rather than catching exceptions.
            IRestResponse response = cliente.Execute(request);
            Addlog("+Respuesta recibida, estado <<" + response.StatusCode.ToString() + ">>");
            XmlDocument xml = new XmlDocument();
            if (response.IsSuccessful)
            {
                Addlog("+La respuesta fue exitosa");
                Addlog("--Cargando XML");
                // Content that is not well-formed XML ends the query with false after logging the
                // parser message.
                try { xml.LoadXml(response.Content); } catch (Exception ex) { Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> "); return false; }
                Addlog("+XML de respuesta cargado correctamente");
                Addlog("-<Webservice Response Status = " + response.ResponseStatus + ">-");
                // This stays empty, so each dialog below shows its fixed text followed by a blank
                // line.
                String observacion3 = "";
                // A service-side validation error takes precedence over the result fields. Its
                // text is read three times: for the log line, for InsertarLogRuc and for the
                // dialog.
                if (funcion.ExistNode(xml, "ns2:mensajeError"))
                {
                    Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(xml, "ns2:mensajeError") + ">");
                    funcion.InsertarLogRuc(funcion.GetValue(xml, "ns2:mensajeError"), 1, ruc);
                    MessageBox.Show("Error: " + System.Environment.NewLine + funcion.GetValue(xml, "ns2:mensajeError"), "Consulta Ruc",MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return false;
                }
                // Missing nodes become "" so the Equals comparisons below cannot throw on null.
                string respcodigoRespuesta = funcion.GetValue(xml, "ns2:codigoRespuesta") ?? "";
                string respDescripcionEstado = funcion.GetValue(xml, "ns2:descripcionEstadoRuc") ?? "";
                // Matches the literal "NO EXISTE" with a space. Codes other than this and "ERROR"
                // fall into the final else, where only EXISTE plus ACTIVO yields true.
                if (respcodigoRespuesta.Equals("NO EXISTE"))
                {
                    MessageBox.Show("El cliente NO EXISTE en los registros de la SET" + Environment.NewLine + observacion3 , "CONSULTA RUC SET", MessageBoxButtons.OK, MessageBoxIcon.Stop);
                    return false;
                }
                else if (respcodigoRespuesta.Equals("ERROR"))
                {
                    MessageBox.Show("INCONVENIENTE CON LA CONSULTA CON LA SET" + Environment.NewLine + observacion3, "CONSULTA RUC SET", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return false;
                }
                else
                {
                    if (respcodigoRespuesta.Equals("EXISTE") && respDescripcionEstado.Equals("ACTIVO"))
                    {
                        return true;
                    }
                    else
                    {
                        MessageBox.Show("EL CLIENTE POSEE UN ESTADO DISTINTO A ACTIVO O PRESENTA ALGUN INCONVENIENTE CON LA SET" + Environment.NewLine +observacion3, "CONSULTA RUC SET", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                        return false;
                    }
                }
            }
            // Reached only when the HTTP response was not successful.
            return false;
        }
        /// <summary>
        /// Returns the razonSocial text for EXISTE with ACTIVO or SUSPENSION TEMPORAL, or for
        /// CANCELADO DEFINITIVO under any code. Otherwise it returns one of the sentinels
        /// SIN_ENLACE, ERROR_CONSULTA or NO_EXISTE, or "". Callers must tell a sentinel from a
        /// name, and a found name can itself be "" when the node is missing.
        /// </summary>
        [Obsolete]
        public string ConsultarRazonSocial(string ruc, short codEmpresa)
        {

            Addlog("--Armando cuerpo de consulta");
            string Body = " <soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ws=\"http://ws.efactura.example/\"> <soapenv:Header/>" +
                    "     <soapenv:Body>" +
                    "         <ws:consultaRucRequest>" +
                    "                     <ws:ruc>" + ruc + "</ws:ruc>" +
                    "                      <ws:retornarRespuestaOriginal>true</ws:retornarRespuestaOriginal>" +
                    "         </ws:consultaRucRequest>" +
                    "     </soapenv:Body> </soapenv:Envelope>";
            Addlog("+Armado");
            Addlog("+Armado");
            Addlog("--Creando cliente y peticion para conectar con la Web Service");
            
            if (Url == "")
            {
                funcion.InsertarLogRuc("No existe el enlace en BD", 1, ruc);
                return "SIN_ENLACE";
            }
            
            var cliente = new RestClient(this.Url) { Timeout = Configuracion.tiempoespera };
            var request = new RestRequest(Method.POST);
            cliente.FollowRedirects = true;
            cliente.MaxRedirects = 1;
            request.AddHeader("Content-Type", "text/xml; charset=utf-8");
            request.AddParameter("text/xml; charset=utf-8", Body, ParameterType.RequestBody);
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            Addlog("+Creado");
            Addlog("--Enviando peticion");
            IRestResponse response = cliente.Execute(request);
            Addlog("+Respuesta recibida, estado <<" + response.StatusCode.ToString() + ">>");
            XmlDocument xml = new XmlDocument();
            if (response.IsSuccessful)
            {
                Addlog("+La respuesta fue exitosa");
                Addlog("--Cargando XML");
                // Unlike ConsultarRuc, an unparseable reply becomes the ERROR_CONSULTA sentinel.
                try { xml.LoadXml(response.Content); } catch (Exception ex) { Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> "); return "ERROR_CONSULTA"; }
                Addlog("+XML de respuesta cargado correctamente");
                Addlog("-<Webservice Response Status = " + response.ResponseStatus + ">-");
                String observacion3 = "";
                if (funcion.ExistNode(xml, "ns2:mensajeError"))
                {
                    Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(xml, "ns2:mensajeError") + ">");
                    funcion.InsertarLogRuc(funcion.GetValue(xml, "ns2:mensajeError"), 1, ruc);
                    MessageBox.Show("Error: " + System.Environment.NewLine + funcion.GetValue(xml, "ns2:mensajeError"), "Consulta Ruc", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return "ERROR_CONSULTA";
                }
                string respcodigoRespuesta = funcion.GetValue(xml, "ns2:codigoRespuesta") ?? "";
                string respDescripcionEstado = funcion.GetValue(xml, "ns2:descripcionEstadoRuc") ?? "";
                string respRazonSocial = funcion.GetValue(xml, "ns2:razonSocial") ?? "";
                // Here the code is compared with "NO_EXISTE" (underscore). It is the only outcome
                // on this success path that shows a dialog, apart from the service error above.
                if (respcodigoRespuesta.Equals("NO_EXISTE"))
                {
                    MessageBox.Show("El cliente NO EXISTE en los registros de la SET" + Environment.NewLine + observacion3, "CONSULTA RUC SET", MessageBoxButtons.OK, MessageBoxIcon.Stop);
                    return "NO_EXISTE";
                }
                else if (respcodigoRespuesta.Equals("EXISTE") && respDescripcionEstado.Equals("ACTIVO"))
                {
                    return respRazonSocial;
                }
                else if (respcodigoRespuesta.Equals("EXISTE") && respDescripcionEstado.Equals("SUSPENSION TEMPORAL"))
                {
                    return respRazonSocial;
                }
                else if (respDescripcionEstado.Equals("CANCELADO DEFINITIVO"))
                {
                    return respRazonSocial;
                }

            }
            else
            {
                // Failed HTTP path: a Retry/Cancel dialog shows ErrorMessage and the content.
                // Cancel falls through to the final return of "". Retry does not resend the
                // request here; it only advances the shared counter.
                try
                {
                    string content;
                    try
                    {
                        content = response.Content;
                    }
                    catch (Exception ex)
                    {
                        content = "";
                    }

                    if (MessageBox.Show(response.ErrorMessage + Environment.NewLine + content, "Consulta Estado Ruc", MessageBoxButtons.RetryCancel, MessageBoxIcon.Asterisk) == DialogResult.Retry)
                    {
                        intentos++;
                        // With maxIntentos at 1, the increment from 0 always reaches the limit, so
                        // Retry shows the limit message and returns ERROR_CONSULTA.
                        if (intentos >= maxIntentos)
                        {
                            MessageBox.Show("Se ha superado el máximo número de intentos");
                            return "ERROR_CONSULTA";
                        }
                        funcion.InsertarLogRuc(response.StatusCode.ToString() + Environment.NewLine + Body, 1, ruc);
                        return "ERROR_CONSULTA";

                    }
                }
                catch (Exception e)
                {
                    // Entered if reading the content or showing the first dialog throws. This
                    // dialog shows the status code and the full request body instead.
                    if (MessageBox.Show(response.StatusCode.ToString() + Environment.NewLine + Body, "Consulta Estado Ruc", MessageBoxButtons.RetryCancel, MessageBoxIcon.Asterisk) == DialogResult.Retry)
                    {
                        intentos++;
                        if (intentos >= maxIntentos)
                        {
                            MessageBox.Show("Se ha superado el máximo número de intentos");
                            return "ERROR_CONSULTA";
                        }
                        funcion.InsertarLogRuc(response.StatusCode.ToString() + Environment.NewLine + Body, 1, ruc);
                        // The nested call sends a fresh request and may show its own dialogs, but
                        // its result is discarded and this call still returns ERROR_CONSULTA.
                        ConsultarRazonSocial(ruc,codEmpresa);
                        return "ERROR_CONSULTA";

                    }
                }
            }
            // Returned when the user cancels, or when a successful reply matches no branch, e.g.
            // code EXISTE with estado CANCELADO.
            return "";
        }
        /// <summary>
        /// Maps the reply to a status string with no dialog except for a service-side error. It
        /// returns "" on unparseable XML, "Error en la Conexion" on mensajeError, ERROR_CONSULTA on
        /// a failed HTTP response, and "" when no branch matches.
        /// </summary>
        [Obsolete]
        public string EstadoRuc(string ruc, short codEmpresa)
        {
            Addlog("--Armando cuerpo de consulta");
            string Body = " <soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ws=\"http://ws.efactura.example/\"> <soapenv:Header/>" +
                    "     <soapenv:Body>" +
                    "         <ws:consultaRucRequest>" +
                    "                     <ws:ruc>" + ruc + "</ws:ruc>" +
                    "                      <ws:retornarRespuestaOriginal>true</ws:retornarRespuestaOriginal>" +
                    "         </ws:consultaRucRequest>" +
                    "     </soapenv:Body> </soapenv:Envelope>";
            Addlog("+Armado");
            Addlog("+Armado");
            Addlog("--Creando cliente y peticion para conectar con la Web Service");
            if (Url == "")
            {
                funcion.InsertarLogRuc("No existe el enlace en BD", 1, ruc);
                return "SIN_ENLACE";
            }
            var cliente = new RestClient(this.Url) { Timeout = Configuracion.tiempoespera };
            var request = new RestRequest(Method.POST);
            cliente.FollowRedirects = true;
            cliente.MaxRedirects = 1;
            request.AddHeader("Content-Type", "text/xml; charset=utf-8");
            request.AddParameter("text/xml; charset=utf-8", Body, ParameterType.RequestBody);
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            Addlog("+Creado");
            Addlog("--Enviando peticion");
            IRestResponse response = cliente.Execute(request);
            Addlog("+Respuesta recibida, estado <<" + response.StatusCode.ToString() + ">>");
            XmlDocument xml = new XmlDocument();
            if (response.IsSuccessful)
            {
                Addlog("+La respuesta fue exitosa");
                Addlog("--Cargando XML");
                try { xml.LoadXml(response.Content); } catch (Exception ex) { Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> "); return ""; }
                String observacion3 = "";
                if (funcion.ExistNode(xml, "ns2:mensajeError"))
                {
                    Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(xml, "ns2:mensajeError") + ">");
                    funcion.InsertarLogRuc(funcion.GetValue(xml, "ns2:mensajeError"), 1, ruc);
                    MessageBox.Show("Error: " + System.Environment.NewLine + funcion.GetValue(xml, "ns2:mensajeError"), "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return "Error en la Conexion";
                }
                string respcodigoRespuesta = funcion.GetValue(xml, "ns2:codigoRespuesta") ?? "";
                string respDescripcionEstado = funcion.GetValue(xml, "ns2:descripcionEstadoRuc") ?? "";

                // Compared with the spaced "NO EXISTE", as in ConsultarRuc, but the value returned
                // uses an underscore.
                if (respcodigoRespuesta.Equals("NO EXISTE"))
                {
                    return "NO_EXISTE";
                }
                else if (respcodigoRespuesta.Equals("EXISTE") && respDescripcionEstado.Equals("ACTIVO"))
                {
                    return "ACTIVO";
                }
                else if (respcodigoRespuesta.Equals("EXISTE") && respDescripcionEstado.Equals("SUSPENSION TEMPORAL"))
                {
                    return "SUSPENSION_TEMPORAL";
                }
                else if (respDescripcionEstado.Equals("CANCELADO DEFINITIVO"))
                {
                    return "CANCELADO_DEFINITIVO";
                }
                else if (respcodigoRespuesta.Equals("ERROR"))
                {
                    return "ERROR";
                }
                else if (respDescripcionEstado.Equals("CANCELADO"))
                {
                    return "CANCELADO";
                }
            }
            else
            {
                try
                {
                    string content = "";
                    try
                    {
                        content = response.Content;
                    }
                    catch (Exception ex)
                    {
                        content = "";
                    }
                    // A failed HTTP response is only logged, with no dialog, and mapped to
                    // ERROR_CONSULTA.
                    funcion.InsertarLogRuc(response.ErrorMessage + Environment.NewLine + content, 1, ruc);
                    return "ERROR_CONSULTA";
                }
                catch (Exception e)
                {
                    // Fallback when building the log text throws. It calls ConsultarRazonSocial,
                    // which can show dialogs and use the shared retry counter, and ignores its
                    // result.
                    funcion.InsertarLogRuc(response.StatusCode.ToString() + Environment.NewLine + Body, 1, ruc);
                    ConsultarRazonSocial(ruc, codEmpresa);
                    return "ERROR_CONSULTA";
                }
            }

            // Reached when a successful reply matches none of the six branches above.
            return "";
        }

        /// <summary>
        /// Returns the raw reply fields in a DatosRuc without interpreting them and without
        /// dialogs. Conexion carries either the service's codigoRespuesta or one of
        /// NO_EXISTE_ENLACE, ERROR or No_Existe_Conexion. InsertarLogRuc is called with 99 here,
        /// except in the fallback catch.
        /// </summary>
        public DatosRuc RetornoClienteDatos(string ruc, short codempresa )
        {
            DatosRuc retorno = new DatosRuc();
            Addlog("--Armando cuerpo de consulta");
            string Body = " <soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" xmlns:ws=\"http://ws.efactura.example/\"> <soapenv:Header/>" +
                    "     <soapenv:Body>" +
                    "         <ws:consultaRucRequest>" +
                    "                     <ws:ruc>" + ruc + "</ws:ruc>" +
                    "                      <ws:retornarRespuestaOriginal>true</ws:retornarRespuestaOriginal>" +
                    "         </ws:consultaRucRequest>" +
                    "     </soapenv:Body> </soapenv:Envelope>";
            Addlog("+Armado");
            Addlog("+Armado");
            Addlog("--Creando cliente y peticion para conectar con la Web Service");
            if (Url == "")
            {
                funcion.InsertarLogRuc("No existe el enlace en BD", 99, ruc);
                retorno.Conexion = "NO_EXISTE_ENLACE";
                return retorno;
            }
            var cliente = new RestClient(this.Url) { Timeout = Configuracion.tiempoespera };
            var request = new RestRequest(Method.POST);
            cliente.FollowRedirects = true;
            cliente.MaxRedirects = 1;
            request.AddHeader("Content-Type", "text/xml; charset=utf-8");
            request.AddParameter("text/xml; charset=utf-8", Body, ParameterType.RequestBody);
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            Addlog("+Creado");
            Addlog("--Enviando peticion");
            IRestResponse response = cliente.Execute(request);
            Addlog("+Respuesta recibida, estado <<" + response.StatusCode.ToString() + ">>");
            XmlDocument xml = new XmlDocument();
            if (response.IsSuccessful)
            {
                Addlog("+La respuesta fue exitosa");
                Addlog("--Cargando XML");
                // A parse failure sets Conexion to ERROR and leaves the other properties null,
                // since the object came from the parameterless constructor.
                try { xml.LoadXml(response.Content); } catch (Exception ex) { Addlog("<<Error cargando el XML>>" + Environment.NewLine + "<" + ex.Message + "> "); retorno.Conexion = "ERROR"; return retorno; }
                if (funcion.ExistNode(xml, "ns2:mensajeError"))
                {
                    Addlog("-Error en validaciones de la web service " + Environment.NewLine + "<" + funcion.GetValue(xml, "ns2:mensajeError") + ">");
                    funcion.InsertarLogRuc(funcion.GetValue(xml, "ns2:mensajeError"), 99, ruc);
                    retorno.Conexion = "ERROR";
                    return retorno;
                }
                // On success Conexion holds the service code, such as EXISTE, so callers compare
                // it with service values rather than with the sentinels. Any missing node yields
                // "".
                retorno.Conexion = funcion.GetValue(xml, "ns2:codigoRespuesta") ?? "";
                retorno.EstadoRucTxT = funcion.GetValue(xml, "ns2:descripcionEstadoRuc") ?? "";
                // EstadoRuc receives the numeric-style codigoEstadoRuc, while EstadoRucTxT
                // receives the descriptive text.
                retorno.EstadoRuc = funcion.GetValue(xml, "ns2:codigoEstadoRuc") ?? "";
                retorno.RazonSocial = funcion.GetValue(xml, "ns2:razonSocial") ?? "";
                retorno.Ruc = funcion.GetValue(xml, "ns2:ruc") ?? "";
                return retorno;
            }
            else
            {
                // Built with the four-argument constructor, so EstadoRucTxT stays null on every
                // failed-HTTP return.
                DatosRuc retorno1 = new DatosRuc("No_Existe_Conexion", "", "", "");
                try
                {
                    string content = "";
                    try
                    {
                        content = response.Content;
                    }
                    catch (Exception ex)
                    {
                        content = "";
                    }
                    funcion.InsertarLogRuc(response.ErrorMessage + Environment.NewLine + content, 99, ruc);
                    return retorno1;
                }
                catch (Exception e)
                {
                    // The fallback logs with 1 rather than 99 and, like EstadoRuc, runs
                    // ConsultarRazonSocial for its side effects only.
                    funcion.InsertarLogRuc(response.StatusCode.ToString() + Environment.NewLine + Body, 1, ruc);
                    ConsultarRazonSocial(ruc, codempresa);
                    return retorno1;
                }
                
            }
        }
        /// <summary>
        /// Returns whatever funcion.NodoQR finds for dCarQR in the given document, or "" when that
        /// is null.
        /// </summary>
        public string Necesito(XmlDocument nodo1)
        {
            string respuesta = funcion.NodoQR(nodo1, "dCarQR") ?? "";

            return respuesta;

        }
        /// <summary>
        /// Wraps the ns2:ok value in single quotes, or returns the bare text NULL when the node is
        /// absent. For example, a value of 5 gives '5'. GetValue is called twice, once to test and
        /// once to read.
        /// </summary>
        private string RecuperarOK(XmlDocument xml)
        {
            Addlog("--Recuperando...(ok)");
            return funcion.GetValue(xml, "ns2:ok") != null ? "'" + funcion.GetValue(xml, "ns2:ok") + "'" : "NULL";
        }
        /// <summary>
        /// Each line goes both to the in-memory log and to standard output.
        /// </summary>
        private void Addlog(string linea)
        {
            log = log + linea + Environment.NewLine;
            Console.WriteLine(linea);
        }
        #endregion

        /// <summary>
        /// Plain holder for one query result. The parameterless constructor leaves every property
        /// null. The four-argument one leaves EstadoRucTxT null, so readers should not assume it is
        /// set.
        /// </summary>
        public class DatosRuc
        {
            public DatosRuc(string _Conexion, string _Ruc, string _RazonSocial, string _EstadoRuc)
            {
                this.Conexion = _Conexion;
                this.Ruc = _Ruc;
                this.RazonSocial = _RazonSocial;
                this.EstadoRuc = _EstadoRuc;
            }
            public DatosRuc() { }
            public string Conexion { get; set; }
            public string Ruc { get; set; }
            public string RazonSocial { get; set; }
            public string EstadoRuc { get; set; }
            public string EstadoRucTxT { get; set; }
        }
    }
}
