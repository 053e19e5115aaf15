/*
 * Creates, updates, deletes and reads rows of the TipoTarjeta table. Each public method opens its
 * own connection through ser.Abrir() and closes it before returning. The three writing methods run
 * one command inside a named ReadCommitted transaction and report failure through their return
 * value rather than by throwing. Text arguments that end up as "NULL" (any casing) go through
 * ValorSql and are sent as database nulls. The two readers return DataSets: one holds the codes
 * for a company, the other a single row with its null columns given defaults and its related
 * client and account descriptions added.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using Microsoft.VisualBasic;

namespace SentTipoTarjeta
{
    public class TipoTarjeta
    {
        /// <summary>
        /// The connection, transaction, SQL text and timestamp fields are replaced on every call,
        /// so overlapping calls on one instance would share them.
        /// </summary>
        private string sql;
        private BD.ABD ser = new BD.ABD();
        private Funcion.Funcion max = new Funcion.Funcion();
        private SqlCommand cmd;
        private DataSet ds;
        private SqlDataReader dr;
        private SqlDataAdapter da;
        private SqlConnection cnn;
        private SqlTransaction myTrans;
        private string strFecha;
        /// <summary>
        /// The true argument lets user overrides of the es-PY settings shape how the FECGRA
        /// timestamp is written.
        /// </summary>
        private CultureInfo formato = new CultureInfo("es-PY", true);
        private DateTime fecha;
        private DateTime b;

        public TipoTarjeta()
        {
        }

        /// <summary>
        /// Returns the new codtarjeta, or 0 on failure. The codtarjeta argument is ignored because
        /// the key is always recomputed.
        /// </summary>
        public int Insertar(int codtarjeta, int codUsuario, string codEmpresa, string numtipotarje, string destarjeta, string codcliente, string comision, string ivacomision, string renta, string ivarenta, string EnPromocion, string Fecha1, string Fecha2, string Puntaje, string ImporteBase, string CodCuenta, string codProcesadoraTarjeta, string codTipoTarjetaDe) 
        {
            
            cnn = new SqlConnection();
            cnn = ser.Abrir();

            // A "0" becomes "Null", which ValorSql matches without regard to case. For example,
            // codProcesadoraTarjeta "0" is stored as a database null.
            if (codProcesadoraTarjeta == "0") {
                codProcesadoraTarjeta = "Null";
            }

            if (codTipoTarjetaDe == "0") {
                codTipoTarjetaDe = "Null";
            }

            SqlCommand cmd = cnn.CreateCommand();

            // The checked cast throws OverflowException if the value does not fit in an int. This
            // runs before the try block, so that exception reaches the caller instead of producing
            // a 0 return.
            codtarjeta = checked((int) max.MaximoMas1("codtarjeta", "TipoTarjeta", cnn));

            // When the computed key is 0 the row is stored with key 1, which keeps the returned
            // code above 0, the value that signals failure.
            if (codtarjeta == 0)
            {
                codtarjeta = 1;
            }


            // Any text that parses to zero, such as "0" or "0.00", means no account. Text that
            // does not parse throws FormatException before the transaction exists.
            if (Convert.ToDouble(CodCuenta) == 0)
                CodCuenta = "NULL";

            // Takes the current time and writes it as text with es-PY formatting. FECGRA is
            // then sent as that string, not as a DateTime, so the server has to read the day-first
            // format.
            b = DateAndTime.Now;
            strFecha = Convert.ToString(b, this.formato);
           

            // The transaction name is reused by the Rollback call in the catch block.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoTarjetaInsertar");
            cmd.Connection = cnn;
            cmd.Transaction = myTrans;

            // Zero client codes are turned into nulls the same way as the account.
            if (Convert.ToDouble(codcliente) == 0)
                codcliente = "NULL";
 


            try
            {
                sql = "";
                sql = @"INSERT INTO TipoTarjeta(codtarjeta, CODUSUARIO, CODEMPRESA, numtipotarje, destarjeta, FECGRA, CODCLIENTE, COMISION, IVACOMISION, 
 RENTA, IVARENTA,ENPROMOCION,DESDEFECHA,HASTAFECHA,PUNTOAACUM,IMPORTEBASE,CODPLANCUENTA, CODTIPOTARJETADE, CODPROCESADORATARJETA) VALUES( @codtarjeta, @codUsuario, @codEmpresa, @numtipotarje, @destarjeta, 
@fecgra, @codcliente, @comision, @ivacomision, @renta, @ivarenta,
@enpromocion, @fecha1, @fecha2, @puntaje, @importebase, 
 @codcuenta, @codtipotarjetade , @codprocesadoratarjeta)";
                cmd.CommandText = sql;
                cmd.Parameters.AddWithValue("@codtarjeta", codtarjeta);
                cmd.Parameters.AddWithValue("@codUsuario", codUsuario);
                cmd.Parameters.AddWithValue("@codEmpresa", ValorSql(codEmpresa));
                cmd.Parameters.AddWithValue("@numtipotarje", numtipotarje);
                cmd.Parameters.AddWithValue("@destarjeta", destarjeta);
                // FECGRA is always the server call time taken above, not a value supplied by the
                // caller.
                cmd.Parameters.AddWithValue("@fecgra", strFecha);
                cmd.Parameters.AddWithValue("@codcliente", ValorSql(codcliente));
                cmd.Parameters.AddWithValue("@comision", ValorSql(comision));
                cmd.Parameters.AddWithValue("@ivacomision", ValorSql(ivacomision));
                cmd.Parameters.AddWithValue("@renta", ValorSql(renta));
                cmd.Parameters.AddWithValue("@ivarenta", ValorSql(ivarenta));
                cmd.Parameters.AddWithValue("@enpromocion", ValorSql(EnPromocion));
                // Fecha1 and Fecha2 are sent exactly as given and skip the NULL mapping, so the
                // server must be able to convert their text to DESDEFECHA and HASTAFECHA.
                cmd.Parameters.AddWithValue("@fecha1", Fecha1);
                cmd.Parameters.AddWithValue("@fecha2", Fecha2);
                cmd.Parameters.AddWithValue("@puntaje", ValorSql(Puntaje));
                cmd.Parameters.AddWithValue("@importebase", ValorSql(ImporteBase));
                cmd.Parameters.AddWithValue("@codcuenta", ValorSql(CodCuenta));
                cmd.Parameters.AddWithValue("@codtipotarjetade", ValorSql(codTipoTarjetaDe));
                cmd.Parameters.AddWithValue("@codprocesadoratarjeta", ValorSql(codProcesadoraTarjeta));
                cmd.ExecuteNonQuery();
                myTrans.Commit();
                return (codtarjeta);
            }
            catch (Exception erro)
            {
                Interaction.MsgBox(erro.ToString(), MsgBoxStyle.OkOnly, null);
                try
                {
                    myTrans.Rollback("TipoTarjetaInsertar");
                }
                catch (SqlException  ex)
                {
                    if (myTrans.Connection != null)
                    {
                        return (0);
                    }
                }
                return (0);
            }
            finally
            {
                // The connection is closed on every path, including the early returns inside the
                // catch.
                cnn.Close();
            }
        }

        /// <summary>
        /// The key text is trimmed and sent as a string parameter. The method returns true even
        /// when no row matched, because ExecuteNonQuery's row count is not checked.
        /// </summary>
        public bool Eliminar(string valor_de_la_clave_primaria)
        {
            cnn = new SqlConnection();
            cnn = ser.Abrir();

            SqlCommand cmd = cnn.CreateCommand();
            
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTipoTarjeta");
            cmd.Connection = cnn;
            cmd.Transaction = myTrans;
            try
            {
                sql = "";
                sql = "DELETE FROM TipoTarjeta WHERE codtarjeta = @codtarjeta";
                cmd.CommandText = sql;
                cmd.Parameters.AddWithValue("@codtarjeta", valor_de_la_clave_primaria.Trim());
                cmd.ExecuteNonQuery();
                myTrans.Commit();
                return (true);
            }
            catch (Exception erro)
            {
                try
                {
                    myTrans.Rollback("EliminarTipoTarjeta");
                }
                catch (SqlException ex)
                {
                    if (myTrans.Connection != null)
                    {
                        return (false);
                    }
                }
                return (false);
            }
            finally
            {
                cnn.Close();
            }
        }

        /// <summary>
        /// Updates only the user, account, description, timestamp, client, commission, rent,
        /// card-type and processor columns. Promotion, date range, points and base amount keep
        /// their stored values.
        /// </summary>
        public bool Modificar(int codtarjeta, int codUsuario, string numtipotarje, string destarjeta, string codcliente, string comision, string ivacomision, string renta, string ivarenta, string CodCuenta, string codProcesadoraTarjeta, string codTipoTarjetaDe)
        {
            cnn = new SqlConnection();
            cnn = ser.Abrir();
            
            // Uses the same "0" to null mapping as Insertar, so an update can clear the processor
            // or card-type link by passing "0".
            if (codProcesadoraTarjeta == "0") {
                codProcesadoraTarjeta = "Null";
            }

            if (codTipoTarjetaDe == "0") {
                codTipoTarjetaDe = "Null";
            }

            SqlCommand cmd = cnn.CreateCommand();

            // Writes the timestamp in the same es-PY text form as Insertar, so every modification
            // refreshes FECGRA.
            b = DateAndTime.Now;
            strFecha = Convert.ToString(b, formato);

            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "TipoTarjetaModificar");
            cmd.Connection = cnn;
            cmd.Transaction = myTrans;

            if (Convert.ToDouble(CodCuenta) == 0) {
                CodCuenta = "NULL";
            }

            try
            {
                // Unlike Insertar, this conversion happens inside the try, so non-numeric client
                // text leads to a rollback and a false return.
                if (Convert.ToDouble(codcliente) == 0)
                    codcliente = "NULL";
                sql = "";
                sql = "UPDATE TipoTarjeta SET CODUSUARIO = @codUsuario, CODPLANCUENTA = @codcuenta, destarjeta = " 
                + "@destarjeta, FECGRA = @fecgra, CODCLIENTE = @codcliente" + ", comision = @comision, ivacomision = @ivacomision, renta = @renta, ivarenta = @ivarenta , codtipotarjetade = @codtipotarjetade, CODPROCESADORATARJETA = " 
 + "@codprocesadoratarjeta" + @"
WHERE codtarjeta = @codtarjeta";
                cmd.CommandText = sql;
                // The user and key are sent as strings, leaving the server to convert them to the
                // column types.
                cmd.Parameters.AddWithValue("@codUsuario", Convert.ToString(codUsuario));
                cmd.Parameters.AddWithValue("@codcuenta", ValorSql(CodCuenta));
                cmd.Parameters.AddWithValue("@destarjeta", destarjeta);
                cmd.Parameters.AddWithValue("@fecgra", strFecha);
                cmd.Parameters.AddWithValue("@codcliente", ValorSql(codcliente));
                cmd.Parameters.AddWithValue("@comision", ValorSql(comision));
                cmd.Parameters.AddWithValue("@ivacomision", ValorSql(ivacomision));
                cmd.Parameters.AddWithValue("@renta", ValorSql(renta));
                cmd.Parameters.AddWithValue("@ivarenta", ValorSql(ivarenta));
                cmd.Parameters.AddWithValue("@codtipotarjetade", ValorSql(codTipoTarjetaDe));
                cmd.Parameters.AddWithValue("@codprocesadoratarjeta", ValorSql(codProcesadoraTarjeta));
                cmd.Parameters.AddWithValue("@codtarjeta", Convert.ToString(codtarjeta));
                cmd.ExecuteNonQuery();
                myTrans.Commit();
                return (true);
            }
            catch (Exception erro)
            {
                try
                {
                    // The rollback names the transaction "TipoTarjetaInsertar", not the name this
                    // method used when opening it.
                    myTrans.Rollback("TipoTarjetaInsertar");
                }
                catch (SqlException ex)
                {
                    if (myTrans.Connection != null)
                    {
                        return (false);
                    }
                }
                return (false);
            }
            finally
            {
                cnn.Close();
            }
        }

        /// <summary>
        /// Returns one table with a codtarjeta column for every row of the company, in no defined
        /// order.
        /// </summary>
        public DataSet DsRecorrerCodigo(long cod_empresa)
        {
            cnn = new SqlConnection();
            cnn = ser.Abrir();
           
            da = new SqlDataAdapter(); 
            da = new SqlDataAdapter("SELECT codtarjeta FROM TipoTarjeta WHERE CODEMPRESA = " + Convert.ToString(cod_empresa) + @"", cnn);
 
            ds = new DataSet();
            // Fill leaves an already open connection open, which is why Close is called explicitly
            // afterwards.
            da.Fill(ds);
            
            cnn.Close();
            return (ds);
        }

        /// <summary>
        /// Returns at most one row for the given code within the company. Every nullable column is
        /// defaulted so callers can read values without null checks.
        /// </summary>
        public DataSet DsRecorrerDescripcion(long codigo_de_busqueda, long cod_empresa)
        {
            cnn = new SqlConnection();
            cnn = ser.Abrir();

           
            da = new SqlDataAdapter();  
            // Client number and name come from correlated subqueries on CLIENTES, cut to 10 and 40
            // characters, and fall back to an empty string when no client is linked. Account
            // number and description are looked up in PLANCUENTAS for the same company. Dates are
            // returned as dd/mm/yyyy text using style 103, or as an empty string when they are
            // null.
            da = new SqlDataAdapter(@"SELECT RTRIM(T.destarjeta) AS destarjeta, RTRIM(T.numtipotarje) AS numtipotarje, ISNULL(T.CODCLIENTE,0) AS CODCLIENTE, 
ISNULL(T.COMISION,0) AS COMISION, ISNULL(T.IVACOMISION,0) AS IVACOMISION, ISNULL(T.RENTA,0) AS RENTA, ISNULL(T.IVARENTA,0) AS IVARENTA, 
ISNULL(RTRIM(CAST((SELECT RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES CL WHERE CL.CODCLIENTE = T.CODCLIENTE) AS VARCHAR(10))),'')  AS NUMCLIENTE, 
ISNULL(rtrim(cast((SELECT RTRIM(RTRIM(CL.APELLIDO)+', '+ RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE FROM CLIENTES CL WHERE CL.CODCLIENTE = T.CODCLIENTE) AS VARCHAR(40))),'') 
AS NOMBRECLIENTE, isnull(T.CODPLANCUENTA,0) as CODPLANCUENTA, isnull((Select rtrim(PLA.NUMPLANCUENTA) from PLANCUENTAS PLA where PLA.CODPLANCUENTA = T.CODPLANCUENTA 
and PLA.CODEMPRESA = " + Convert.ToString(cod_empresa) + @"), '') as NUMPLANCUENTA,
isnull((Select rtrim(PLA.DESPLANCUENTA) from PLANCUENTAS PLA where PLA.CODPLANCUENTA = T.CODPLANCUENTA 
and PLA.CODEMPRESA = " + Convert.ToString(cod_empresa) + @"), '') as DESPLANCUENTA,ISNULL(T.ENPROMOCION,0) AS ENPROMOCION,ISNULL(CONVERT(VARCHAR(10),T.DESDEFECHA,103),'') AS DESDEFECHA,
ISNULL(CONVERT(VARCHAR(10),T.HASTAFECHA,103),'') AS HASTAFECHA,ISNULL(T.PUNTOAACUM,0) AS PUNTOAACUM,
ISNULL(T.IMPORTEBASE,0) AS IMPORTEBASE, 
ISNULL(CODTIPOTARJETADE, 0) AS CODTIPOTARJETADE , 
ISNULL(CODPROCESADORATARJETA, 0) AS CODPROCESADORATARJETA
 FROM TipoTarjeta T WHERE T.codtarjeta = " + Convert.ToString(codigo_de_busqueda) + @" AND T.CODEMPRESA = " + Convert.ToString(cod_empresa) + " "

, cnn);
            ds = new DataSet();
            da.Fill(ds);

            cnn.Close();
            return (ds);
        }

        /// <summary>
        /// Maps "NULL" in any casing to DBNull.Value and passes every other string through
        /// unchanged, including null, to be converted by the column type on the server.
        /// </summary>
        private static object ValorSql(string valor)
        {
            if (string.Equals(valor, "NULL", StringComparison.OrdinalIgnoreCase))
                return DBNull.Value;
            return valor;
        }
    }
}
