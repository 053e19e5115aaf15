// Stand-in for the Visualiza service that VisualizaServicesCMD.Program.Iniciar posts a customer to (the
// addresses urlConex1 to urlConex3 of Configuracion.xml): each customer posted (one JSON object, the columns
// of V_MIGRACLIENTE_ELRIVO) is kept as a patient under its id_paciente_alterno, in the folder of its address
// under visualiza in the data folder, a new post of the same patient replacing it; the answer gives the
// status and the id under which it is kept, which the caller reads.
using System.Net;
using Newtonsoft.Json.Linq;

namespace Servicios
{
    static class Visualiza
    {
        public static void Atender(HttpListenerContext ctx)
        {
            var paciente = Programa.Json(ctx);
            var id = ((string)paciente["id_paciente_alterno"])?.Trim();
            if (string.IsNullOrEmpty(id))
            {
                Programa.Responder(ctx, 400, new JObject { ["status"] = "error", ["message"] = "Falta id_paciente_alterno" });
                return;
            }
            new Almacen("visualiza/" + ctx.Request.Url.AbsolutePath.Substring("/visualiza/".Length).Trim('/').Replace('/', '_')).Guardar(id, paciente);
            Programa.Responder(ctx, 200, new JObject { ["status"] = "success", ["id_paciente_alterno"] = id });
        }
    }
}
