// Stand-in for the card terminal service of SentEnviarTrasaccion, a plain one: a payment device and its
// network can't be rebuilt, so each transaction is approved as sent. It keeps each transaction in the pos
// folder under the data folder and answers with the fields that the clients read:
// - DinelcoCajaPosClient, under /cajapos-venta/transaction/: create (a new reference), query, cancel, and
//   reverse, which undoes an approved transaction (origExternalSystemReference) and records the reversal.
// - EnviarVentaAUX, under /pos/: venta-ux (card) and venta-qr (QR) take an invoice's amount and leave it
//   waiting; descuento confirms it by its bin and nsu, for the same amount.
// A refusal answers an error status with the error, message and statusCode fields that the clients read.
using System;
using System.Net;
using Newtonsoft.Json.Linq;

namespace Servicios
{
    static class Pos
    {
        static readonly Almacen transacciones = new Almacen("pos");

        public static void Transaccion(HttpListenerContext ctx)
        {
            var pedido = Programa.Json(ctx);
            string Clave(string referencia) => pedido.Value<string>("terminalId") + "_" + referencia;
            var referencia = pedido.Value<string>("externalSystemReference");
            if (string.IsNullOrWhiteSpace(referencia)) { Error(ctx, 400, "Falta externalSystemReference"); return; }
            JObject t;
            lock (transacciones)
            {
                switch (ctx.Request.Url.Segments[ctx.Request.Url.Segments.Length - 1])
                {
                    case "create":
                        if (transacciones.Leer(Clave(referencia)) != null) { Error(ctx, 409, "Referencia ya usada: " + referencia); return; }
                        if (pedido.Value<decimal>("amount") <= 0) { Error(ctx, 400, "Monto no valido"); return; }
                        t = Nueva("SALE", pedido, pedido.Value<decimal>("amount"), pedido.Value<string>("currency"));
                        break;
                    case "query":
                        t = transacciones.Leer(Clave(referencia));
                        if (t == null) { Error(ctx, 404, "Transaccion no encontrada: " + referencia); return; }
                        Programa.Responder(ctx, 200, t);
                        return;
                    case "cancel":
                        t = transacciones.Leer(Clave(referencia));
                        if (t == null) { Error(ctx, 404, "Transaccion no encontrada: " + referencia); return; }
                        if ((string)t["status"] != "APPROVED") { Error(ctx, 409, "La transaccion esta " + t["status"]); return; }
                        t["status"] = "CANCELLED";
                        break;
                    case "reverse":
                        if (transacciones.Leer(Clave(referencia)) != null) { Error(ctx, 409, "Referencia ya usada: " + referencia); return; }
                        var original = transacciones.Leer(Clave(pedido.Value<string>("origExternalSystemReference") ?? ""));
                        if (original == null) { Error(ctx, 404, "Transaccion original no encontrada"); return; }
                        if ((string)original["status"] != "APPROVED") { Error(ctx, 409, "La transaccion original esta " + original["status"]); return; }
                        original["status"] = "REVERSED";
                        transacciones.Guardar(Clave((string)original["externalSystemReference"]), original);
                        t = Nueva("REVERSE", pedido, original.Value<decimal>("amount"), (string)original["currency"]);
                        t["issuerName"] = original["issuerName"];
                        break;
                    default: Error(ctx, 404, "Operacion no disponible"); return;
                }
                transacciones.Guardar(Clave(referencia), t);
            }
            Programa.Responder(ctx, 200, t);
        }

        static JObject Nueva(string operacion, JObject pedido, decimal monto, string moneda)
        {
            var n = transacciones.Siguiente();
            return new JObject
            {
                ["id"] = n, ["operation"] = operacion, ["operationType"] = pedido["operationType"], ["status"] = "APPROVED",
                ["amount"] = monto, ["currency"] = moneda, ["externalSystemReference"] = pedido["externalSystemReference"],
                ["posTicketNumber"] = n.ToString("D8"), ["authorizationCode"] = (n % 1000000).ToString("D6"),
                ["authorizationDescription"] = "APROBADA", ["issuerName"] = pedido["issuerName"], ["trace"] = n.ToString("D6"),
            };
        }

        public static void VentaUX(HttpListenerContext ctx)
        {
            var pedido = Programa.Json(ctx);
            var accion = ctx.Request.Url.Segments[ctx.Request.Url.Segments.Length - 1];
            JObject venta;
            lock (transacciones)
            {
                if (accion == "descuento")
                {
                    var nsu = pedido.Value<string>("nsu") ?? "";
                    venta = transacciones.Leer("ux_" + nsu);
                    if (venta == null || (string)venta["bin"] != pedido.Value<string>("bin")) { Error(ctx, 404, "Venta no encontrada: " + nsu); return; }
                    if (venta.Value<int>("monto") != pedido.Value<int>("monto")) { Error(ctx, 400, "El monto no coincide con el de la venta"); return; }
                    if (venta.Value<bool>("confirmada")) { Error(ctx, 409, "La venta ya fue confirmada"); return; }
                    venta["confirmada"] = true;
                    venta["mensajeDisplay"] = "APROBADA";
                }
                else if (accion == "venta-ux" || accion == "venta-qr")
                {
                    if (pedido.Value<int>("monto") <= 0) { Error(ctx, 400, "Monto no valido"); return; }
                    var n = transacciones.Siguiente();
                    venta = new JObject
                    {
                        ["bin"] = accion == "venta-qr" ? "QR" : "000000", ["nsu"] = n.ToString("D6"), ["codigoAutorizacion"] = (n % 1000000).ToString("D6"),
                        ["nombreTarjeta"] = accion == "venta-qr" ? "QR" : "TARJETA", ["nroBoleta"] = pedido.Value<string>("facturaNro"),
                        ["monto"] = pedido["monto"], ["cuotas"] = pedido["cuotas"], ["confirmada"] = false, ["mensajeDisplay"] = "PENDIENTE DE CONFIRMACION",
                    };
                }
                else { Error(ctx, 404, "Operacion no disponible"); return; }
                transacciones.Guardar("ux_" + venta["nsu"], venta);
            }
            Programa.Responder(ctx, 200, venta);
        }

        static void Error(HttpListenerContext ctx, int estado, string mensaje) =>
            Programa.Responder(ctx, estado, new JObject { ["error"] = ((HttpStatusCode)estado).ToString(), ["message"] = mensaje, ["statusCode"] = estado });
    }
}
