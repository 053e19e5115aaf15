/*
 * Sends one customer's data to an external service and records the outcome. Iniciar reads the
 * customer's row from a database view and turns its first row into a JSON object. It posts that
 * JSON to the given link, stores the sent JSON and the reply in a log table, and parses the reply;
 * on a success status it writes the returned id back onto the customer. conex1 and Conexiones read
 * Configuracion.xml from the executable's folder, and Conexiones fills the three url_Conexion
 * fields. Each database step opens and closes the connection on its own.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using VisualizaServices;
using Newtonsoft.Json;
using Abd;
using System.Xml;
using System.Reflection;
using Newtonsoft.Json.Linq;

namespace VisualizaServicesCMD
{
    public class Program
    {
        /// <summary>
        /// These three fields stay empty until Conexiones runs on this instance, and each holds the
        /// value of the matching urlConex key.
        /// </summary>
        public string url_Conexion1 = "";
        public string url_Conexion2 = "";
        public string url_Conexion3 = "";
        /// <summary>
        /// Runs the whole flow for codCliente: read from the view, convert to JSON, post, log the
        /// call, then update the customer or write the reply to Log.txt. Codusuario and
        /// TipoFormulario are used only in the log row, and a null TipoFormulario is stored as an
        /// empty string.
        /// </summary>
        public void Iniciar(ulong codCliente, string Linkvisualiza, int Codusuario, string TipoFormulario)
        {
            Abd.Abd VarAbd = new Abd.Abd();
            SqlConnection MyConex1 = new SqlConnection();
            VisualizaServices.Services Cmt = new VisualizaServices.Services();
            Program P = new Program();

            SqlDataAdapter da;
            DataTable dt = new DataTable();

            //////Obtenemos la direccion ejecutable
            var ejecutable = Assembly.GetExecutingAssembly();
            var path = ejecutable.Location;
            string ficheroAbrir = path;
            ficheroAbrir = System.IO.Path.GetDirectoryName(path);
            // Log.txt sits beside the executable, and every write opens it in append mode, so
            // entries build up across runs.
            var exampleLogFile = ficheroAbrir + "\\Log.txt";


            // codCliente is a ulong, so the text it adds to the query is always plain digits.
            string sql = "SELECT * FROM V_MIGRACLIENTE_ELRIVO WHERE CODCLIENTE = " + codCliente.ToString();
            try
            {
                VarAbd.Abrir(ref MyConex1);
                da = new SqlDataAdapter(sql, MyConex1);
                da.Fill(dt);
                // The console message reports only the first row, and DataTableToJson also reads
                // only that row.
                if (dt.Rows.Count > 0)
                {
                    string recCli = "Se ha recuperado con éxito de la base de datos el cliente: " + dt.Rows[0]["id_paciente_alterno"].ToString();
                    Console.WriteLine(recCli);
                }
                else
                {
                    Console.WriteLine("El cliente no existe en la base de datos!");
                    VarAbd.Cerrar(ref MyConex1);
                    return;
                }
            }
            catch (Exception ex)
            {
                // MessageBox.Show is modal, so the console message and the Log.txt entry wait
                // until the box is dismissed.
                System.Windows.Forms.MessageBox.Show(ex.ToString());
                Console.WriteLine("Error al intentar recuperar el cliente en la base! /n" + ex.Message);
                using (StreamWriter file = new StreamWriter(exampleLogFile, true))
                {
                    file.WriteLine(DateTime.Now.ToShortDateString() + " " + DateTime.Now.ToLongTimeString() + " -- Error al intentar recuperar el cliente en la base: " + ex.Message);
                    file.Close();
                };
                VarAbd.Cerrar(ref MyConex1);
                return;
            }
            finally
            {
                VarAbd.Cerrar(ref MyConex1);

            }


            //CONVERTIMOS DATATABLE A JSON
            String json;
            json = DataTableToJson(dt);
            if (json == null)
            {
                return;
            }


            try
            {
                string MyJson = json.ToString();

                VisualizaServices.Services.RespuestaApi Responapi;
                // Reading .Result blocks until the post finishes, and any failure arrives wrapped
                // in an AggregateException. The outer catch then prints only its message, without
                // writing to Log.txt.
                Responapi = Cmt.StrPostDatosAsync(Linkvisualiza, MyJson).Result;

                Console.WriteLine(Responapi.content);

                //INSERTAMOS LOG DE TRANSACCIONES
                string strLog;

                // Only codCliente is formatted into the SQL text. GETDATE() stamps the row with
                // the database server's time, not this machine's.
                strLog = string.Format("INSERT INTO ONDAVISUALIZALOG (CODCLIENTE, FECGRA, JSONENVIADO, RESPUESTA, CODUSUARIO, TIPOFORMULARIO) VALUES \n({0},GETDATE(),@jsonEnviado,@respuesta, @codUsuario, @tipoFormulario)", codCliente);
                try
                {
                    VarAbd.Abrir(ref MyConex1);
                    SqlCommand cmd1;
                    cmd1 = new SqlCommand(strLog, MyConex1);
                    cmd1.Parameters.AddWithValue("@jsonEnviado", MyJson);
                    // The stored response is the reply body, one space, then the status code's
                    // text.
                    cmd1.Parameters.AddWithValue("@respuesta", Responapi.content + ' ' + Responapi.statusCode.ToString());
                    cmd1.Parameters.AddWithValue("@codUsuario", Codusuario.ToString());
                    cmd1.Parameters.AddWithValue("@tipoFormulario", TipoFormulario ?? "");
                    cmd1.ExecuteNonQuery();

                }
                catch (Exception exLog)
                {
                    Console.WriteLine("Error al insertar valores en el log! /n" + exLog.Message);
                    // This return means a failed log insert also skips the customer update below,
                    // even when the service replied with success.
                    return;
                }
                finally
                {
                    VarAbd.Cerrar(ref MyConex1);
                }


                // JObject.Parse throws if the reply body is not a JSON object, and the outer catch
                // handles it by printing the message.
                JObject json_obj = JObject.Parse(Responapi.content);
                JToken jstatus;
                jstatus = json_obj.GetValue("status");
                // GetValue returns null when the property is absent, so the ToString calls below
                // would throw into the outer catch.
                var jId = json_obj.GetValue("id_paciente_alterno");

                // Despite the names, strstatus holds the returned id_paciente_alterno and success
                // holds the status text.
                string strstatus = jId.ToString();
                string success = jstatus.ToString();


                // The match ignores case and accepts any status containing the word. For example,
                // "Success" becomes "SUCCESS" and passes.
                if (success.ToUpper().Contains("SUCCESS"))
                {

                    string sqlMod = "";
                    // The leading dashes form a SQL comment that ends at the \n, so the UPDATE on
                    // the next line still runs. codempresa is fixed at 1, and the one
                    // @codVisualiza value fills both CODVISUALIZA and NUMFICHA_VISTA.
                    sqlMod = string.Format(" -------- Actualiza cliente ----------------------- \n UPDATE CLIENTES SET VISUALIZA = 1 , CODVISUALIZA = @codVisualiza, NUMFICHA_VISTA = @codVisualiza \n   where codempresa = {0} and   codcliente = {1} ", 1, codCliente);

                    try
                    {
                        VarAbd.Abrir(ref MyConex1);
                        SqlCommand cmd0;
                        cmd0 = new SqlCommand(sqlMod, MyConex1);
                        cmd0.Parameters.AddWithValue("@codVisualiza", strstatus);
                        cmd0.ExecuteNonQuery();
                    }
                    catch (Exception exMod)
                    {
                        Console.WriteLine("Error al intentar actualizar el estado del cliente! /n" + exMod.Message);
                        using (StreamWriter file = new StreamWriter(exampleLogFile, true))
                        {
                            file.WriteLine(DateTime.Now.ToShortDateString() + " " + DateTime.Now.ToLongTimeString() + " -- Error al intentar actualizar el estado del cliente: " + exMod.Message);
                            file.Close();
                        };
                        VarAbd.Cerrar(ref MyConex1);
                        return;
                    }
                    finally
                    {
                        VarAbd.Cerrar(ref MyConex1);
                    }
                }
                else
                {
                    // When the status is not a success, the customer is left unchanged and the
                    // full reply JSON is appended to Log.txt.
                    using (StreamWriter file = new StreamWriter(exampleLogFile, true))
                    {
                        file.WriteLine(DateTime.Now.ToShortDateString() + " " + DateTime.Now.ToLongTimeString() + " -- Respuesta de Servicio: " + json_obj.ToString());
                        file.Close();
                    }
                }

            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }

        }
        static void Main(string[] args)
        {
        }


        /// <summary>
        /// Returns the value of the first add element whose key is urlConex1. It returns "" when no
        /// such element exists or when any read step throws.
        /// </summary>
        public static string conex1()
        {

            //Obtenemos la direccion ejecutable
            var ejecutable = Assembly.GetExecutingAssembly();
            var path = ejecutable.Location;
            string ficheroAbrir = path;
            ficheroAbrir = System.IO.Path.GetDirectoryName(path);
            FileInfo archivo = new FileInfo(ficheroAbrir + "\\Configuracion.xml");

            //Leer un XML
            try
            {

                XmlDocument Documento_XML = new XmlDocument();
                // With no resolver, loading the file does not fetch external entities or DTDs.
                Documento_XML.XmlResolver = null;
                Documento_XML.Load(archivo.FullName);
                // Seleccionar la primera etiqueta raiz.
                XmlNode nodoActual = Documento_XML.GetElementsByTagName("configuration").Item(0); //<--NOMBRE RAIZ

                // Seleccionar la primera etiqueta hija de la etiqueta raiz.
                XmlNode nodoHijoActual = nodoActual.ChildNodes.Item(0);

                // Ver la configuracion.
                foreach (XmlNode nodoini in nodoHijoActual.ChildNodes)
                {
                    if (nodoini.Name == "add")
                    {
                        // If an add element has no key attribute, GetNamedItem returns null and
                        // the resulting exception ends the whole read in the catch.
                        String llave = nodoini.Attributes.GetNamedItem("key").Value;
                        if (llave == "urlConex1")
                            return nodoini.Attributes.GetNamedItem("value").Value;

                    }
                }
                return "";
            }
            catch (Exception ex)
            {
                Console.WriteLine("Error al leer al intentar leer el Configuracion.xml " + ex.Message);
                return "";
            }
        }


        /// <summary>
        /// Builds one JSON object from the first row only, because the return sits inside the row
        /// loop. Each column name becomes a property name, and any column named codcliente in any
        /// letter case is skipped. For example, columns CODCLIENTE, id_paciente_alterno and NOMBRE
        /// give {"id_paciente_alterno": ..., "NOMBRE": ...}. It returns null only for a table with
        /// no rows.
        /// </summary>
        private string DataTableToJson(DataTable dt)
        {
            JObject _jsonData = new JObject();

            //Recorrer filas
            foreach (DataRow row in dt.Rows)
            {
                //recorrer columnas
                foreach (DataColumn col in dt.Columns)
                {
                    if ((col.ColumnName.ToLower().Equals("codcliente")) == false)
                        _jsonData.Add(new JProperty(col.ColumnName, row[col.ColumnName.ToString()]));

                }
                return _jsonData.ToString();
            }

            return null;
        }


        /// <summary>
        /// Unlike conex1, this keeps scanning after a match, so a key that appears twice ends with
        /// its last value. After an error, fields already set keep their new values and the rest
        /// keep their old ones.
        /// </summary>
        public void Conexiones()
        {
            //Obtenemos la direccion ejecutable
            var ejecutable = Assembly.GetExecutingAssembly();
            var path = ejecutable.Location;
            string ficheroAbrir = path;
            ficheroAbrir = System.IO.Path.GetDirectoryName(path);
            FileInfo archivo = new FileInfo(ficheroAbrir + "\\Configuracion.xml");

            //Leer un XML
            try
            {

                XmlDocument Documento_XML = new XmlDocument();
                Documento_XML.XmlResolver = null;
                Documento_XML.Load(archivo.FullName);
                // Seleccionar la primera etiqueta raiz.
                XmlNode nodoActual = Documento_XML.GetElementsByTagName("configuration").Item(0); //<--NOMBRE RAIZ

                // Seleccionar la primera etiqueta hija de la etiqueta raiz.
                XmlNode nodoHijoActual = nodoActual.ChildNodes.Item(0);

                // Ver la configuracion.
                foreach (XmlNode nodoini in nodoHijoActual.ChildNodes)
                {
                    if (nodoini.Name == "add")
                    {
                        String llave = nodoini.Attributes.GetNamedItem("key").Value;
                        if (llave == "urlConex1")
                            this.url_Conexion1 = nodoini.Attributes.GetNamedItem("value").Value;
                        if (llave == "urlConex2")
                            this.url_Conexion2 = nodoini.Attributes.GetNamedItem("value").Value;
                        if (llave == "urlConex3")
                            this.url_Conexion3 = nodoini.Attributes.GetNamedItem("value").Value;

                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are only printed, so callers cannot tell a failed read from missing keys
                // except by the fields still holding their earlier values.
                Console.WriteLine("Error al leer al intentar leer el Configuracion.xml " + ex.Message);
            }
        }

    }
}
