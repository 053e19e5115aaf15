// Stand-in for the DataScan document service (SOAP 1.1, document/literal, namespace http://sodep.com.py/wsdl)
// that Stock.DataScanWebReference.DataScanWebService calls at the Stock_DataScanWebReference_DataScanWebService
// setting: a small document store with the operations named for it, autenticar (a session token for the
// user; no sign-in is checked), insertarPdf (a PDF page of a document, kept as a file in the datascan folder
// under the data folder) and buscar (the documents whose id holds the text sought, a page of them at a time).
// Other operations answer a SOAP fault.
using System;
using System.Collections.Concurrent;
using System.IO;
using System.Linq;
using System.Net;
using System.Xml.Linq;

namespace Servicios
{
    static class DataScan
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/", Ns = "http://sodep.com.py/wsdl";
        static readonly ConcurrentDictionary<string, string> sesiones = new ConcurrentDictionary<string, string>();

        static string Carpeta => Path.Combine(Programa.Datos, "datascan");

        public static void Atender(HttpListenerContext ctx)
        {
            var pedido = XDocument.Parse(Programa.Cuerpo(ctx)).Root.Element(Soap + "Body").Elements().First();
            string V(string nombre) => (string)pedido.Element(nombre);
            XElement respuesta;
            try
            {
                switch (pedido.Name.LocalName)
                {
                    case "autenticar":
                        var usuario = (string)pedido.Element("credenciales")?.Element("user");
                        if (string.IsNullOrEmpty(usuario)) throw new Falla("AuthenticationException", "Falta el usuario");
                        var token = Guid.NewGuid().ToString("N");
                        sesiones[token] = usuario;
                        respuesta = new XElement(Ns + "autenticarResponse", new XElement("return", token));
                        break;
                    case "insertarPdf":
                        Sesion(V("token"));
                        var id = V("idDocumento");
                        if (string.IsNullOrWhiteSpace(id) || id.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0)
                            throw new Falla("DataScanWebServiceException", "Id de documento no valido: " + id);
                        var documento = Path.Combine(Carpeta, id);
                        Directory.CreateDirectory(documento);
                        File.WriteAllBytes(Path.Combine(documento, int.Parse(V("pagina") ?? "0").ToString("D4") + ".pdf"), Convert.FromBase64String(V("pdfContent") ?? ""));
                        respuesta = new XElement(Ns + "insertarPdfResponse", new XElement("return", "true"));
                        break;
                    case "buscar":
                        Sesion(V("token"));
                        var texto = V("texto") ?? "";
                        var hallados = (Directory.Exists(Carpeta) ? Directory.GetDirectories(Carpeta) : new string[0])
                            .Where(d => Path.GetFileName(d).IndexOf(texto, StringComparison.OrdinalIgnoreCase) >= 0)
                            .OrderBy(d => d, StringComparer.Ordinal).ToList();
                        int inicio = int.Parse(V("inicio") ?? "0"), cantidad = int.Parse(V("cantidad") ?? "0");
                        var pagina = hallados.Skip(inicio).Take(cantidad > 0 ? cantidad : hallados.Count).ToList();
                        respuesta = new XElement(Ns + "buscarResponse", new XElement("return",
                            new XElement("cantidad", pagina.Count),
                            new XElement("disponibles", hallados.Count - inicio - pagina.Count),
                            new XElement("inicio", inicio),
                            pagina.Select(d => new XElement("items",
                                new XElement("idDocumento", Path.GetFileName(d)),
                                new XElement("nombreArchivo", Path.GetFileName(d) + ".pdf"),
                                new XElement("pathArchivo", d),
                                new XElement("tamanoArchivo", Directory.GetFiles(d).Sum(f => new FileInfo(f).Length)))),
                            new XElement("tiempoDeEjecucion", 0),
                            new XElement("totalDeItems", hallados.Count)));
                        break;
                    default:
                        throw new Falla("DataScanWebServiceException", "Operacion no disponible: " + pedido.Name.LocalName);
                }
            }
            catch (Falla f)
            {
                Responder(ctx, 500, new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", f.Message),
                    new XElement("detail", new XElement(Ns + f.Tipo, new XElement("message", f.Message)))));
                return;
            }
            Responder(ctx, 200, respuesta);
        }

        static void Sesion(string token)
        {
            if (token == null || !sesiones.ContainsKey(token)) throw new Falla("InvalidTokenException", "Token no valido");
        }

        static void Responder(HttpListenerContext ctx, int estado, XElement cuerpo) =>
            Programa.Responder(ctx, estado, "text/xml", new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", cuerpo)).ToString(SaveOptions.DisableFormatting));

        sealed class Falla : Exception
        {
            public readonly string Tipo;
            public Falla(string tipo, string mensaje) : base(mensaje) { Tipo = tipo; }
        }
    }
}
