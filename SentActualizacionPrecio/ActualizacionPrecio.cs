/*
 * Applies bulk changes to sale prices and product costs for one company inside SQL Server
 * transactions, and reports how many rows matched. Two methods raise or lower values by a
 * percentage (PRECIOVENTA in PRECIO, or the three cost columns in PRODUCTOS). The other two
 * multiply by a conversion factor and also set CODMONEDA to the target currency. Each update
 * method opens its own connection through ser.Abrir and runs its UPDATE in a transaction named
 * "actualiza". It gets its row count from contar, whose reader its finally block closes. On any
 * failure the exception is shown in a message box and 1000000001 is returned instead of a count.
 */
using System;
using BD;
using System.Data.SqlClient;
using System.Data;
using System.Globalization;
using Funcion;
using Microsoft.VisualBasic;

namespace SentActualizacionPrecio
{
    public class ActualizacionPrecio
    {
        /// <summary>
        /// These hold the most recently built UPDATE and count statements; they are instance
        /// fields, so each call overwrites them.
        /// </summary>
        string sql, sql2;
        SqlCommand cmd, cmdc2;
        /// <summary>
        /// Receives the reader returned by contar; each update method's finally block closes it if
        /// set, which also closes contar's connection.
        /// </summary>
        SqlDataReader dr2;
        SqlDataAdapter da;
        SqlConnection cnn;
        BD.ABD ser;
        Funcion.Funcion sentFuncion;
        Funcion.Cadenas sentFuncionC;
        private long codA;
        decimal costo_promedio;
        DataSet ds;
        SqlTransaction myTrans;
        DataTable productos;
        private string strFecha;
        /// <summary>
        /// Used only to format the call timestamp into strFecha.
        /// </summary>
        private CultureInfo formato = new CultureInfo("es-PY", true);
        private DateTime fecha, b;
        private decimal cantidad, costo, costopromedio;
        public ActualizacionPrecio()
        {
            ser = new BD.ABD();
            sentFuncion = new Funcion.Funcion();
            sentFuncionC = new Funcion.Cadenas();
        }

        /// <summary>
        /// Parses with the invariant culture and NumberStyles.Float, so "12.5" gives 12.5 and a
        /// leading sign or exponent is accepted, but "12,5" throws FormatException because
        /// thousands separators are not allowed.
        /// </summary>
        private static decimal LeerNumero(string valor)
        {
            return decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Adds PorcenProcesar percent to PRECIOVENTA for the company's price rows, committing
        /// before counting, and returns the count of rows matching the same filters.
        /// </summary>
        public long actualizaPrecio(long CodEmpresa, string PorcenProcesar, int CanDecimales, string CondicionTipoCliente = "", string CondicionMoneda = "", string condiciones = "")
        {
            long Vcontar = 0;
            ser = new BD.ABD();
            cnn = new SqlConnection();
            cnn = ser.Abrir();
            ser = new BD.ABD();
            SqlCommand cmd = cnn.CreateCommand();
            SqlTransaction myTrans = null;
            cmd.Connection = cnn;
            // The name given here is the one passed to Rollback in the catch block.
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza");
            cmd.Transaction = myTrans;
            b = DateAndTime.Now;
            strFecha = Convert.ToString(b, formato);
            sql = "";
            // Example with @porcen 10 and CanDecimales 0: a price of 1000 becomes 1000 +
            // round(100, 0) = 1100; with -5 it becomes 950.
            sql = "UPDATE PRECIO SET PRECIOVENTA = PRECIOVENTA + round(((PRECIOVENTA * @porcen) / 100)," + Convert.ToString(CanDecimales) + ") FROM PRECIO PC, LINEA L, RUBRO R, PRODUCTOS P WHERE PC.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND PC.CODPRODUCTO = P.CODPRODUCTO AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
            // The fragments are appended directly after the last join condition, so each must
            // start with its own " AND ..." to extend the WHERE clause.
            if (CondicionMoneda != "") sql = sql + CondicionMoneda;
            if (CondicionTipoCliente != "") sql = sql + CondicionTipoCliente;
            if (condiciones != "") sql = sql + condiciones;
            try
            {
                // Parsing happens inside the try, so a malformed percentage ends in the catch
                // block and returns 1000000001.
                cmd.Parameters.AddWithValue("@porcen", LeerNumero(PorcenProcesar));
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
                sql2 = "";
                sql2 = "SELECT count(*) as CONTAR FROM LINEA L, RUBRO R, PRODUCTOS P, PRECIO PC  WHERE PC.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND PC.CODPRODUCTO = P.CODPRODUCTO AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
                if (CondicionMoneda != "") sql2 = sql2 + CondicionMoneda;
                if (CondicionTipoCliente != "") sql2 = sql2 + CondicionTipoCliente;
                if (condiciones != "") sql2 = sql2 + condiciones;
                // Commit comes before contar because contar reads on a separate connection, which
                // therefore sees the already committed prices.
                myTrans.Commit();
                // count(*) yields a single row, so the loop leaves Vcontar holding that one value.
                this.dr2 = this.contar(sql2);
                while (this.dr2.Read()) Vcontar = Convert.ToInt64(this.dr2["CONTAR"]);
                return Vcontar;
            }
            catch (Exception e)
            {
                Interaction.MsgBox(e.ToString());
                try
                {
                    // After a successful Commit the transaction's Connection is null, so a failure
                    // in contar skips the rollback instead of rolling back a completed
                    // transaction.
                    if (myTrans.Connection != null) myTrans.Rollback("actualiza");
                }
                catch (SqlException ex)
                {
                    if (myTrans.Connection != null)
                    {
                        // Both branches return the same value; only a SqlException from Rollback
                        // is caught here.
                        return 1000000000 + 1;
                    }
                }
                return 1000000000 + 1;
            }
            finally { ser.Cerrar(ref cnn); if (this.dr2 != null) this.dr2.Close(); }
        }
        /// <summary>
        /// Multiplies PRECIOVENTA by the CambioDirecto factor and sets CODMONEDA to codmoneda2 for
        /// matching price rows. It returns the number of rows that matched before the update.
        /// </summary>
        public long actualizaPrecioCambio(long CodEmpresa, string CambioDirecto, int CanDecimales, long codmoneda1, long codmoneda2, string CondicionMoneda = "", string condiciones = "")
        {
            long Vcontar = 0;
            ser = new BD.ABD();
            cnn = new SqlConnection();
            cnn = ser.Abrir();
            ser = new BD.ABD();
            SqlCommand cmd = cnn.CreateCommand();
            SqlTransaction myTrans = null;
            cmd.Connection = cnn;
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza");
            cmd.Transaction = myTrans;
            b = DateAndTime.Now;
            strFecha = Convert.ToString(b, formato);
            try
            {
                sql2 = "";
                sql2 = "SELECT count(*) as CONTAR FROM LINEA L, RUBRO R, PRODUCTOS P, PRECIO PC  WHERE PC.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND PC.CODPRODUCTO = P.CODPRODUCTO AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
                if (CondicionMoneda != "") sql2 = sql2 + CondicionMoneda;
                if (condiciones != "") sql2 = sql2 + condiciones;
                // The count runs before the UPDATE, while rows still carry their old values
                // (including CODMONEDA, which the update overwrites), so filters on those columns
                // still match.
                this.dr2 = this.contar(sql2);
                while (this.dr2.Read()) Vcontar = Convert.ToInt64(this.dr2["CONTAR"]);
                sql = "";
                // Example with @cambio 1.5 and CanDecimales 2: a price of 100 becomes round(150,
                // 2) = 150.00.
                sql = "UPDATE PRECIO SET PRECIOVENTA = round(PRECIOVENTA * @cambio," + Convert.ToString(CanDecimales) + "), CODMONEDA = " + Convert.ToString(codmoneda2) + " FROM PRECIO PC, LINEA L, RUBRO R, PRODUCTOS P WHERE PC.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND PC.CODPRODUCTO = P.CODPRODUCTO AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
                if (CondicionMoneda != "") sql = sql + CondicionMoneda;
                if (condiciones != "") sql = sql + condiciones;
                cmd.Parameters.AddWithValue("@cambio", LeerNumero(CambioDirecto));
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
                myTrans.Commit();

                return Vcontar;
            }
            catch (Exception e)
            {
                Interaction.MsgBox(e.ToString());
                try
                {
                    // Commit is the last step in the try, so a rollback is attempted here only for
                    // failures that happen before it.
                    myTrans.Rollback("actualiza");
                }
                catch (SqlException ex)
                {
                    if (myTrans.Connection != null)
                    {
                        return 1000000000 + 1;
                    }
                }
                return 1000000000 + 1;
            }
            finally { ser.Cerrar(ref cnn); if (this.dr2 != null) this.dr2.Close(); }
        }
        /// <summary>
        /// Runs a query on a connection opened through ser.Abrir and returns the open reader. The
        /// caller must close that reader to release the connection.
        /// </summary>
        public SqlDataReader contar(string Sentencia_sql)
        {
            BD.ABD aabd = new ABD();
            SqlConnection acnn = new SqlConnection();
            aabd = new ABD();
            acnn = ser.Abrir();
            SqlDataReader dr;
            string sSentencia_sql = "";
            sSentencia_sql = Sentencia_sql;
            try
            {
                cmd = new SqlCommand(sSentencia_sql, acnn);
                // CommandBehavior.CloseConnection ties the connection's lifetime to the reader,
                // which is why no connection is closed here.
                dr = cmd.ExecuteReader(CommandBehavior.CloseConnection);
                return dr;
            }
            finally
            {
            }
        }
        /// <summary>
        /// Applies the same percentage formula as actualizaPrecio to COSTOPP, COSTOANTERIOR and
        /// ULTIMOCOSTO in PRODUCTOS. The count runs after commit on contar's connection.
        /// </summary>
        public long actualizaCostoenPorcentaje(long CodEmpresa, string PorcenProcesar, int CanDecimales, long codmoneda1, string CondicionMoneda = "", string condiciones = "")
        {
            long Vcontar = 0;
            ser = new BD.ABD();
            cnn = new SqlConnection();
            cnn = ser.Abrir();
            ser = new BD.ABD();
            SqlCommand cmd = cnn.CreateCommand();
            SqlTransaction myTrans = null;
            cmd.Connection = cnn;
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza");
            cmd.Transaction = myTrans;
            b = DateAndTime.Now;
            strFecha = Convert.ToString(b, formato);
            sql = "";
            // Each of the three columns is computed from its own old value. For example, with
            // @porcen 20 and CanDecimales 2, a COSTOPP of 50 becomes 50 + round(10, 2) = 60.
            sql = "UPDATE PRODUCTOS SET " + " COSTOPP  = COSTOPP + round(((COSTOPP * @porcen) / 100)," + Convert.ToString(CanDecimales) + ")," + " COSTOANTERIOR  = COSTOANTERIOR + round(((COSTOANTERIOR * @porcen) / 100)," + Convert.ToString(CanDecimales) + ")," + " ULTIMOCOSTO  = ULTIMOCOSTO + round(((ULTIMOCOSTO * @porcen) / 100)," + Convert.ToString(CanDecimales) + ") FROM LINEA L, RUBRO R, PRODUCTOS P WHERE P.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
            if (CondicionMoneda != "") sql = sql + CondicionMoneda;
            if (condiciones != "") sql = sql + condiciones;
            try
            {
                cmd.Parameters.AddWithValue("@porcen", LeerNumero(PorcenProcesar));
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
                sql2 = "";
                sql2 = "SELECT count(*) as CONTAR FROM LINEA L, RUBRO R, PRODUCTOS P, PRECIO PC  WHERE PC.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND PC.CODPRODUCTO = P.CODPRODUCTO AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
                if (CondicionMoneda != "") sql2 = sql2 + CondicionMoneda;
                if (condiciones != "") sql2 = sql2 + condiciones;
                myTrans.Commit();
                this.dr2 = this.contar(sql2);
                while (this.dr2.Read()) Vcontar = Convert.ToInt64(this.dr2["CONTAR"]);
                return Vcontar;
            }
            catch (Exception e)
            {
                Interaction.MsgBox(e.ToString());
                try
                {
                    if (myTrans.Connection != null) myTrans.Rollback("actualiza");
                }
                catch (SqlException ex)
                {
                    if (myTrans.Connection != null)
                    {
                        return 1000000000 + 1;
                    }
                }
                return 1000000000 + 1;
            }
            finally { ser.Cerrar(ref cnn); if (this.dr2 != null) this.dr2.Close(); }
        }
        /// <summary>
        /// Multiplies the three cost columns in PRODUCTOS by CambioDirecto and sets their CODMONEDA
        /// to codmoneda2. As in actualizaPrecioCambio, the count is taken first and returned.
        /// </summary>
        public long actualizaCostoCambioDirecto(long CodEmpresa, string CambioDirecto, int CanDecimales, long codmoneda1, long codmoneda2, string CondicionMoneda = "", string condiciones = "")
        {
            long Vcontar = 0;
            ser = new BD.ABD();
            cnn = new SqlConnection();
            cnn = ser.Abrir();
            ser = new BD.ABD();
            SqlCommand cmd = cnn.CreateCommand();
            SqlTransaction myTrans = null;
            cmd.Connection = cnn;
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "actualiza");
            cmd.Transaction = myTrans;
            b = DateAndTime.Now;
            strFecha = Convert.ToString(b, formato);
            try
            {
                sql2 = "";
                sql2 = "SELECT count(*) as CONTAR FROM LINEA L, RUBRO R, PRODUCTOS P, PRECIO PC  WHERE PC.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND PC.CODPRODUCTO = P.CODPRODUCTO AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
                if (CondicionMoneda != "") sql2 = sql2 + CondicionMoneda;
                if (condiciones != "") sql2 = sql2 + condiciones;
                // The count is taken before the update changes CODMONEDA, so currency filters are
                // evaluated against the original currency.
                this.dr2 = this.contar(sql2);
                while (this.dr2.Read()) Vcontar = Convert.ToInt64(this.dr2["CONTAR"]);
                sql = "";
                // Example with @cambio 0.5 and CanDecimales 0: an ULTIMOCOSTO of 75 becomes
                // round(37.5, 0) = 38.
                sql = "UPDATE PRODUCTOS SET " + " COSTOPP  = round(COSTOPP * @cambio," + Convert.ToString(CanDecimales) + ")," + " ULTIMOCOSTO  = round(ULTIMOCOSTO * @cambio," + Convert.ToString(CanDecimales) + ")," + " COSTOANTERIOR  = round(COSTOANTERIOR * @cambio," + Convert.ToString(CanDecimales) + ")"
                          + ", CODMONEDA = " + Convert.ToString(codmoneda2) + " FROM LINEA L, RUBRO R, PRODUCTOS P WHERE P.CODEMPRESA = " + Convert.ToString(CodEmpresa) + " AND P.CODLINEA = L.CODLINEA AND P.CODRUBRO = R.CODRUBRO ";
                if (CondicionMoneda != "") sql = sql + CondicionMoneda;
                if (condiciones != "") sql = sql + condiciones;
                cmd.Parameters.AddWithValue("@cambio", LeerNumero(CambioDirecto));
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
                myTrans.Commit();
                return Vcontar;
            }
            catch (Exception e)
            {
                Interaction.MsgBox(e.ToString());
                try
                {
                    // Rollback uses the transaction name given at BeginTransaction. If it throws a
                    // SqlException, the method still returns 1000000001.
                    myTrans.Rollback("actualiza");
                }
                catch (SqlException ex)
                {
                    if (myTrans.Connection != null)
                    {
                        return 1000000000 + 1;
                    }
                }
                return 1000000000 + 1;
            }
            finally { ser.Cerrar(ref cnn); if (this.dr2 != null) this.dr2.Close(); }
        }
    }
}
