// Stand-in for the tax authority's electronic-document service and the e-invoice providers' web
// services that the program calls: a plain HTTP server on this machine that does their work on what it
// is sent. It checks each document's required fields and the check digit of the receiver's RUC, gives
// an accepted document its control code (CDC), signs the XML it makes of it, keeps it, and answers
// accepted or rejected with the reasons; lookups, cancellations, nominations and voided ranges act on
// the documents it keeps; a RUC lookup answers from the taxpayers file beside it. Settings are arguments:
//   --port N (8480)  --data DIR (data beside the exe)  --contribuyentes FILE (contribuyentes.txt beside
//   the exe)  --emisor RUC (80000000, the issuer's RUC without its check digit)
// The JSON service of FacturacionElectronica (CONFIGURACIONDE.URL = http://127.0.0.1:8480/):
//   POST api/factura       one document {"factura"|"autofactura"|"notaCredito"|"notaDebito"|"notaRemision": ...}
//   POST api/lote          a batch of them; GET api/lote/{protocol} the batch's answer
//   GET  api/kude/{cdc}    the printable copy (KuDE, a PDF in base64); GET api/ruc/{ruc} a taxpayer
//   GET  api/cdc/{cdc}     the document's state (CONFIGURACIONDE.DIRECCIONCDC)
//   POST eventos/cancelacion, eventos/inutilizacion, eventos/nominacion
// The invoice lookup of FacturaElectronica: GET api/Consultas/Factura?codigo={cdc or number}.
// The SOAP service of JalreNix (any path, text/xml): see Soap.cs.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace ServicioFacturacion
{
    sealed class Servicio
    {
        readonly Registro registro;
        readonly Dictionary<string, string[]> contribuyentes = new Dictionary<string, string[]>();
        readonly string prefijo;

        Servicio(Registro registro, string archivoContribuyentes, string prefijo)
        {
            this.registro = registro;
            this.prefijo = prefijo;
            foreach (var linea in File.ReadAllLines(archivoContribuyentes, Encoding.UTF8))
            {
                var campos = linea.Split('|');
                if (!linea.StartsWith("#") && campos.Length >= 4) contribuyentes[campos[0].Trim()] = campos.Select(c => c.Trim()).ToArray();
            }
        }

        static int Main(string[] args)
        {
            string exeDir = AppDomain.CurrentDomain.BaseDirectory;
            int puerto = 8480;
            string datos = Path.Combine(exeDir, "data"), archivo = Path.Combine(exeDir, "contribuyentes.txt"), emisor = "80000000";
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                string v = args[i + 1];
                switch (args[i].TrimStart('-').ToLowerInvariant())
                {
                    case "port": puerto = int.Parse(v); break;
                    case "data": datos = Path.GetFullPath(v); break;
                    case "contribuyentes": archivo = Path.GetFullPath(v); break;
                    case "emisor": emisor = v.Split('-')[0].Trim(); break;
                    default: Console.Error.WriteLine("unknown setting " + args[i]); return 2;
                }
            }
            string prefijo = $"http://127.0.0.1:{puerto}/";
            var servicio = new Servicio(Registro.Abrir(datos, emisor, prefijo), archivo, prefijo);
            var escucha = new HttpListener();
            escucha.Prefixes.Add(prefijo);
            escucha.Start();
            Console.WriteLine($"Electronic-document service stand-in listening on {prefijo} (data {datos}, issuer {emisor})");
            while (true)
            {
                var contexto = escucha.GetContext();
                try { servicio.Atender(contexto); }
                catch (HttpListenerException e) { Console.Error.WriteLine(e.Message); }
            }
        }

        void Atender(HttpListenerContext c)
        {
            string ruta = c.Request.Url.AbsolutePath.Trim('/'), metodo = c.Request.HttpMethod;
            string cuerpo = new StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd();
            Console.WriteLine(metodo + " /" + ruta);
            int estado = 200;
            object respuesta;
            try
            {
                if (metodo == "POST" && (c.Request.ContentType ?? "").Contains("xml"))
                {
                    Responder(c, 200, "text/xml; charset=utf-8", Soap.Atender(registro, contribuyentes, cuerpo));
                    return;
                }
                string[] partes = ruta.Split('/');
                string clave = metodo + " " + string.Join("/", partes.Take(2)).ToLowerInvariant();
                string argumento = partes.Length > 2 ? Uri.UnescapeDataString(partes[2]) : null;
                switch (clave)
                {
                    case "POST api/factura": respuesta = UnDocumento(JObject.Parse(cuerpo), out estado); break;
                    case "POST api/lote": respuesta = Lote(JArray.Parse(cuerpo), out estado); break;
                    case "GET api/lote": respuesta = ConsultaLote(argumento, out estado); break;
                    case "GET api/kude": respuesta = Kude(argumento, out estado); break;
                    case "GET api/ruc": respuesta = Ruc(argumento); break;
                    case "GET api/cdc": respuesta = ConsultaCdc(argumento, out estado); break;
                    case "POST eventos/cancelacion":
                        respuesta = Evento(JObject.Parse(cuerpo)["cancelacionDataList"], e => registro.Cancelar((string)e["cdc"], (string)e["motivo"])); break;
                    case "POST eventos/inutilizacion": respuesta = Evento(JObject.Parse(cuerpo)["inutilizacionNroDeDataList"], e => registro.Inutilizar((JObject)e)); break;
                    case "POST eventos/nominacion": respuesta = Evento(new JArray(JObject.Parse(cuerpo)), e => registro.Nominar((JObject)e)); break;
                    case "GET api/consultas":
                        respuesta = ConsultaFactura(c.Request.QueryString["codigo"], out estado); break;
                    default: estado = 404; respuesta = new { message = "No existe " + metodo + " /" + ruta }; break;
                }
            }
            catch (Exception e)
            {
                Console.Error.WriteLine(e.Message);
                estado = 400;
                respuesta = new { code = "400", message = "La petición no es válida: " + e.Message, type = "VALIDACION" };
            }
            Responder(c, estado, "application/json; charset=utf-8", JsonConvert.SerializeObject(respuesta));
        }

        static void Responder(HttpListenerContext c, int estado, string tipo, string texto)
        {
            var bytes = Encoding.UTF8.GetBytes(texto);
            c.Response.StatusCode = estado;
            c.Response.ContentType = tipo;
            c.Response.ContentLength64 = bytes.Length;
            c.Response.OutputStream.Write(bytes, 0, bytes.Length);
            c.Response.Close();
        }

        // One document: 201 with its CDC, the signed XML and the authority's state; 400 when it can't
        // even be identified (no kind, timbrado, number or date), with the reasons.
        object UnDocumento(JObject sobre, out int estado)
        {
            var d = registro.Recibir(sobre, out string rechazo);
            estado = d == null ? 400 : 201;
            if (d == null) return new { code = "400", message = rechazo, type = "VALIDACION" };
            return new
            {
                cdc = d.Cdc, operationId = d.Id, deGenerado = d.Xml, estado = "PROCESADO",
                respuestaProcesamiento = new { estadoSet = d.Estado, mensajeSet = d.Mensaje }
            };
        }

        // A batch: each document as UnDocumento takes it, in order; the refused and rejected ones are
        // listed in errores; the authority's answers are asked for by the batch's protocol.
        object Lote(JArray sobres, out int estado)
        {
            estado = 201;
            var errores = new List<object>();
            var resultados = new List<object>();
            var cdcs = new List<string>();
            foreach (var sobre in sobres.OfType<JObject>())
            {
                var d = registro.Recibir(sobre, out string rechazo);
                resultados.Add(new { cdc = d?.Cdc, deGenerado = d?.Xml });
                if (d != null) cdcs.Add(d.Cdc);
                if (d == null || d.Estado != Registro.Aprobado)
                {
                    var timbrado = sobre.Properties().FirstOrDefault()?.Value.SelectToken("datosTimbrado");
                    errores.Add(new
                    {
                        nroEstablecimiento = (string)timbrado?["establecimientoCodigo"], puntodeExpedicion = (string)timbrado?["puntoExpedicionCodigo"],
                        nroDocumento = (string)timbrado?["numeroDocumento"], descripcion = d?.Mensaje ?? rechazo
                    });
                }
            }
            string protocolo = registro.NuevoLote(cdcs);
            return new { estado = "Recibido", errores, resultados, datosProcesamientoLote = new { numeroProtocoloAutorizacion = protocolo } };
        }

        object ConsultaLote(string protocolo, out int estado)
        {
            estado = 200;
            if (protocolo == null || !registro.Lotes.TryGetValue(protocolo, out var cdcs))
            {
                estado = 404;
                return new { message = "Lote inexistente: " + protocolo };
            }
            return new
            {
                respuestaProcesamiento = cdcs.Select(registro.Buscar).Where(d => d != null)
                    .Select(d => new { cdc = d.Cdc, estadoSet = d.Estado, resultados = new[] { new { mensajeSet = d.Mensaje } } })
            };
        }

        object Kude(string cdc, out int estado)
        {
            var d = registro.Buscar(cdc);
            estado = d == null ? 404 : 200;
            if (d == null) return new { message = "CDC inexistente: " + cdc };
            return new { kudeBase64 = Convert.ToBase64String(registro.Kude(d)) };
        }

        // The state of the document of that CDC as the provider names it (an approved one VERIFICADO),
        // its batch's protocol, number and receiver; 404 when the CDC is unknown.
        object ConsultaCdc(string cdc, out int estado)
        {
            var d = registro.Buscar(cdc);
            estado = d == null ? 404 : 200;
            if (d == null) return new { message = "CDC inexistente: " + cdc };
            return new
            {
                cdc = d.Cdc, estadoFactura = d.Estado == Registro.Aprobado ? "VERIFICADO" : d.Estado, protocoloAutorizacion = d.Protocolo,
                nroDocumento = d.NumeroImpreso, razonSocialRepector = d.Receptor, mensaje = d.Mensaje
            };
        }

        // The taxpayer of the RUC (its check digit, if given, is left off).
        object Ruc(string ruc)
        {
            ruc = (ruc ?? "").Split('-')[0].Trim();
            if (!contribuyentes.TryGetValue(ruc, out var c)) return new { ruc, msgRpta = "RUC inexistente" };
            return new { ruc, razonSocial = c[1], estado = c[3], msgRpta = "RUC encontrado" };
        }

        // An issuer's event: one answer an item of the list, approved when its action (which gives the
        // reason it was refused, or null) went through.
        static object Evento(JToken lista, Func<JToken, string> accion)
        {
            var resultados = new List<object>();
            foreach (var e in (lista as JArray) ?? new JArray())
            {
                string motivo = accion(e);
                resultados.Add(new
                {
                    estado = motivo == null ? Registro.Aprobado : Registro.Rechazado, mensaje = motivo ?? "Evento registrado correctamente",
                    idEvento = (string)e["idEvento"]
                });
            }
            return new { fechaProceso = DateTime.Now, respuestaProcesamientoEvento = new { resultadoProcesamiento = resultados }, tipoEnvio = "SINCRONO" };
        }

        // 051's lookup: the document of that CDC or number (13 digits, dashes allowed).
        object ConsultaFactura(string codigo, out int estado)
        {
            var d = registro.Buscar(codigo) ?? registro.PorNumero((codigo ?? "").Replace("-", ""));
            estado = d == null ? 404 : 200;
            if (d == null) return new { message = "Comprobante inexistente: " + codigo };
            return new
            {
                NumeroComprobante = d.NumeroImpreso, CodigoControl = d.Cdc, NumeroTimbrado = d.Timbrado, Estado = d.Cancelado ? "Cancelado" : d.Estado,
                EstadoResultado = d.Estado, DescripcionResultado = d.Mensaje, NumeroLote = d.Protocolo, TipoComprobante = Registro.NombreTipo(d.Tipo),
                XmlContent = d.Xml, NumeroRuc = d.Ruc, Fecha = d.Fecha?.ToString("yyyy-MM-dd"), PdfBase64 = Convert.ToBase64String(registro.Kude(d)),
                MontoTotal = d.Total.ToString(System.Globalization.CultureInfo.InvariantCulture), Qr = registro.UrlConsulta(d)
            };
        }
    }
}
