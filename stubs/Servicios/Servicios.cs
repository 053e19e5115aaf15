// Stand-in for the program's outside services, which can't be had here, on this machine: mail (SMTP,
// Correo.cs), the DataScan document service (SOAP, DataScan.cs), Visualiza (Visualiza.cs), the card
// terminal service (Pos.cs), the shop and the mobile top-up service (Tienda.cs). Each keeps what it is
// sent in its own folder under the data folder. Settings are arguments:
//   --smtp N (2525: mail)  --http N (8080: the web services, each under its own path)  --data DIR (data beside the exe)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Servicios
{
    static class Programa
    {
        public static string Datos;

        // The web services by the start of their path.
        static readonly (string ruta, Action<HttpListenerContext> servicio)[] Rutas =
        {
            ("/DataScanWebService/ServiceEJB", DataScan.Atender),
            ("/visualiza/", Visualiza.Atender),
            ("/cajapos-venta/transaction/", Pos.Transaccion),
            ("/pos/", Pos.VentaUX),
            ("/shopping", Tienda.Documento),
            ("/rest/index.php/send_sale", Tienda.Recarga),
        };

        static int Main(string[] args)
        {
            int http = 8080, smtp = 2525;
            Datos = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data");
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i].TrimStart('-').ToLowerInvariant())
                {
                    case "http": http = int.Parse(args[i + 1]); break;
                    case "smtp": smtp = int.Parse(args[i + 1]); break;
                    case "data": Datos = Path.GetFullPath(args[i + 1]); break;
                    default: Console.Error.WriteLine("unknown setting " + args[i]); return 2;
                }
            }
            Directory.CreateDirectory(Datos);
            Correo.Iniciar(smtp);
            var oyente = new HttpListener();
            oyente.Prefixes.Add($"http://localhost:{http}/");
            oyente.Prefixes.Add($"http://127.0.0.1:{http}/");
            oyente.Start();
            Console.WriteLine($"services stand-in: mail on localhost:{smtp}, web services on http://localhost:{http}/ (data {Datos})");
            while (true)
            {
                var ctx = oyente.GetContext();
                new Thread(() => Atender(ctx)) { IsBackground = true }.Start();
            }
        }

        static void Atender(HttpListenerContext ctx)
        {
            try
            {
                var ruta = ctx.Request.Url.AbsolutePath;
                var servicio = Rutas.FirstOrDefault(r => ruta.StartsWith(r.ruta, StringComparison.OrdinalIgnoreCase)).servicio;
                if (servicio == null) Responder(ctx, 404, "text/plain", "no service at " + ruta);
                else servicio(ctx);
            }
            catch (Exception e)
            {
                Console.Error.WriteLine(e);
                try { Responder(ctx, 500, "text/plain", e.Message); } catch (Exception) { }
            }
        }

        public static string Cuerpo(HttpListenerContext ctx)
        {
            using (var lector = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) return lector.ReadToEnd();
        }

        public static JObject Json(HttpListenerContext ctx) => JObject.Parse(Cuerpo(ctx));

        public static void Responder(HttpListenerContext ctx, int estado, string tipo, string texto)
        {
            var bytes = Encoding.UTF8.GetBytes(texto);
            ctx.Response.StatusCode = estado;
            ctx.Response.ContentType = tipo + "; charset=utf-8";
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        public static void Responder(HttpListenerContext ctx, int estado, JToken json) => Responder(ctx, estado, "application/json", json.ToString(Formatting.None));
    }

    // A service's records: one JSON file each, named by its key, in the service's folder under the data folder.
    sealed class Almacen
    {
        readonly string carpeta;
        public Almacen(string nombre) { carpeta = Path.Combine(Programa.Datos, nombre); Directory.CreateDirectory(carpeta); }

        string Archivo(string clave) => Path.Combine(carpeta, string.Concat(clave.Select(c => Path.GetInvalidFileNameChars().Contains(c) ? '_' : c)) + ".json");

        public JObject Leer(string clave)
        {
            lock (this) return File.Exists(Archivo(clave)) ? JObject.Parse(File.ReadAllText(Archivo(clave))) : null;
        }

        public void Guardar(string clave, JObject registro)
        {
            lock (this) File.WriteAllText(Archivo(clave), registro.ToString());
        }

        // The next number of the records that are numbered, 1 for the first.
        public long Siguiente()
        {
            lock (this)
            {
                var contador = Path.Combine(carpeta, "ultimo.txt");
                long n = File.Exists(contador) ? long.Parse(File.ReadAllText(contador)) + 1 : 1;
                File.WriteAllText(contador, n.ToString());
                return n;
            }
        }
    }
}
