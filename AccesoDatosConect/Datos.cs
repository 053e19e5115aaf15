/*
 * Runs a caller-supplied SQL statement against a fixed database using Windows authentication,
 * reads through any returned rows without keeping them, then closes the reader and connection.
 */
using System.Data.SqlClient;

namespace AccesoDatos.Conect
{

    public class Datos
    {
        public Datos()
        {
        }
        /// <summary>
        /// The argument is used as the whole command text; connection or SQL errors propagate as
        /// exceptions, so "ok" is returned only when the statement ran.
        /// </summary>
        public static string Sentencia(string a)
        {
            SqlCommand comando;
            SqlConnection conexion;

            //Datos para poder entrar
            string cadenaConexion = "workstation id=equipo.example;packet size=4096;integrated security=SSPI;data source=equipo.example;persist security info=False;initial catalog=Net";


            conexion = new SqlConnection(cadenaConexion);
            SqlDataReader lector = null;

            //se le dice que los datos r los que x parametro me lleguen
            string consulta = a;


            try
            {
                conexion.Open();

                try
                {
                    comando = new SqlCommand(consulta, conexion);

                    lector = comando.ExecuteReader();


                    while (lector.Read())
                    {
                    }
                }
                finally
                {
                    // Stays null if ExecuteReader throws, so nothing is closed then.
                    if (lector != null)
                    {
                        lector.Close();
                    }
                }
            }
            finally
            {
                conexion.Close();
            }


            return "ok";


        }

    }

}
