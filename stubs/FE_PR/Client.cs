// Stand-in for the client of the electronic documents' REST service (the service at VENTASCONFIG.URL_API
// that sends a sale or a credit note to the tax authority and answers with its control code and QR).
// Only what the program calls: the client on a base address and an HttpClient, the two sends, their
// bodies and the answer. It posts the body as JSON and reads the answers from the JSON it gets back.
using System.Collections.Generic;
using System.Net.Http;
using System.Text;
using System.Threading.Tasks;
using Newtonsoft.Json;

namespace FE_PR
{
    /// <summary>The codes of the sales (CODVENTA) to send.</summary>
    public class SendFacturas
    {
        public string[] CodigoFactura { get; set; }
    }

    /// <summary>The codes of the returns (CODDEVOLUCION) to send as credit notes.</summary>
    public class SendNotaCredito
    {
        public string[] CodigoNotaCredito { get; set; }
    }

    /// <summary>The service's answer for one document.</summary>
    public class DE_Response
    {
        public string CodigoControl { get; set; }
        public string Qr { get; set; }
        public string Estado { get; set; }
        public string Mensaje { get; set; }
    }

    public class Client
    {
        private readonly string baseUrl;
        private readonly HttpClient http;

        public Client(string baseUrl, HttpClient httpClient)
        {
            this.baseUrl = (baseUrl ?? "").TrimEnd('/');
            http = httpClient;
        }

        public Task<List<DE_Response>> ProcesarFacturaAsync(SendFacturas body) => Enviar("api/FacturaElectronica/ProcesarFactura", body);

        public Task<List<DE_Response>> ProcesarNotaCreditoAsync(SendNotaCredito body) => Enviar("api/FacturaElectronica/ProcesarNotaCredito", body);

        private async Task<List<DE_Response>> Enviar(string ruta, object body)
        {
            var contenido = new StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json");
            using (var respuesta = await http.PostAsync(baseUrl + "/" + ruta, contenido).ConfigureAwait(false))
            {
                var texto = await respuesta.Content.ReadAsStringAsync().ConfigureAwait(false);
                if (!respuesta.IsSuccessStatusCode)
                    throw new HttpRequestException("The service answered " + (int)respuesta.StatusCode + ": " + texto);
                return JsonConvert.DeserializeObject<List<DE_Response>>(texto) ?? new List<DE_Response>();
            }
        }
    }
}
