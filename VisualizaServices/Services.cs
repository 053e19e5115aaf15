/*
 * Four async helpers send a GET, or a POST of a UTF-8 JSON body, to a URI, require a success
 * status and parse the reply as a JSON object. They return that object or its re-serialized text.
 * Any exception is written to the console and yields null, or a RespuestaApi whose content is
 * "Error". Each call builds its own HttpClient, so calls share no state except the process-wide
 * TLS setting that the POST string variants assign.
 */
using System;
using System.Net;
using System.Net.Http;
using System.Text;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace VisualizaServices
{
    public class Services
    {
        public async Task<JObject> GetDatosAsync(string uri)
        {
            try
            {
                HttpClient httpClient = new HttpClient();
                // EnsureSuccessStatusCode throws on a non-2xx reply, so any failed request ends in
                // the catch below and returns null.
                HttpResponseMessage response = await httpClient.GetAsync(uri).ConfigureAwait(false);
                response.EnsureSuccessStatusCode();
                string content = await response.Content.ReadAsStringAsync();
                // JObject.Parse runs on the thread pool and throws unless the body is a JSON
                // object. A top-level array or plain text therefore also returns null.
                return await Task.Run(() => JObject.Parse(content));
            }
            catch (Exception e)
            {
                Console.WriteLine("Exception caught. " + e.Message);
                return null;
            }
        }

        public async Task<JObject> PostDatosAsync(string uri, string data)
        {
            try
            {
                HttpClient httpClient = new HttpClient();
                HttpResponseMessage response = await httpClient.PostAsync(uri, new StringContent(data, Encoding.UTF8, "application/json")).ConfigureAwait(false);
                response.EnsureSuccessStatusCode();
                string content = await response.Content.ReadAsStringAsync();
                return await Task.Run(() => JObject.Parse(content));
            }
            catch (Exception e)
            {
                Console.WriteLine("Exception caught. " + e.Message);
                return null;
            }
        }

        public async Task<string> StrGetDatosAsync(string uri)
        {
            try
            {
                HttpClient httpClient = new HttpClient();
                HttpResponseMessage response = await httpClient.GetAsync(uri).ConfigureAwait(false);
                response.EnsureSuccessStatusCode();
                string content = await response.Content.ReadAsStringAsync();
                JObject j = await Task.Run(() => JObject.Parse(content));
                // ToString re-emits the parsed object as indented JSON, so the caller gets
                // reformatted text rather than the raw body.
                return j.ToString();
            }
            catch (Exception e)
            {
                Console.WriteLine("Exception caught. " + e.Message);
                return null;
            }
        }

        public async Task<RespuestaApi> StrPostDatosAsync(string uri, string data)
        {
            // Both fields are assigned before the try so the unassigned struct can still be
            // returned from the catch.
            RespuestaApi rs;
            rs.statusCode = 0;
            rs.content = "";
            try
            {
                // This assignment changes the protocol for every later ServicePointManager
                // connection in the process, not just this request.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
                HttpClient httpClient = new HttpClient();
                HttpResponseMessage response = await httpClient.PostAsync(uri, new StringContent(data, Encoding.UTF8, "application/json")).ConfigureAwait(false);
                rs.content = await response.Content.ReadAsStringAsync();
                // For the int-backed HttpStatusCode enum this gives the numeric code, e.g. 404. If
                // the request throws earlier, statusCode stays 0.
                rs.statusCode = response.StatusCode.GetHashCode();
                response.EnsureSuccessStatusCode();
                string content = await response.Content.ReadAsStringAsync();
                JObject nResult = await Task.Run(() => JObject.Parse(content));
                rs.content = nResult.ToString();
                return rs;
            }
            catch (Exception e)
            {
                // On a non-2xx reply statusCode keeps the real code but the body read above is
                // replaced by "Error".
                Console.WriteLine("Exception caught. " + e.Message);
                rs.content = "Error";
                return rs;
            }
        }

        public async Task<string> StrPostDatosAsyncAl28102022(string uri, string data)
        {
            try
            {
                // Same flow as the method above, but a failure returns null instead of a status
                // and body pair.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
                HttpClient httpClient = new HttpClient();
                HttpResponseMessage response = await httpClient.PostAsync(uri, new StringContent(data, Encoding.UTF8, "application/json")).ConfigureAwait(false);
                response.EnsureSuccessStatusCode();
                string content = await response.Content.ReadAsStringAsync();
                JObject nResult = await Task.Run(() => JObject.Parse(content));
                return nResult.ToString();
            }
            catch (Exception e)
            {
                Console.WriteLine("Exception caught. " + e.Message);
                return null;
            }
        }

        /// <summary>
        /// Value type returned by StrPostDatosAsync, so each caller receives its own copy of the
        /// numeric status and the response text.
        /// </summary>
        public struct RespuestaApi
        {
            public int statusCode;
            public string content;
        }
    }
}
