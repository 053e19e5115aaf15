// Part of the electronic-document service stand-in (see Servicio.cs): the SOAP operations that
// JalreNix posts as text/xml (to any path): Ws's anular and procesarLotePorFactura, RucConsulta's
// consultaRuc and ReEnvio_ReConsulta's consultaEstadoFactura and consultaFacturaXCdc. The answer's
// elements carry the prefix ns2 in the request's namespace; what the service refuses or the authority
// rejects is answered with ns2:mensajeError. Signed XML and KuDE go in base64; ns2:id is the CDC.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security;
using System.Text;
using System.Xml;

namespace ServicioFacturacion
{
    static class Soap
    {
        static XmlElement Hijo(XmlNode nodo, string nombre) => nodo?.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName == nombre);

        public static string Atender(Registro registro, Dictionary<string, string[]> contribuyentes, string cuerpo)
        {
            var xml = new XmlDocument();
            xml.LoadXml(cuerpo);
            var peticion = xml.GetElementsByTagName("*").OfType<XmlElement>().FirstOrDefault(e => e.LocalName.EndsWith("Request"));
            string operacion = peticion?.LocalName.Substring(0, peticion.LocalName.Length - "Request".Length);
            string Valor(string nombre) => peticion.GetElementsByTagName("*").OfType<XmlElement>().FirstOrDefault(e => e.LocalName == nombre)?.InnerText.Trim();
            var campos = new List<(string, string)>();
            Documento d = null;
            switch (operacion)
            {
                case "anular":
                    string motivo = registro.Cancelar(Valor("cdc"), Valor("motivo"));
                    campos.Add(motivo == null ? ("ok", "true") : ("mensajeError", motivo));
                    break;
                case "procesarLotePorFactura":
                    d = Procesar(registro, Hijo(peticion, "procesarDocumento"), out string rechazo);
                    if (d == null || d.Estado != Registro.Aprobado)
                        campos.Add(("mensajeError", d?.Mensaje ?? rechazo));
                    else
                        campos.AddRange(Datos(registro, d, Valor("retornarKuDE") != "false", Valor("retornarXmlFirmado") != "false"));
                    break;
                case "consultaRuc":
                    string ruc = (Valor("ruc") ?? "").Split('-')[0].Trim();
                    if (ruc == "") campos.Add(("mensajeError", "Falta el RUC"));
                    else if (!contribuyentes.TryGetValue(ruc, out var c)) campos.AddRange(new[] { ("ruc", ruc), ("codigoRespuesta", "NO_EXISTE") });
                    else campos.AddRange(new[] { ("ruc", ruc), ("razonSocial", c[1]), ("codigoRespuesta", "EXISTE"), ("codigoEstadoRuc", c[2]), ("descripcionEstadoRuc", c[3]) });
                    break;
                case "consultaEstadoFactura":
                case "consultaFacturaXCdc":
                    int.TryParse(Valor("tipoDocumento"), out int tipo);
                    int Entero(string campo) => int.TryParse(Valor(campo), out int n) ? n : 0;
                    d = operacion == "consultaFacturaXCdc" ? registro.Buscar(Valor("cdc"))
                        : registro.PorNumero($"{Entero("establecimiento"):000}{Entero("puntoExpedicion"):000}{Entero("numero"):0000000}", x => x.Tipo == tipo && x.Timbrado == Valor("timbrado"));
                    campos.Add(("resultado", "1"));
                    campos.Add(("existeComprobante", d == null ? "0" : "1"));
                    if (d != null)
                        campos.AddRange(Datos(registro, d, true, true).Concat(new[] { ("estado", d.Cancelado ? "CANCELADO" : ""), ("fechaProceso", d.Proceso.ToString("s")) }));
                    break;
                default:
                    campos.Add(("mensajeError", "Operación desconocida: " + (peticion?.LocalName ?? "ninguna")));
                    break;
            }
            var sb = new StringBuilder("<S:Envelope xmlns:S=\"http://schemas.xmlsoap.org/soap/envelope/\"><S:Body>");
            string ns = string.IsNullOrEmpty(peticion?.NamespaceURI) ? "urn:servicio-facturacion" : peticion.NamespaceURI;
            sb.Append($"<ns2:{operacion ?? "error"}Response xmlns:ns2=\"{SecurityElement.Escape(ns)}\">");
            foreach (var (nombre, valor) in campos)
                sb.Append($"<ns2:{nombre}>{SecurityElement.Escape(valor ?? "")}</ns2:{nombre}>");
            return sb.Append($"</ns2:{operacion ?? "error"}Response></S:Body></S:Envelope>").ToString();
        }

        static IEnumerable<(string, string)> Datos(Registro registro, Documento d, bool kude, bool xmlFirmado)
        {
            yield return ("id", d.Cdc);
            yield return ("cdc", d.Cdc);
            yield return ("ok", d.Estado);
            yield return ("estadoProceso", d.Estado);
            if (xmlFirmado) yield return ("xmlFirmado", Convert.ToBase64String(Encoding.UTF8.GetBytes(d.Xml)));
            if (kude) yield return ("kuDE", Convert.ToBase64String(registro.Kude(d)));
        }

        // The movement as the program sends it: its header row and lines (a sale, VENTAS, or a transfer
        // with its remission note, TRANFERENCIA) in the element beside parametrosProcesamiento.
        static Documento Procesar(Registro registro, XmlElement procesar, out string rechazo)
        {
            var filas = procesar?.ChildNodes.OfType<XmlElement>().FirstOrDefault(e => e.LocalName != "parametrosProcesamiento");
            var cabecera = Hijo(filas, "cabecera") ?? filas;
            rechazo = "La petición no trae el documento";
            if (cabecera == null) return null;
            string T(string nombre) => Hijo(cabecera, nombre)?.InnerText.Trim();
            int Entero(string texto) => int.TryParse(texto, out int n) ? n : 0;
            bool venta = T("NUMVENTA") != null;
            string numero = (T(venta ? "NUMVENTA" : "NUMTRANSFERENCIA") ?? "").Replace("-", "");
            bool completo = numero.Length == 13;
            var d = new Documento
            {
                Tipo = venta ? 1 : 7, Timbrado = T("NROTIMBRADO"), Ruc = T("RUC"), Receptor = T("RAZONSOCIAL"),
                Establecimiento = Entero(completo ? numero.Substring(0, 3) : T("ESTABLECIMIENTO")), Punto = Entero(completo ? numero.Substring(3, 3) : T("PUNTOEXPEDICION")),
                Numero = Entero(completo ? numero.Substring(6) : numero),
                Fecha = DateTime.TryParse(T(venta ? "FECHAVENTA" : "FECHATRANSFERENCIA"), out var fecha) ? fecha : (DateTime?)null,
                Total = decimal.TryParse(T("TOTALVENTA"), NumberStyles.Any, CultureInfo.InvariantCulture, out var total) ? total : 0
            };
            var motivos = new List<string>();
            if (Hijo(filas, "detalle") == null) motivos.Add("El documento no tiene ítems");
            return registro.Registrar(d, motivos, filas, out rechazo);
        }
    }
}
