' Records the receipt of goods produced against factory production orders in SQL Server and lets a
' receipt be read back or removed. Insertar writes a header, its detail lines, new product costs
' and per-branch stock increases in one transaction; Eliminar reverses the stock and deletes the
' rows in another. The read methods fill class-level DataTables, and VerificaCantidad and
' DevuelveCantidad compare a quantity with what an order asked for and what has already been
' received. Every method shares one SqlConnection, one SqlCommand and the reader and adapter
' fields, so overlapping calls on one instance would overwrite each other's command text and
' parameters. Quantities and costs arrive as text with dot thousands separators and comma
' decimals, and are rewritten to dot-decimal text before being sent.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Public Class IngresoProductoFabrica

    ''' <summary>
    ''' funcion and auditoria are used only by Insertar and Eliminar: results of
    ''' funcion.Descripcion_Tabla are passed, with cmd, into auditoria.InsertarMovimiento.
    ''' </summary>
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' ser opens sqlc at the start of every public method and closes it in each Finally block.
    ''' </summary>
    Private ser As New BD.ABD
    ''' <summary>
    ''' sqlc, cmd and myTrans are reused by every call; Insertar and Eliminar attach myTrans to cmd,
    ''' so later commands run inside that transaction until it ends.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' cantidad and costo hold the current row's converted text between the conversion steps and
    ''' the parameter assignments.
    ''' </summary>
    Private cantidad As String
    Private costopromedio As String
    Private costo As String

    ''' <summary>
    ''' Each read method clears one of these tables, refills it and returns the field itself, so a
    ''' table a caller got earlier is emptied and refilled by the next call of the same method.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtIngresoProducto As New DataTable("INGRESOPRODUCTO")
    ''' <summary>
    ''' Insertar loops with the field i (For Me.i), while Eliminar declares a local i that hides it.
    ''' </summary>
    Private i, ii As Integer

    ''' <summary>
    ''' The connection is created without a connection string here; it is only used after being
    ''' passed to ser.Abrir.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns the new CODINGRESOPROTER, or 0 (Nothing as Long) on failure; because codes are
    ''' computed as MAX + 1, a real code is never 0. dtDetalle needs the columns Cantidad, Costo,
    ''' LIN, CODPRODUCTO and CODORDEN, and fecha must be readable by CDate.
    ''' </summary>
    Public Function Insertar(ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codSucursalPertenece As Long, _
                            ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, _
                            ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable, ByVal codigo_ip As String) As Long

        ser.Abrir(sqlc)
        ' BeginTransaction needs an open connection, so ser.Abrir must run first; the name lets
        ' the Catch block roll back by name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim cod As Long
            Dim numero As String
            sql = ""
            ' The batch reserves the next header code with UPDLOCK, HOLDLOCK, whose locks last
            ' until the transaction ends. It then takes DETPC.ULTIMO + 1 for this company, owning
            ' branch, IP and voucher type, and loops until no header with that number and voucher
            ' type exists. For example, with ULTIMO 41 and headers 42 and 43 already present, the
            ' loop tries 42 and 43, settles on 44, inserts it and writes 44 back to ULTIMO. ISNULL
            ' gives 1 when the matching row's ULTIMO is null.
            sql = " DECLARE @EXISTE INTEGER, " & vbCrLf & _
                  "       @CONDICION INTEGER, " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE INTEGER, " & vbCrLf & _
                  "       @NUMERO INTEGER, " & vbCrLf & _
                  "       @CODIGO AS NUMERIC(18) " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONINGRESOPRODUCTOFABRICA WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & _
                  "       SET @CONDICION = 10 " & vbCrLf & _
                  "       SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                  "       WHERE D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND D.CODSUCURSAL = " & codSucursalPertenece & " " & vbCrLf & _
                  "       AND D.IP = @IP " & vbCrLf & _
                  "       AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf & _
                  "       WHILE @CONDICION = 10 " & vbCrLf & _
                  vbTab & "    BEGIN " & vbCrLf & _
                  vbTab & vbTab & "    SELECT @EXISTE=ISNULL(MAX(CODINGRESOPROTER),0) " & vbCrLf & _
                  "           FROM PRODUCCIONINGRESOPRODUCTOFABRICA " & vbCrLf & _
                  "           WHERE NUMCOMPROBANTE =@NUMERO AND CODCOMPROBANTE = " & codComprobante & " " & vbCrLf & _
                  vbTab & vbTab & "    IF @EXISTE = 0 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMERO " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "END " & vbCrLf & _
                  vbTab & vbTab & "ELSE " & vbCrLf & _
                  vbTab & vbTab & vbTab & "BEGIN " & vbCrLf & _
                  vbTab & vbTab & vbTab & vbTab & "SET @NUMERO=@NUMERO + 1 " & vbCrLf & _
                  vbTab & vbTab & vbTab & "END " & vbCrLf & _
                  vbTab & vbTab & "END " & vbCrLf & _
                  "       INSERT INTO PRODUCCIONINGRESOPRODUCTOFABRICA(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " & vbCrLf & _
                  "       CODPROVEEDOR, NUMCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHACOMPROBANTE, FECGRA) " & vbCrLf & _
                  "       VALUES (@CODIGO, " & codComprobante & ", " & codUsuario & ", " & vbCrLf & _
                  "       " & codEmpresa & ", " & codSucursal & ", " & codProveedor & ", " & vbCrLf & _
                  "       @NUMEROCOMPROBANTE, " & codMoneda & ", @COTIZACION1, @COTIZACION2, @FECHA, GETDATE()) " & vbCrLf & _
                  "       UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " & vbCrLf & _
                  "       WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                  "       AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codComprobante & "" & _
                  "        SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If() sends an empty string instead of a null reference when an argument is Nothing.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            dr = cmd.ExecuteReader
            ' The reader is closed here because the connection cannot run the detail commands
            ' while a reader is still open, unless multiple active result sets are enabled.
            If dr.HasRows Then
                dr.Read()
                cod = dr("CODIGO")
                numero = dr("NUMERO")
                dr.Close()
            End If

            Dim fechamenor As String
            ' First pass: inserts each detail line and updates that product's costs.
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                cantidad = CStr(dtDetalle.Rows(i)("Cantidad"))
                ' Dots are removed before commas become dots; in the other order the new decimal
                ' point would be stripped too. "1.234,5" becomes "1234,5" and then "1234.5".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = CStr(dtDetalle.Rows(i)("Costo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                sql = ""
                ' In the UPDATE, COSTOANTERIOR reads ULTIMOCOSTO's value from before the
                ' statement, so it keeps the previous cost. If a product appears on two lines, the
                ' second line's cost wins and COSTOANTERIOR ends up holding the first line's cost.
                sql = " INSERT INTO PRODUCCIONINGRESOPRODUCTODETFABRICA(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " & vbCrLf & _
                      "       CANTIDAD, COSTO, CODORDENPRODUCCION) " & vbCrLf & _
                      "       VALUES(@LIN, " & cod & ", @PRODUCTO, " & vbCrLf & _
                      "       @CANTIDAD, @COSTO, @ORDEN) " & vbCrLf & _
                      "       " & vbCrLf & _
                      "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                      "       ULTIMOCOSTO = @COSTO, " & vbCrLf & _
                      "       COSTOPP = @COSTO " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@LIN", dtDetalle.Rows(i)("LIN"))
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@ORDEN", dtDetalle.Rows(i)("CODORDEN"))
                cmd.ExecuteNonQuery()
            Next
            ' Builds the first day of the receipt's month, for example "01/3/" plus the year for a
            ' March date. It is embedded as a literal string, so SQL Server reads its day and
            ' month according to the session's date settings.
            fechamenor = "01/" & CDate(fecha).Month & "/" & CDate(fecha).Year
            ' Second pass: adds each line's quantity to stock at codSucursal. The first line for a
            ' product missing from PRODUCTOSUCURSAL inserts it with STOCKINICIAL 0, and any later
            ' line for the same product goes to the UPDATE branch and adds to it.
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                cantidad = CStr(dtDetalle.Rows(i)("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & vbCrLf & _
                      "       DECLARE @CODSUCURSAL NUMERIC(18) " & vbCrLf & _
                      "       SET @CODPRODUCTO = @PRODUCTO " & vbCrLf & _
                      "       SET @CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                      "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                      "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, ULTIMOINVENTARIO,  FECGRA )" & vbCrLf & _
                      "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, 0, '" & fechamenor & "' , GETDATE()) " & vbCrLf & _
                      "       END " & vbCrLf & _
                      "       ELSE " & vbCrLf & _
                      "       BEGIN " & vbCrLf & _
                      "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & vbCrLf & _
                      "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                      "       END "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.ExecuteNonQuery()
            Next
            ' Parameters are cleared because cmd, still bound to sqlc and myTrans, is handed to
            ' the audit call.
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ingreso de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", CStr(0), CStr(dtDetalle.Rows.Count), 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Committing only here means a failure in any earlier step, including the audit call,
            ' undoes the header, lines, costs and stock together.
            myTrans.Commit()
            Return cod
        Catch ex As Exception
            Try
                ' If the rollback itself throws while the transaction still has a connection, the
                ' method returns 0 without showing the message box.
                myTrans.Rollback("InsertarIngresoProducto")
            Catch myex As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return Nothing
                End If
            End Try
            MsgBox(ex.ToString)
            Return Nothing
        Finally
            ' Runs on every path, including after the Return statements above.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Reverses a receipt: subtracts each line's quantity from stock at codSucursal, then deletes
    ''' the detail rows and then the header. Returns True on success and Nothing (False) on failure,
    ''' with no message shown. dtDetalle is read through a column named "cantidad", which DataRow
    ''' resolves without regard to case.
    ''' </summary>
    Public Function Eliminar(ByVal codIngreso As Long, ByVal numero As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codProveedor As Long, ByVal codComprobante As Long, ByVal fecha As String, ByVal codMoneda As Long, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtDetalle As DataTable) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarIngresoProducto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim i As Integer
            For i = 0 To dtDetalle.Rows.Count - 1
                cantidad = CStr(dtDetalle.Rows(i)("cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD" & _
                      " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@PRODUCTO", dtDetalle.Rows(i)("CODPRODUCTO"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' Detail rows are deleted by header code before the header itself.
            sql = ""
            sql = "DELETE FROM PRODUCCIONINGRESOPRODUCTODETFABRICA WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRODUCCIONINGRESOPRODUCTOFABRICA WHERE CODINGRESOPROTER = " & codIngreso & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Passes the same fields to the audit call as Insertar does, with a different set of
            ' numeric flags.
            auditoria.InsertarMovimiento("Ingreso de Producción de Derivados", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa), numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "", CStr(0), CStr(dtDetalle.Rows.Count), 0, 0, 1, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("EliminarIngresoProducto")
            Catch exin As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return Nothing
                End If
            End Try
            Return Nothing
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns every receipt code for the company; with no ORDER BY the row order is whatever SQL
    ''' Server produces.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODINGRESOPROTER FROM PRODUCCIONINGRESOPRODUCTOFABRICA " & _
              "WHERE CODEMPRESA = " & codEmpresa

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerCodigo = dtCodigo
    End Function

    ''' <summary>
    ''' All joins are INNER, so a header whose voucher type, branch, provider, currency or user row
    ''' is missing returns no row. Style 103 gives dd/mm/yyyy, and style 108 cut to five characters
    ''' gives hh:mm.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & vbCrLf & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, P.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbCrLf & _
              "RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, PT.NUMCOMPROBANTE AS NUMERO, " & vbCrLf & _
              "CONVERT(VARCHAR(10), PT.FECHACOMPROBANTE, 103) AS FECHACOMPROBANTE, " & vbCrLf & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf & _
              "PT.COTIZACION1, PT.COTIZACION2, RTRIM(U.DESUSUARIO) AS DESUSUARIO, " & vbCrLf & _
              "CONVERT(VARCHAR(10), PT.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), PT.FECGRA, 108) AS FECHAGRABACION " & vbCrLf & _
              "FROM PRODUCCIONINGRESOPRODUCTOFABRICA PT " & vbCrLf & _
              "INNER JOIN TIPOCOMPROBANTE T ON PT.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
              "INNER JOIN SUCURSAL S ON PT.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              "INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf & _
              "INNER JOIN MONEDA M ON PT.CODMONEDA = M.CODMONEDA " & vbCrLf & _
              "INNER JOIN USUARIO U ON PT.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              "WHERE PT.CODINGRESOPROTER = " & codIngresoProducto
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        DsRecorrerDescripcion = dtDescripcion
    End Function

    ''' <summary>
    ''' NUMCOMPROBANTE and NUMERO here come from the production order each line belongs to, not from
    ''' the receipt header.
    ''' </summary>
    Public Function DrRecorrerDetalle(ByVal codIngresoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtIngresoProducto.Rows.Clear()
        sql = ""
        sql = "SELECT PI.CODINGRESOPROTER, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              "PI.CANTIDAD, PI.COSTO, T.CODCOMPROBANTE AS CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
              "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, OPC.CODORDENPRODUCCION AS CODORDENPRODUCCION, " & _
              "RTRIM(OPC.NUMEROOP) AS NUMERO " & _
              "FROM PRODUCCIONINGRESOPRODUCTODETFABRICA PI " & _
              "INNER JOIN PRODUCTOS P ON PI.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN ORDENPRODUCCIONFABRICA OPC ON PI.CODORDENPRODUCCION = OPC.CODORDENPRODUCCION " & _
              "INNER JOIN TIPOCOMPROBANTE T ON OPC.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "WHERE PI.CODINGRESOPROTER = " & codIngresoProducto & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtIngresoProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        DrRecorrerDetalle = dtIngresoProducto
    End Function

    ''' <summary>
    ''' Returns '0' with estado 0 when the quantity fits, or a message with estado 1. Ordered 100,
    ''' already received 70 and entering 40 gives 110 &gt; 100, so estado is 1; entering 30 passes.
    ''' With nothing received yet, the only test is the entered quantity against the ordered one. On
    ''' an exception the method shows the error and returns Nothing.
    ''' </summary>
    Public Function VerificaCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long, ByVal cantidad As String, ByRef estado As Integer) As String
        Dim mensaje As String = Nothing
        ' Uses the same dot and comma conversion as Insertar, so "1.234,5" is checked as 1234.5.
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
              vbTab & "    @CODPRODUCTO AS NUMERIC(18), " & _
              vbTab & "    @CANTIDADORDEN AS NUMERIC(18,5), " & _
              vbTab & "    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
              vbTab & "    @CANTIDADINGRESADA AS NUMERIC(18,5), " & _
              "       @ESTADO AS TINYINT, " & _
              vbTab & "    @MENSAJE AS VARCHAR(100) " & _
              "        SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
              "       SET @CODPRODUCTO = " & codProducto & " " & _
              "       SET @CANTIDADINGRESADA = @CANTIDAD " & _
              "       SET @MENSAJE = '0' " & _
              "       SET @ESTADO = 0  " & _
              vbTab & vbTab & "SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONDETALLEFABRICA " & _
              vbTab & vbTab & "WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
              vbTab & vbTab & "SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONINGRESOPRODUCTODETFABRICA " & _
              vbTab & vbTab & "WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
              vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
              "        IF @CANTIDADORDEN = 0 " & _
              "       BEGIN " & _
              "           SET @MENSAJE = 'No existen Ordenes de Producción para el código ingresado...' " & _
              "           SET @ESTADO = 1 " & _
              "       END " & _
              "       ELSE IF @CANTIDADRECIBIDA = 0 " & _
              "       BEGIN " & _
              "           IF (@CANTIDADINGRESADA > @CANTIDADORDEN) " & _
              "           BEGIN " & _
              "               SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la cantidad producida...' " & _
              "               SET @ESTADO = 1 " & _
              "           END " & _
              "      END " & _
              "       ELSE IF ((@CANTIDADRECIBIDA + @CANTIDADINGRESADA) > @CANTIDADORDEN) " & _
              "       BEGIN " & _
              "           SET @MENSAJE = 'La cantidad ingresada no puede ser mayor a la producida mas la que ya fue recibida...' " & _
              "           SET @ESTADO = 1 " & _
              "       END " & _
              "       SELECT @MENSAJE AS MENSAJE, @ESTADO AS ESTADO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            dr = cmd.ExecuteReader
            ' The batch ends with a single SELECT, so this loop reads one row.
            While dr.Read()
                mensaje = dr("MENSAJE")
                estado = dr("ESTADO")
            End While
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        Return mensaje
    End Function

    ''' <summary>
    ''' Returns the quantity still to receive for an order line: 0 when the order has no line for
    ''' the product, otherwise ordered minus received. For example, 100 ordered and 70 received
    ''' gives 30. If receipts exceed the order, the result is negative. On an exception the method
    ''' returns 0.
    ''' </summary>
    Public Function DevuelveCantidad(ByVal codOrdenProduccion As Long, ByVal codProducto As Long) As Decimal
        Dim cant As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " DECLARE @CODORDENPRODUCCION AS NUMERIC(18), " & _
                vbTab & "    @CODPRODUCTO AS NUMERIC(18), " & _
                vbTab & "    @CANTIDADORDEN AS NUMERIC(18,5), " & _
                vbTab & "    @CANTIDADRECIBIDA AS NUMERIC(18,5), " & _
                vbTab & "    @CANTIDAD AS NUMERIC(18,5) " & _
                "       SET @CODORDENPRODUCCION = " & codOrdenProduccion & " " & _
                "       SET @CODPRODUCTO = " & codProducto & "  " & _
                vbTab & vbTab & "SET @CANTIDADORDEN = ISNULL((SELECT CANTIDAD FROM ORDENPRODUCCIONDETALLEFABRICA " & _
                vbTab & vbTab & "WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
                vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO), 0)  " & _
                vbTab & vbTab & "SET @CANTIDADRECIBIDA = ISNULL((SELECT SUM(CANTIDAD) FROM PRODUCCIONINGRESOPRODUCTODETFABRICA " & _
                vbTab & vbTab & "WHERE CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
                vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
                "        IF @CANTIDADORDEN = 0 " & _
                "       BEGIN " & _
                "           SET @CANTIDAD = 0 " & _
                "       END " & _
                "       ELSE IF @CANTIDADRECIBIDA = 0 " & _
                "       BEGIN " & _
                "           SET @CANTIDAD = @CANTIDADORDEN " & _
                "       END " & _
                "       ELSE " & _
                "       BEGIN " & _
                "           SET @CANTIDAD = (@CANTIDADORDEN - @CANTIDADRECIBIDA) " & _
                "       END " & _
                "       SELECT @CANTIDAD AS CANTIDAD "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    cant = dr("CANTIDAD")
                End While
            Else
                cant = 0
            End If
            Return cant
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists the products on a production order, one row per detail line, with the order's voucher
    ''' type and number.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = " SELECT OPFD.CODPRODUCTO AS CODPRODUCTO ," & _
                " OPF.CODCOMPROBANTE AS CODCOMPROBANTE , OPF.NUMEROOP AS NROORDEN " & _
                " FROM ORDENPRODUCCIONDETALLEFABRICA OPFD " & _
                " INNER JOIN ORDENPRODUCCIONFABRICA OPF " & _
                " ON OPF.CODORDENPRODUCCION = OPFD.CODORDENPRODUCCION " & _
                " where OPFD.CODORDENPRODUCCION = " & codigo & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ProductoDatos = dtProducto
    End Function

End Class
