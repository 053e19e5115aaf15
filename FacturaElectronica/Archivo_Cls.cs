using System;
using System.Net.Http;
using Newtonsoft.Json;
using System.Threading.Tasks;

namespace FacturaElectronica
{
    public class FacturaQrClient
    {
        public async Task<string> Peticion( string codventa)
        {
            // A new HttpClient is created and disposed on every call.
            using (HttpClient httpClient = new HttpClient())
            {
                // Any exception, including network and JSON failures, propagates to the caller.
                try
                {
                    // Construir la URL de tu API con el parámetro
                    string apiUrl = Properties.Settings.Default.FacturaElectronica_ConsultasFactura;
                    // The code is appended to the query string unencoded, so characters like & or
                    // # in codventa change the request.
                    string parametro = codventa;

                    // Añadir el parámetro a la URL
                    string urlConParametro = apiUrl + "?codigo=" + parametro;
                    // Realizar la solicitud GET a la API
                    HttpResponseMessage response = await httpClient.GetAsync(urlConParametro);

                    // Any non-success status produces an exception, so the returned string is
                    // only ever the QR text.
                    if (response.IsSuccessStatusCode)
                    {
                        // Leer y manejar la respuesta
                        string apiResponse = await response.Content.ReadAsStringAsync();
                        // Only Qr is read; the other properties exist so the JSON response maps
                        // onto this type, and fields absent from the response stay null.
                        Estructura estructura = JsonConvert.DeserializeObject<Estructura>(apiResponse);
                        return estructura.Qr;
                    }
                    else
                    {
                        // Manejar errores en la respuesta
                        throw new HttpRequestException("La solicitud a la API falló. Código de estado: " + response.StatusCode);
                    }
                }
                catch (Exception ex)
                {
                    // Manejar otras excepciones
                    throw;
                }
            }
        }

    }
    class Estructura
    {
        public string NumeroComprobante { get; set; }
        public string CodigoControl { get; set; }

        public string NumeroTimbrado { get; set; }

        public string Estado { get; set; }
        public string EstadoResultado { get; set; }
        public string DescripcionResultado { get; set; }
        public string NumeroLote { get; set; }
        public string RespuestaProcesoLote { get; set; }
        public string TipoComprobante { get; set; }
        public string XmlContent { get; set; }
        public string NumeroRuc { get; set; }
        public string SendPost { get; set; }
        public string Fecha { get; set; }
       public string PdfBase64 { get; set; }
        public string MontoTotal { get; set; }
        public string Qr { get; set; }
    }
}
