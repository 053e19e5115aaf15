' Keeps the CUENTASUCURSAL rows that link a product and a branch to five ledger accounts
' (merchandise, cost, private sale, public sale and exempt sale), and reads product and account
' data back for display. Each write method opens sqlc through ser and starts a named ReadCommitted
' transaction. It binds the shared cmd to that transaction, runs one statement, passes cmd to the
' audit call and then commits. On an exception it rolls back and returns False, and Finally closes
' the connection. The read methods reuse the same connection, command and sql fields with a new
' SqlDataAdapter, so overlapping calls on one instance would overwrite each other's command state.
Imports System.Data.SqlClient
Imports Funcion
Imports SentAuditoria.Auditoria
Imports BD.ABD
Imports System.Data


Public Class CuentaProductoSucursal

    Private objFuncion As New Funcion.Funcion

    Private ReadOnly auditoria As New SentAuditoria.Auditoria

    Private ReadOnly ser As New BD.ABD
    Private sqlc As New SqlConnection                   'ABRIR LA CONEXION A LA BASE DE DATOS
    ''' <summary>
    ''' One command object serves every method, and each method sets its Connection, Transaction,
    ''' CommandText and Parameters again before use.
    ''' </summary>
    Private ReadOnly cmd As New SqlCommand              'PERMITIR MANDAR INSTRUCCIONES HACIA EL MOTOR ACTIVO
    ''' <summary>
    ''' Holds only the transaction of the write now running, and each Insertar, Modificar or
    ''' Eliminar call replaces it.
    ''' </summary>
    Private myTrans As SqlTransaction                   'DAR RESPUESTAS DESDE EL MOTOR ACTIVO

    Private sql As String

    ''' <summary>
    ''' DsRecorrerCodigo clears and refills this one table on each call, so a table returned by an
    ''' earlier call changes when the method runs again.
    ''' </summary>
    Private ReadOnly dtCodigo As New DataTable("CODIGO")                      'CONTENIDO DE TABLA VIRTUAL
    Private ReadOnly dtDescripcion As New DataTable("DESCRIPCION")            'CONTENIDO DE TABLA VIRTUAL

    Private dr As SqlDataReader                         'ALMACENA Y ENVIA INFORMACION
    Private da As SqlDataAdapter                        'REALIZA LAS RELACIONES
    Private auxdecimal As Integer

    'Convierte el texto "Null" en un valor nulo para los parametros
    Private Function ValorParametro(ByVal valor As String) As Object
        ' The write methods set this marker for an account code of "0". For example "0" becomes
        ' "Null", which becomes DBNull, so the column is stored as NULL rather than 0. Any other
        ' string, including an empty one, is passed through as text.
        If valor = "Null" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

#Region "FUNCION INSERTAR"
    ''' <summary>
    ''' Account codes go into the row, while the num* arguments and producto are used only to build
    ''' the audit description text.
    ''' </summary>
    Public Function Insertar(ByVal codproducto As Long, ByVal producto As String, ByVal codsucursal As String, ByVal numsucursal As String, ByVal mercaderia As String, ByVal nummercaderia As String, ByVal costo As String, ByVal numcosto As String, ByVal privado As String, ByVal numprivado As String, ByVal publico As String, ByVal numpublico As String, ByVal exenta As String, ByVal numexenta As String, ByVal dtdetalle As DataTable, ByVal codfamilia As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'ABRIR LA CONEXION A LA BASE DE DATOS
        ser.Abrir(sqlc)

        'CONFIGURAR TRANSACCION  (LECTURA CONFIRMADA) CUANDO LA SECUENCIA UNA DE LAS TRANSACCIONES INSERTA UNA FILA EN EL RANGO IMPACTADO POR UNA INSTRUCCION SE EMITE UN BLOQUEO
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCuentaProducto")

        'LIGAR EL COMMAND CON LA CONEXION Y CON LA TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        'Verifica para cargar NULL automaticamente
        If mercaderia = "0" Then
            mercaderia = "Null"
        End If
        If costo = "0" Then
            costo = "Null"
        End If
        If privado = "0" Then
            privado = "Null"
        End If
        If publico = "0" Then
            publico = "Null"
        End If
        If exenta = "0" Then
            exenta = "Null"
        End If


        Try

            sql = ""
            ' Product, user and company codes are concatenated into the text as numbers, while
            ' branch and account codes go in as parameters. FECGRA takes the database server's
            ' time.
            sql = sql & "INSERT INTO CUENTASUCURSAL(CODSUCURSAL,CODPRODUCTO, CUENTAMERCADERIA, CUENTACOSTO, CUENTAVENTAPRIVADO, CUENTAVENTAPUBLICO, CUENTAVENTAEXENTA, CODUSUARIO, CODEMPRESA, FECGRA) "
            sql = sql & " VALUES(@CODSUCURSAL, " & codproducto & " , @MERCADERIA, @COSTO, @PRIVADO ,@PUBLICO,@EXENTA, " & codUsuario & ", " & codEmpresa & ", GETDATE())" & vbCrLf
            'MANDAR A EJECUTAR
            cmd.CommandText = sql
            ' Parameters are cleared first because cmd is shared and may still hold parameters
            ' from an earlier call.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codsucursal)
            cmd.Parameters.AddWithValue("@MERCADERIA", ValorParametro(mercaderia))
            cmd.Parameters.AddWithValue("@COSTO", ValorParametro(costo))
            cmd.Parameters.AddWithValue("@PRIVADO", ValorParametro(privado))
            cmd.Parameters.AddWithValue("@PUBLICO", ValorParametro(publico))
            cmd.Parameters.AddWithValue("@EXENTA", ValorParametro(exenta))
            'EJECUTAR LA INSTRUCCION
            cmd.ExecuteNonQuery()
            ' Clearing again means cmd carries no insert parameters when it is handed to the audit
            ' call.
            cmd.Parameters.Clear()

            ' The cmd passed here is still bound to myTrans. The three numeric flags are 1,0,0
            ' here, 0,1,0 in Modificar and 0,0,1 in Eliminar.
            auditoria.InsertarTabla("Cuenta - Producto Sucursal", codproducto, producto & " Sucursal = " & numsucursal & " - Cuenta Mercaderia = " & nummercaderia & " - Cuenta Costo = " & numcosto & " - Cuenta Privado = " & numprivado & " - Cuenta Publico = " & numpublico & " - Cuenta Exenta = " & numexenta, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit is reached only if both the insert and the audit call finish without
            ' throwing. Otherwise control goes to Catch with the transaction still open.
            Call myTrans.Commit()

            Return True
        Catch ex As Exception
            'In caso de cualquier error, capturar el error y ejecutar el rollback
            MsgBox(ex.ToString())
            Try
                ' Rolls back by the name given to BeginTransaction. If the rollback itself throws,
                ' the inner Catch absorbs it and False is still returned.
                myTrans.Rollback("InsertarCuentaProducto")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every path, including after Return True, so the connection is closed after
            ' both commit and rollback.
            ser.Cerrar(sqlc)
        End Try

    End Function
#End Region

#Region "FUNCION MODIFICAR"
    ''' <summary>
    ''' Updates the row matched by product, branch and company. If no row matches, ExecuteNonQuery
    ''' affects zero rows and the method still commits and returns True.
    ''' </summary>
    Public Function Modificar(ByVal opcion As Integer, ByVal codproducto As Long, ByVal producto As String, ByVal codsucursal As String, ByVal numsucursal As String, ByVal mercaderia As String, ByVal nummercaderia As String, ByVal costo As String, ByVal numcosto As String, ByVal privado As String, ByVal numprivado As String, ByVal publico As String, ByVal numpublico As String, ByVal exenta As String, ByVal numexenta As String, ByVal dtdetalle As DataTable, ByVal codfamilia As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean

        'ABRIR LA CONEXION A LA BASE DE DATOS
        ser.Abrir(sqlc)

        'CONFIGURAR TRANSACCION  (LECTURA CONFIRMADA) CUANDO LA SECUENCIA UNA DE LAS TRANSACCIONES INSERTA UNA FILA EN EL RANGO IMPACTADO POR UNA INSTRUCCION SE EMITE UN BLOQUEO
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificaCuentaProducto")

        'LIGAR EL COMMAND CON LA CONEXION Y CON LA TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        'Verifica para cargar NULL automaticamente
        If mercaderia = "0" Then
            mercaderia = "Null"
        End If
        If costo = "0" Then
            costo = "Null"
        End If
        If privado = "0" Then
            privado = "Null"
        End If
        If publico = "0" Then
            publico = "Null"
        End If
        If exenta = "0" Then
            exenta = "Null"
        End If


        Try

            sql = ""
            ' The SET clause writes CODSUCURSAL and CODPRODUCTO with the same values the WHERE
            ' clause matches, so the key columns keep their values. @CODSUCURSAL is bound once and
            ' used in both places.
            sql = "UPDATE CUENTASUCURSAL " & _
                           " SET CODSUCURSAL =  @CODSUCURSAL, " & _
                           " CODPRODUCTO = " & codproducto & " , CUENTAMERCADERIA = @MERCADERIA, CUENTACOSTO = @COSTO, CUENTAVENTAPRIVADO = @PRIVADO , CUENTAVENTAPUBLICO = @PUBLICO, CUENTAVENTAEXENTA = @EXENTA, " & _
                           " CODUSUARIO = " & codUsuario & ", FECGRA = GETDATE() " & _
                           " WHERE CODPRODUCTO = " & codproducto & " " & _
                           " AND CODSUCURSAL = @CODSUCURSAL" & _
                           " AND CODEMPRESA = " & codEmpresa & " "


            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codsucursal)
            cmd.Parameters.AddWithValue("@MERCADERIA", ValorParametro(mercaderia))
            cmd.Parameters.AddWithValue("@COSTO", ValorParametro(costo))
            cmd.Parameters.AddWithValue("@PRIVADO", ValorParametro(privado))
            cmd.Parameters.AddWithValue("@PUBLICO", ValorParametro(publico))
            cmd.Parameters.AddWithValue("@EXENTA", ValorParametro(exenta))
            'EJECUTAR LA INSTRUCCION
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarTabla("Cuenta - Producto Sucursal", codproducto, producto & " Sucursal = " & numsucursal & " - Cuenta Mercaderia = " & nummercaderia & " - Cuenta Costo = " & numcosto & " - Cuenta Privado = " & numprivado & " - Cuenta Publico = " & numpublico & " - Cuenta Exenta = " & numexenta, 0, 1, 0, codUsuario, codEmpresa, cmd)

            Call myTrans.Commit()
            Return True


        Catch ex As Exception
            'In caso de cualquier error, capturar el error y ejecutar el rollback
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("ModificaCuentaProducto")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            'En caso de error cuales quera este retornara un valor  False
            MsgBox(ex.ToString())
            Return False
        Finally
            'Cerrar la conexión a la base de datos
            ser.Cerrar(sqlc)
        End Try

    End Function
#End Region

#Region "FUNCION ELIMINAR"
    ''' <summary>
    ''' With opcion = 1, only the row for the given branch is deleted. With any other value, for
    ''' example 2, every branch row of the product in that company is deleted and codsucursal is
    ''' ignored.
    ''' </summary>
    Public Function Eliminar(ByVal opcion As Integer, ByVal codproducto As Long, ByVal producto As String, ByVal codsucursal As String, ByVal numsucursal As String, ByVal dtdetalle As DataTable, ByVal codUsuario As Long, ByVal codempresa As Long) As Boolean

        'ABRIR LA CONEXION A LA BASE DE DATOS
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCuentasProducto")

        'LIGAR EL COMMAND CON LA CONEXION Y CON LA TRANSACCION
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""

            ' Cleared before either branch, so the bulk delete runs with no parameters left over
            ' from an earlier call.
            cmd.Parameters.Clear()
            If opcion = 1 Then
                sql = "DELETE FROM CUENTASUCURSAL " & _
                      "WHERE CODPRODUCTO = " & codproducto & " " & _
                      " AND CODSUCURSAL = @CODSUCURSAL" & _
                      " AND CODEMPRESA = " & codempresa & " "
                cmd.Parameters.AddWithValue("@CODSUCURSAL", codsucursal)
            Else

                sql = "DELETE FROM CUENTASUCURSAL " & _
                      "WHERE CODPRODUCTO = " & codproducto & " AND CODEMPRESA = " & codempresa & " "

            End If


            cmd.CommandText = sql
            'EJECUTAR LA INSTRUCCION
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            If opcion <> 1 Then
                ' For the bulk delete, the audit gets the product name text in the position where
                ' the single-row case passes codproducto, plus an empty description.
                auditoria.InsertarTabla("Cuentas - Producto Sucursal", producto & " - Todas las Cuentas ProductoSucursal", "", 0, 0, 1, codUsuario, codempresa, cmd)
            Else
                auditoria.InsertarTabla("Cuentas - Producto Sucursal", codproducto, producto & " Nro. Sucursal = " & numsucursal, 0, 0, 1, codUsuario, codempresa, cmd)

            End If


            Call myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Unlike Insertar and Modificar, no message is shown here, so the caller learns of a
            ' failure only from the False result.
            Try
                'IGUAL QUE EN LA INSERCION
                myTrans.Rollback("EliminarCuentasProducto")
            Catch
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

#End Region

#Region "FUNCION DATAREADER"

    ''' <summary>
    ''' The argument is matched against CODEMPRESA, so this returns the codes of all active products
    ''' of one company.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo As Long) As DataTable

        ' Removing old rows keeps results from piling up, because the same table object is filled
        ' and returned on every call.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""

        sql = "SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODEMPRESA = " & codigo & " AND PRODUCTOACTIVO = 1"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' If Fill throws, the message is shown and the table is still returned, possibly
            ' empty, so callers cannot tell an error from no data.
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo

    End Function
    ''' <summary>
    ''' A new local table is built on each call, so tables returned earlier stay unchanged. Barcode
    ''' and description are right-trimmed.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codempresa As Long) As DataTable

        Dim dtDescripcion As New DataTable("DESCRIPCION")
        ser.Abrir(sqlc)

        sql = ""

        sql = "SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM  PRODUCTOS WHERE CODPRODUCTO = " & codigo & " AND CODEMPRESA = " & codempresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Returns one row per branch that has account settings for the product in the given company,
    ''' with code, number and description for each of the five accounts.
    ''' </summary>
    Public Function CargarCuentaSucursal(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long) As DataTable

        ' Each call fills a new table, so tables returned earlier are not changed.
        Dim dtDescripcion As New DataTable("DESCRIPCION")
        ser.Abrir(sqlc)

        sql = ""


        ' The inner joins drop rows whose branch or product is missing. The five left joins to
        ' PLANCUENTAS, one per account column, keep a row even when an account is NULL or
        ' unmatched. For example, a NULL CUENTACOSTO yields CUENTACOSTO 0, NUMCUENTACOSTO ' ' and
        ' DESCUENTACOSTO ' '. The sort uses the trimmed text NUMSUCURSAL, so "10" comes before
        ' "2".
        sql = " SELECT P.CODPRODUCTO AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              " S.CODSUCURSAL AS CODSUCURSAL , RTRIM(S.NUMSUCURSAL)  AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              " ISNULL(PC1.CODPLANCUENTA, 0) AS CUENTAMERCADERIA, " & _
              " ISNULL(RTRIM(PC1.NUMPLANCUENTA), ' ') AS NUMCUENTAMERCADERIA, " & _
              " ISNULL(RTRIM(PC1.DESPLANCUENTA), ' ') AS DESCUENTAMERCADERIA, " & _
              " ISNULL(PC2.CODPLANCUENTA, 0) AS CUENTACOSTO, " & _
              " ISNULL(RTRIM(PC2.NUMPLANCUENTA), ' ') AS NUMCUENTACOSTO, " & _
              " ISNULL(RTRIM(PC2.DESPLANCUENTA), ' ') AS DESCUENTACOSTO, " & _
              " ISNULL(PC3.CODPLANCUENTA, 0) AS CUENTAPRIVADO, " & _
              " ISNULL(RTRIM(PC3.NUMPLANCUENTA), ' ') AS NUMCUENTAPRIVADO, " & _
              " ISNULL(RTRIM(PC3.DESPLANCUENTA), ' ') AS DESCUENTAPRIVADO, " & _
              " ISNULL(PC4.CODPLANCUENTA, 0) AS CUENTAPUBLICO, " & _
              " ISNULL(RTRIM(PC4.NUMPLANCUENTA), ' ') AS NUMCUENTAPUBLICO, " & _
              " ISNULL(RTRIM(PC4.DESPLANCUENTA), ' ') AS DESCUENTAPUBLICO, " & _
              " ISNULL(PC5.CODPLANCUENTA, 0) AS CUENTAEXENTA, " & _
              " ISNULL(RTRIM(PC5.NUMPLANCUENTA), ' ') AS NUMCUENTAEXENTA, " & _
              " ISNULL(RTRIM(PC5.DESPLANCUENTA), ' ') AS DESCUENTAEXENTA " & _
              " FROM CUENTASUCURSAL CS " & _
              " INNER JOIN SUCURSAL S " & _
              " ON CS.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON CS.CODPRODUCTO = P.CODPRODUCTO " & _
              " LEFT OUTER JOIN PLANCUENTAS PC1 ON CS.CUENTAMERCADERIA=PC1.CODPLANCUENTA " & _
              " LEFT OUTER JOIN PLANCUENTAS PC2 ON CS.CUENTACOSTO=PC2.CODPLANCUENTA " & _
              " LEFT OUTER JOIN PLANCUENTAS PC3 ON CS.CUENTAVENTAPRIVADO=PC3.CODPLANCUENTA " & _
              " LEFT OUTER JOIN PLANCUENTAS PC4 ON CS.CUENTAVENTAPUBLICO=PC4.CODPLANCUENTA " & _
              " LEFT OUTER JOIN PLANCUENTAS PC5 ON CS.CUENTAVENTAEXENTA=PC5.CODPLANCUENTA " & _
              " WHERE P.CODPRODUCTO = " & codigo_de_busqueda & " AND P.CODEMPRESA = " & empcodigo & " " & _
              " ORDER BY NUMSUCURSAL "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' On failure the message is shown and the table is returned with whatever rows were
            ' filled before the error.
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion

    End Function
#End Region

End Class
