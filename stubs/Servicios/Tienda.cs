// Stand-in for two web services that the program tells of its sales:
// - the shop (APIShopping.APIShopping, at the APIShopping key of ElriVo.xml), under /shopping: each
//   document posted ({tipo, codigo, cdc}) is kept in the tienda folder under the data folder: FACT an
//   invoice, NCR a credit note, and AFACT cancels an invoice that it holds. It answers the document kept.
// - the mobile top-up service (send_sale, at the Minicarga key of ElriVo.xml, which the database's MINICARGA
//   procedure calls for VentasDistribuidora.WS_paminicarga), under /rest/index.php/send_sale: each top-up
//   (username, msisdn, amount) is numbered and kept in the recargas folder; it answers its number.
// A refusal answers an error status with its reason.
using System;
using System.Globalization;
using System.Linq;
using System.Net;
using Newtonsoft.Json.Linq;

namespace Servicios
{
    static class Tienda
    {
        static readonly Almacen documentos = new Almacen("tienda"), recargas = new Almacen("recargas");

        public static void Documento(HttpListenerContext ctx)
        {
            var pedido = Programa.Json(ctx);
            string tipo = pedido.Value<string>("tipo"), codigo = pedido.Value<string>("codigo");
            if (string.IsNullOrWhiteSpace(codigo)) { Programa.Responder(ctx, 400, "text/plain", "Falta el codigo"); return; }
            JObject documento;
            lock (documentos)
            {
                switch (tipo)
                {
                    case "FACT": case "NCR":
                        documento = new JObject { ["tipo"] = tipo, ["codigo"] = codigo, ["cdc"] = pedido["cdc"], ["estado"] = "EMITIDO", ["fecha"] = DateTime.Now };
                        break;
                    case "AFACT":
                        documento = documentos.Leer("FACT-" + codigo);
                        if (documento == null) { Programa.Responder(ctx, 404, "text/plain", "Factura no registrada: " + codigo); return; }
                        documento["estado"] = "ANULADO";
                        tipo = "FACT";
                        break;
                    default: Programa.Responder(ctx, 400, "text/plain", "Tipo de documento no valido: " + tipo); return;
                }
                documentos.Guardar(tipo + "-" + codigo, documento);
            }
            Programa.Responder(ctx, 200, documento);
        }

        public static void Recarga(HttpListenerContext ctx)
        {
            var q = ctx.Request.QueryString;
            var telefono = (q["msisdn"] ?? "").Trim();
            if (string.IsNullOrEmpty(q["username"]) || telefono.Length == 0 || !telefono.All(char.IsDigit)
                || !decimal.TryParse((q["amount"] ?? "").Replace(',', '.'), NumberStyles.Number, CultureInfo.InvariantCulture, out var monto) || monto <= 0)
            {
                Programa.Responder(ctx, 400, "text/plain", "Datos de la recarga no validos");
                return;
            }
            var n = recargas.Siguiente();
            recargas.Guardar(n.ToString(), new JObject { ["numero"] = n, ["username"] = q["username"], ["msisdn"] = telefono, ["amount"] = monto, ["fecha"] = DateTime.Now });
            Programa.Responder(ctx, 200, "text/plain", n.ToString());
        }
    }
}
