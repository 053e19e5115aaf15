// Part of the electronic-document service stand-in (see Servicio.cs): the documents it keeps, with the
// checks a document goes through, its control code (CDC), its signed XML and its KuDE; the voided
// ranges and the batches. Kept in servicio.json in the data folder.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Xml;
using CrystalDecisions.CrystalReports.Engine;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace ServicioFacturacion
{
    sealed class Documento
    {
        public string Cdc, Timbrado, Ruc, Receptor, Estado, Mensaje, Xml, Protocolo, MotivoCancelacion;
        public int Tipo, Establecimiento, Punto, Numero;
        public long Id;
        public DateTime? Fecha;
        public DateTime Proceso;
        public decimal Total;
        public bool Cancelado;

        [JsonIgnore] public string NumeroImpreso => $"{Establecimiento:000}-{Punto:000}-{Numero:0000000}";
    }

    sealed class Rango
    {
        public int Tipo, Establecimiento, Punto, Desde, Hasta;
        public string Timbrado, Motivo;
    }

    sealed class Registro
    {
        public const string Aprobado = "Aprobado", Rechazado = "Rechazado";
        static readonly string[] Sobres = { "factura", "autofactura", "notaCredito", "notaDebito", "notaRemision" };
        static readonly int[] Tipos = { 1, 4, 5, 6, 7 };

        public long Ultimo;
        public List<Documento> Documentos = new List<Documento>();
        public List<Rango> Inutilizados = new List<Rango>();
        public Dictionary<string, List<string>> Lotes = new Dictionary<string, List<string>>();
        string archivo, emisor, prefijo;
        readonly RSA clave = new RSACryptoServiceProvider(2048);
        readonly Random azar = new Random();

        public static Registro Abrir(string carpeta, string emisor, string prefijo)
        {
            Directory.CreateDirectory(carpeta);
            string archivo = Path.Combine(carpeta, "servicio.json");
            var r = File.Exists(archivo) ? JsonConvert.DeserializeObject<Registro>(File.ReadAllText(archivo)) : new Registro();
            r.archivo = archivo;
            r.emisor = emisor;
            r.prefijo = prefijo;
            return r;
        }

        void Guardar() => File.WriteAllText(archivo, JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented));

        public Documento Buscar(string cdc) => Documentos.LastOrDefault(d => d.Cdc == (cdc ?? "").Trim());

        // The approved document of that number (establishment, point of issue and number, 13 digits), else the last one sent.
        public Documento PorNumero(string numero, Func<Documento, bool> filtro = null) =>
            Documentos.Where(d => $"{d.Establecimiento:000}{d.Punto:000}{d.Numero:0000000}" == numero && (filtro == null || filtro(d)))
                .OrderBy(d => d.Estado == Aprobado).LastOrDefault();

        public string UrlConsulta(Documento d) => prefijo + "api/Consultas/Factura?codigo=" + d.Cdc;

        public static string NombreTipo(int tipo) =>
            tipo == 1 ? "Factura electrónica" : tipo == 4 ? "Autofactura electrónica" : tipo == 5 ? "Nota de crédito electrónica" :
            tipo == 6 ? "Nota de débito electrónica" : "Nota de remisión electrónica";

        // The check digit of a RUC or a CDC (modulus 11, weights 2 to 11 from the right; a letter counts as its character code).
        public static string Dv(string numero)
        {
            string cifras = string.Concat((numero ?? "").Trim().ToUpperInvariant().Select(c => char.IsDigit(c) ? c.ToString() : ((int)c).ToString()));
            int total = 0, peso = 2;
            for (int i = cifras.Length - 1; i >= 0; i--)
            {
                total += (cifras[i] - '0') * peso;
                peso = peso == 11 ? 2 : peso + 1;
            }
            int resto = total % 11;
            return (resto > 1 ? 11 - resto : 0).ToString();
        }

        // Why the receiver's RUC with its check digit (80000519-8) is not valid, or null.
        static string RucInvalido(string ruc)
        {
            int guion = ruc.LastIndexOf('-');
            if (guion < 0) return $"El RUC del receptor {ruc} no tiene su dígito verificador";
            return Dv(ruc.Substring(0, guion)) == ruc.Substring(guion + 1).Trim() ? null : $"El dígito verificador del RUC del receptor {ruc} no corresponde";
        }

        static bool Vacio(JToken t) => t == null || t.Type == JTokenType.Null || (t is JValue && ((string)t ?? "").Trim() == "") || (t is JContainer && !t.HasValues);

        // A JSON document of 080 (its envelope names the kind): its fields, and the reasons it lacks.
        public Documento Recibir(JObject sobre, out string rechazo)
        {
            var motivos = new List<string>();
            var propiedad = sobre.Properties().FirstOrDefault(p => Sobres.Contains(p.Name) && p.Value is JObject);
            if (propiedad == null)
            {
                rechazo = "El documento no es " + string.Join(", ", Sobres);
                return null;
            }
            var de = (JObject)propiedad.Value;
            int tipo = Tipos[Array.IndexOf(Sobres, propiedad.Name)];
            var requeridos = new List<string> { "datosTimbrado.numeroTimbrado", "datosTimbrado.establecimientoCodigo", "datosTimbrado.puntoExpedicionCodigo",
                "datosTimbrado.numeroDocumento", "datosGeneralesOperacion.fechaHoraEmision", "datosReceptor.razonSocialReceptor" };
            if (tipo != 7) requeridos.AddRange(new[] { "datosMonedaFactura.monedaCodigo", "camposTotales.totalPagar" });
            if (tipo == 1) requeridos.Add("datosFactura.condicionVenta");
            if (tipo == 4) requeridos.AddRange(new[] { "datosVendedor.nombreCompletoVendedor", "datosVendedor.numeroDocumentoVendedor" });
            if (tipo == 5 || tipo == 6) requeridos.Add("documentosAsociados");
            if (tipo == 7) requeridos.Add("datosNotaRemision.motivoEmisionCodigo");
            if ((int?)de.SelectToken("datosReceptor.naturalezaReceptorCodigo") == 1) requeridos.Add("datosReceptor.rucReceptor");
            motivos.AddRange(requeridos.Where(campo => Vacio(de.SelectToken(campo))).Select(campo => "Falta " + campo));
            var items = de.SelectToken("itemsOperacion.items") as JArray;
            if (items == null || items.Count == 0) motivos.Add("El documento no tiene ítems");
            for (int i = 0; items != null && i < items.Count; i++)
            {
                if (Vacio(items[i]["descripcionItem"])) motivos.Add($"Falta la descripción del ítem {i + 1}");
                if (((decimal?)items[i]["cantidadItem"] ?? 0) <= 0) motivos.Add($"La cantidad del ítem {i + 1} debe ser mayor que cero");
                if (tipo != 7 && Vacio(items[i]["precioUnitarioItem"])) motivos.Add($"Falta el precio unitario del ítem {i + 1}");
            }
            var d = new Documento
            {
                Tipo = tipo, Timbrado = (string)de.SelectToken("datosTimbrado.numeroTimbrado"),
                Establecimiento = (int?)de.SelectToken("datosTimbrado.establecimientoCodigo") ?? 0, Punto = (int?)de.SelectToken("datosTimbrado.puntoExpedicionCodigo") ?? 0,
                Numero = (int?)de.SelectToken("datosTimbrado.numeroDocumento") ?? 0, Fecha = (DateTime?)de.SelectToken("datosGeneralesOperacion.fechaHoraEmision"),
                Ruc = (string)de.SelectToken("datosReceptor.rucReceptor"), Receptor = (string)de.SelectToken("datosReceptor.razonSocialReceptor"),
                Total = (decimal?)de.SelectToken("camposTotales.totalPagar") ?? 0
            };
            return Registrar(d, motivos, JsonConvert.DeserializeXmlNode(sobre.ToString(), "documento").DocumentElement, out rechazo);
        }

        // The document is kept with the authority's state: rejected with the reasons, else approved. One
        // that can't be identified (timbrado, number, date) gets no CDC and is not kept: rechazo says why.
        public Documento Registrar(Documento d, List<string> motivos, XmlElement contenido, out string rechazo)
        {
            rechazo = null;
            if (string.IsNullOrWhiteSpace(d.Timbrado) || d.Establecimiento <= 0 || d.Punto <= 0 || d.Numero <= 0 || d.Fecha == null)
            {
                rechazo = string.Join("; ", motivos.DefaultIfEmpty("Faltan el timbrado, el número o la fecha del documento"));
                return null;
            }
            if (!string.IsNullOrWhiteSpace(d.Ruc) && RucInvalido(d.Ruc) is string malo) motivos.Add(malo);
            if (Inutilizados.Any(r => Mismo(r, d) && d.Numero >= r.Desde && d.Numero <= r.Hasta)) motivos.Add($"El número {d.NumeroImpreso} está inutilizado");
            var anterior = Documentos.FirstOrDefault(x => x.Estado == Aprobado && x.Tipo == d.Tipo && x.Timbrado == d.Timbrado && x.NumeroImpreso == d.NumeroImpreso);
            if (anterior != null) motivos.Add($"El número {d.NumeroImpreso} ya tiene el documento aprobado {anterior.Cdc}");
            // CDC: kind, issuer's RUC and check digit, establishment, point, number, kind of taxpayer (2 a
            // company, whose RUCs begin with 80), date, kind of issue (1 normal), security code, check digit.
            string cdc = $"{d.Tipo:00}{emisor.PadLeft(8, '0')}{Dv(emisor)}{d.Establecimiento:000}{d.Punto:000}{d.Numero:0000000}" +
                         $"{(emisor.StartsWith("80") ? 2 : 1)}{d.Fecha:yyyyMMdd}1{azar.Next(1000000000):000000000}";
            d.Cdc = cdc + Dv(cdc);
            d.Id = ++Ultimo;
            d.Proceso = DateTime.Now;
            d.Estado = motivos.Count == 0 ? Aprobado : Rechazado;
            d.Mensaje = motivos.Count == 0 ? "Autorización del DE satisfactoria" : string.Join("; ", motivos);
            d.Xml = Firmar(d, contenido);
            Documentos.Add(d);
            Guardar();
            return d;
        }

        // The document as XML, signed (XML-DSig, enveloped, RSA) under DE Id="CDC", with its lookup address (dCarQR).
        string Firmar(Documento d, XmlElement contenido)
        {
            var xml = new XmlDocument();
            var rde = (XmlElement)xml.AppendChild(xml.CreateElement("rDE"));
            var de = (XmlElement)rde.AppendChild(xml.CreateElement("DE"));
            de.SetAttribute("Id", d.Cdc);
            de.AppendChild(xml.CreateElement("dFecFirma")).InnerText = DateTime.Now.ToString("s");
            de.AppendChild(xml.CreateElement("dRucEm")).InnerText = emisor;
            de.AppendChild(xml.CreateElement("dDVEmi")).InnerText = Dv(emisor);
            de.AppendChild(xml.ImportNode(contenido, true));
            var firma = new Firma(xml) { SigningKey = clave };
            var referencia = new Reference("#" + d.Cdc);
            referencia.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            firma.AddReference(referencia);
            firma.KeyInfo.AddClause(new RSAKeyValue(clave));
            firma.ComputeSignature();
            rde.AppendChild(xml.ImportNode(firma.GetXml(), true));
            rde.AppendChild(xml.CreateElement("gCamFuFD")).AppendChild(xml.CreateElement("dCarQR")).InnerText = UrlConsulta(d);
            return xml.OuterXml;
        }

        // A CDC begins with digits, which SignedXml takes for no Id: the element is found by its Id attribute.
        sealed class Firma : SignedXml
        {
            public Firma(XmlDocument xml) : base(xml) { }
            public override XmlElement GetIdElement(XmlDocument xml, string id) => xml.SelectSingleNode($"//*[@Id='{id}']") as XmlElement;
        }

        // The printable copy of the document (KuDE): a one-page PDF with its data.
        public byte[] Kude(Documento d) => PlainPdf.Write(new List<List<string>> { new List<string> {
            "KuDE de " + NombreTipo(d.Tipo), "", "CDC: " + d.Cdc, $"Emisor: RUC {emisor}-{Dv(emisor)}", $"Timbrado: {d.Timbrado}   Número: {d.NumeroImpreso}",
            $"Fecha de emisión: {d.Fecha:dd/MM/yyyy}", $"Receptor: {d.Receptor}   RUC: {d.Ruc}", "Total: " + d.Total.ToString("N0"),
            "Estado: " + d.Estado + (d.Cancelado ? " (cancelado)" : ""), "Consulte este documento en " + UrlConsulta(d) } });

        static bool Mismo(Rango r, Documento d) =>
            r.Tipo == d.Tipo && r.Timbrado == d.Timbrado && r.Establecimiento == d.Establecimiento && r.Punto == d.Punto;

        public string NuevoLote(List<string> cdcs)
        {
            string protocolo = (++Ultimo).ToString();
            Lotes[protocolo] = cdcs;
            foreach (var cdc in cdcs) Buscar(cdc).Protocolo = protocolo;
            Guardar();
            return protocolo;
        }

        // The cancellation of an approved document; null when it went through, else why not.
        public string Cancelar(string cdc, string motivo)
        {
            var d = Buscar(cdc);
            if (d == null) return "CDC inexistente: " + cdc;
            if (d.Estado != Aprobado) return $"El documento {d.Cdc} no está aprobado ({d.Estado})";
            if (d.Cancelado) return $"El documento {d.Cdc} ya está cancelado";
            if (string.IsNullOrWhiteSpace(motivo)) return "Falta el motivo de la cancelación";
            d.Cancelado = true;
            d.MotivoCancelacion = motivo.Trim();
            Guardar();
            return null;
        }

        // The voiding of a range of numbers of a timbrado that no approved document uses.
        public string Inutilizar(JObject e)
        {
            int Entero(string campo) => int.TryParse((string)e[campo], out int n) ? n : 0;
            var r = new Rango
            {
                Tipo = Entero("tipoDocumentoCodigo"), Timbrado = ((string)e["numeroTimbrado"] ?? "").Trim(), Establecimiento = Entero("establecimiento"),
                Punto = Entero("puntoExpedicion"), Desde = Entero("inicioRango"), Hasta = Entero("finRango"), Motivo = (string)e["motivo"]
            };
            if (r.Tipo <= 0 || r.Timbrado == "" || r.Timbrado == "0" || r.Establecimiento <= 0 || r.Punto <= 0 || r.Desde <= 0 || r.Hasta < r.Desde)
                return "El rango a inutilizar no es válido (tipo de documento, timbrado, establecimiento, punto de expedición, desde y hasta)";
            if (string.IsNullOrWhiteSpace(r.Motivo)) return "Falta el motivo de la inutilización";
            var usado = Documentos.FirstOrDefault(d => d.Estado == Aprobado && Mismo(r, d) && d.Numero >= r.Desde && d.Numero <= r.Hasta);
            if (usado != null) return $"El número {usado.NumeroImpreso} tiene el documento aprobado {usado.Cdc}";
            if (Inutilizados.Any(x => x.Tipo == r.Tipo && x.Timbrado == r.Timbrado && x.Establecimiento == r.Establecimiento && x.Punto == r.Punto && x.Desde <= r.Hasta && r.Desde <= x.Hasta))
                return $"El rango {r.Desde} al {r.Hasta} ya está inutilizado en parte";
            Inutilizados.Add(r);
            Guardar();
            return null;
        }

        // The receiver of an approved document issued to nobody in particular (no RUC).
        public string Nominar(JObject n)
        {
            var d = Buscar((string)n["cdc"]);
            string ruc = (string)n["rucReceptor"];
            if (d == null) return "CDC inexistente: " + (string)n["cdc"];
            if (d.Estado != Aprobado || d.Cancelado) return $"El documento {d.Cdc} no está aprobado o está cancelado";
            if (!string.IsNullOrWhiteSpace(d.Ruc)) return $"El documento {d.Cdc} ya tiene receptor (RUC {d.Ruc})";
            if (Vacio(n["razonSocialReceptor"])) return "Falta razonSocialReceptor";
            if (!string.IsNullOrWhiteSpace(ruc) && RucInvalido(ruc) is string malo) return malo;
            d.Ruc = ruc;
            d.Receptor = (string)n["razonSocialReceptor"];
            Guardar();
            return null;
        }
    }
}
