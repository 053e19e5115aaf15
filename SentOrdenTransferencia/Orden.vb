' Stores and reads transfer orders in SQL Server: a header row in ORDENTRANSFERENCIA with its
' lines in ORDENTRANSFERDETALLE, plus queries that join those rows to sales, clients, currencies,
' branches, products and users. Each method opens its own connection through ser.Abrir and closes
' it with ser.Cerrar in a Finally block. The exception is drDetalle, which passes the connection
' to the reader it returns. Write methods run all their statements in one ReadCommitted
' transaction, and on failure they roll back, show a MsgBox and return 0 or False. The fields sql,
' cnn, cmd, da, ds and dt are shared by all methods, so calls on the same instance overwrite each
' other's working state.
Option Strict Off
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports System.Data.DataTable
Imports SentDetallePc.DetPc
Imports System.Globalization

Public Class Orden
    ''' <summary>
    ''' Shared working fields reused by every method; insertar and Modificar declare their own local
    ''' cmd and myTrans, so only their sql, cnn and date fields touch this shared state.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Cadenas
    Dim sentdetpc As New DetPc
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim dt As DataTable
    Dim myTrans As sqlclient.sqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture, used to parse the current time back into b before it is written
    ''' as the record timestamp.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date

    ''' <summary>
    ''' Creates an order header and its lines in one transaction and returns the new
    ''' CODORDENTRANSFER, or 0 on any failure, so callers treat 0 as "not saved".
    ''' </summary>
    Public Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal CODVENTA As String, ByVal estado As Integer, ByVal codComprobante As Integer, ByVal numORDENTRANSFERENCIA As String, ByVal fechaOrden As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal BuscarEnSucursal As String, ByVal fecha_limite_emision As String) As Long
        Dim cmd As New SqlCommand
        Dim cantidad, costo, porciva As String
        ser = New ABD
        cnn = New SqlConnection
        Dim ID As Long
        cnn = ser.Abrir()
        costo_promedio = 0
        ' The new header key comes from max.MaximoMas1 on CODORDENTRANSFER; a zero result is
        ' mapped to 1 so the first order gets key 1.
        ID = max.MaximoMas1("CODORDENTRANSFER", "ORDENTRANSFERENCIA", cnn)
        If ID = 0 Then
            ID = 1
        End If
        ' Now is turned into text and parsed with es-PY, then assigned to the String strFecha by
        ' implicit conversion (Option Strict Off); that text is placed as a literal in FECGRA.
        b = Date.Parse(CStr(Now()), formato)
        strFecha = b
        ' The transaction name given here must match the name passed to Rollback in the Catch
        ' block.
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim version As String
        ' The system version text, read from SISTEMAS for code "2", is stored on the order header.
        version = sentFuncion.Descripcion_Tabla("VERSION", "SISTEMAS", "CODSISTEMAS", "2", codEmpresa, True)
        ' Empty or "0" sale codes become the sentinel "NULL", which the @CODVENTA parameter below
        ' turns into DBNull, so the order is stored without a linked sale.
        If CODVENTA = "" Or CODVENTA = "0" Then
            CODVENTA = "NULL"
        End If
        ' An empty destination branch is mapped the same way and stored as DBNull through
        ' @SUCURSALDESTINATARIO.
        If BuscarEnSucursal = "" Then
            BuscarEnSucursal = "NULL"
        End If
        Try
            sql = ""
            ' One batch inserts the header and sets DETPC.ULTIMO to the same order number for this
            ' IP, company, branch and voucher type, so both changes commit or roll back together;
            ' numeric codes are concatenated while text values go through parameters.
            sql = "INSERT INTO ORDENTRANSFERENCIA(CODORDENTRANSFER, CODMONEDA, CODUSUARIO, " & _
                    "CODEMPRESA, CODSUCURSAL, CODVENTA, CODCOMPROBANTE, NUMORDEN, FECHA, " & _
                    "COTIZACION1, COTIZACION2, ESTADO, FECGRA, " & _
                    "SUCURSALDESTINATARIO, VERSION,FECHALIMITEEMISION) " & _
                    "VALUES(" & ID & ", " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", @CODVENTA, " & _
                    codComprobante & ", @NUMORDEN, @FECHA, " & _
                    " @COTIZACION1, @COTIZACION2, " & estado & ", '" & strFecha & "', " & _
                    "@SUCURSALDESTINATARIO, @VERSION, @FECHALIMITE) "
            sql = sql & "UPDATE DETPC SET ULTIMO = @NUMORDEN " & _
                     "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " & _
                     "AND CODSUCURSAL = " & codSucursal & " " & _
                     "AND CODCOMPROBANTE = " & codComprobante & ""
            cmd.CommandText = sql
            ' If(x, "") sends an empty string instead of Nothing for text arguments the caller
            ' left unset.
            cmd.Parameters.AddWithValue("@NUMORDEN", If(numORDENTRANSFERENCIA, ""))
            cmd.Parameters.AddWithValue("@FECHA", If(fechaOrden, ""))
            cmd.Parameters.AddWithValue("@FECHALIMITE", If(fecha_limite_emision, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@CODVENTA", If(CODVENTA = "NULL", CObj(DBNull.Value), CObj(CODVENTA)))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@SUCURSALDESTINATARIO", If(BuscarEnSucursal = "NULL", CObj(DBNull.Value), CObj(BuscarEnSucursal)))
            cmd.Parameters.AddWithValue("@VERSION", If(version, ""))
            cmd.ExecuteNonQuery()
            ' Parameters are cleared because the same command is reused for the detail inserts,
            ' which declare a different parameter set.
            cmd.Parameters.Clear()
            Dim i As Integer

            For i = 0 To detalles.Rows.Count - 1
                ' Numbers arrive as locale text with dot thousands and comma decimals; removing
                ' dots first and then turning commas into dots gives "1.234,50" -> "1234,50" ->
                ' "1234.50", and reversing the two steps would remove the decimal point.
                cantidad = CStr(detalles.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = CStr(detalles.Rows(i).Item("Costo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                porciva = CStr(detalles.Rows(i).Item("Poriva"))
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")

                sql = ""
                ' Each line key is computed inside the same batch as MAX(CODORDENTRANSFERDET)+1
                ' across the whole table, or 1 when the table is empty.
                sql = "DECLARE @NUMERO NUMERIC(9) " & _
                      "SET @NUMERO = (SELECT ISNULL(MAX(CODORDENTRANSFERDET)+1,1) AS ULTIMO FROM ORDENTRANSFERDETALLE) " & _
                      "INSERT INTO ORDENTRANSFERDETALLE(CODPRODUCTO, CODORDENTRANSFER, " & _
                      "CODMONEDAPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA, CODORDENTRANSFERDET) " & _
                      "VALUES (@CODPRODUCTO, " & ID & ", " & _
                       "@CODMONEDAPRODUCTO, @CANTIDAD, " _
                       & "@COSTO, @PORCENTAJEIVA, @NUMERO)"

                cmd.CommandText = sql
                ' Product and currency codes are passed as the row's raw values, without the text
                ' conversion applied to quantity, cost and VAT.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDAPRODUCTO", detalles.Rows(i).Item("Codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@PORCENTAJEIVA", porciva)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            ' The commit comes only after every detail row is inserted; an exception on any row
            ' skips it and goes to the rollback below.
            myTrans.Commit()
            Return ID
        Catch e As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch ex As SqlException
                If Not myTrans.Connection Is Nothing Then
                    MsgBox("Error" & Chr(13) & ex.Message)
                    Return (0)
                End If
            End Try
            MsgBox("Error" & Chr(13) & e.Message)
            Return (0)
        Finally
            ' Runs on every exit path, including the Return statements above, so the connection is
            ' always handed back to ser.Cerrar.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes an order and its lines in one transaction; returns True on commit and False after a
    ''' failed attempt.
    ''' </summary>
    Public Function eliminar(ByVal cod_orden As Long) As Boolean
        ser = New ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        Dim myTrans As SqlTransaction
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarORDENTRANSFERENCIA")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Detail rows are deleted before the header so that no line is ever left pointing to a
            ' missing order.
            sql = "DELETE FROM ORDENTRANSFERDETALLE WHERE CODORDENTRANSFER = " & cod_orden & "" & System.String.Empty
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM ORDENTRANSFERENCIA WHERE CODORDENTRANSFER = " & cod_orden & "" & System.String.Empty
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return (True)
        Catch e As Exception
            ' The error is shown before the rollback is attempted, unlike in the other write
            ' methods.
            MsgBox(e.ToString())
            Try
                myTrans.Rollback("EliminarORDENTRANSFERENCIA")
            Catch ex As SqlException
                MsgBox(ex.ToString())
                If Not myTrans.Connection Is Nothing Then
                    Return (False)
                End If
            End Try
            Return (False)
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Voids an order by setting ESTADO to 1 and records an audit movement; the rows are kept,
    ''' unlike in eliminar.
    ''' </summary>
    Public Function inutilizar(ByVal cod_orden As Long, _
                               ByVal UsuCodigo As Int16, _
                               ByVal UsuDescripcion As String, _
                               ByVal SucDescripcion As String, _
                               ByVal numtipocompro As String, _
                               ByVal numorden As String, _
                               ByVal fecha_mov As String, _
                               ByVal cantidad_detalle As Integer, _
                               ByVal EmpCodigo As Integer) As Boolean
        ser = New ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        Dim myTrans As SqlTransaction
        cnn = ser.Abrir
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InutilizarOrdenTransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "UPDATE ORDENTRANSFERENCIA SET ESTADO = 1 WHERE CODORDENTRANSFER = " & cod_orden & "" & System.String.Empty
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'Auditoria
            Dim sentAudit As New SentAuditoria.Auditoria()
            ' The audit call receives cmd, which already carries this transaction, and
            ' Now.ToShortDateString as its second date; its three byte flags are 0, 0, 1 here,
            ' while Modificar passes 0, 1, 0.
            sentAudit.InsertarMovimiento("Orden de Transferencia", SucDescripcion, numtipocompro, _
                                         numorden, "", CStr(1), CStr(1), fecha_mov, _
                                         Now.ToShortDateString, _
                                         "Inutilización de Orden de Transferencia", _
                                         CStr(0), CStr(cantidad_detalle), CByte(0), CByte(0), _
                                         CByte(1), UsuCodigo, EmpCodigo, cmd)

            myTrans.Commit()
            Return (True)
        Catch e As Exception
            Try
                myTrans.Rollback("InutilizarOrdenTransferencia")
            Catch ex As SqlException
                MsgBox(ex.ToString())
                If Not myTrans.Connection Is Nothing Then
                    Return (False)
                End If
            End Try
            MsgBox(e.ToString())
            Return (False)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an order: the header fields are updated, all detail rows are replaced from
    ''' detalles, and an audit movement is written, all in one transaction; returns True on commit,
    ''' otherwise False.
    ''' </summary>
    Public Function Modificar(ByVal cod_orden As Long, ByVal codigo_moneda As Long, _
                              ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                              ByVal codigo_sucursal As Long, ByVal CODVENTA As String, _
                              ByVal codigo_comprobante As Long, ByVal numero_orden As String, _
                              ByVal fecha_orden As String, ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, ByVal estado As Integer, _
                              ByVal detalles As DataTable, ByVal numtipocompro As String, _
                              ByVal SucDescripcion As String, ByVal fecha_limite_emision As String) As Boolean
        Dim cantidad, costo, porciva As String
        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' A local command from CreateCommand hides the shared cmd field for the rest of this
        ' method.
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarORDENTRANSFERENCIA")

        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = Date.Parse(CStr(Now()), formato)
        strFecha = b
        ' Only an empty sale code is treated as no sale here; unlike insertar, "0" is stored as
        ' given.
        If CODVENTA = "" Then
            CODVENTA = "NULL"
        End If
        Try
            sql = ""
            ' Company, branch, voucher type and order number are not part of the UPDATE, so they
            ' keep their inserted values; FECGRA takes the server's getdate(), and strFecha only
            ' appears inside an SQL comment.
            sql = "UPDATE ORDENTRANSFERENCIA SET CODMONEDA = " & codigo_moneda & ", " & _
                    "CODUSUARIO = " & codigo_usuario & ", CODVENTA = @CODVENTA, " & _
                    "FECHA = @FECHA, " & _
                    "COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, " & _
                    "ESTADO = " & estado & ", FECHALIMITEEMISION =@FECHALIMITE" & _
                    ",FECGRA = getdate()/*'" & strFecha & "'*/ WHERE CODORDENTRANSFER = " & cod_orden & ""

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@FECHA", If(fecha_orden, ""))
            cmd.Parameters.AddWithValue("@FECHALIMITE", If(fecha_limite_emision, ""))
            cmd.Parameters.AddWithValue("@CODVENTA", If(CODVENTA = "NULL", CObj(DBNull.Value), CObj(CODVENTA)))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            sql = ""
            ' Existing lines are deleted and every line in detalles is inserted again, so rows
            ' left out of the table are removed from the order.
            sql = "DELETE FROM ORDENTRANSFERDETALLE WHERE CODORDENTRANSFER = " & cod_orden & "" & System.String.Empty
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                ' Same text conversion as in insertar, for example "2,5" -> "2.5" and "1.000" ->
                ' "1000".
                cantidad = CStr(detalles.Rows(i).Item("Cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = CStr(detalles.Rows(i).Item("Costo"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                porciva = CStr(detalles.Rows(i).Item("Poriva"))
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")

                sql = ""
                ' Here the line key is the row position i + 1, so the rewritten lines are numbered
                ' 1 to n, unlike the table-wide MAX+1 used by insertar.
                sql = "INSERT INTO ORDENTRANSFERDETALLE(CODPRODUCTO, CODORDENTRANSFER, " & _
                       " CODMONEDAPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA, CODORDENTRANSFERDET) " & _
                       "VALUES (@CODPRODUCTO, " & cod_orden & ", " & _
                       "@CODMONEDAPRODUCTO, @CANTIDAD, " & _
                       "@COSTO, " & _
                       "@PORCENTAJEIVA, " & i + 1 & ")"
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDAPRODUCTO", detalles.Rows(i).Item("Codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmd.Parameters.AddWithValue("@COSTO", costo)
                cmd.Parameters.AddWithValue("@PORCENTAJEIVA", porciva)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            Dim sentAudit As New SentAuditoria.Auditoria()
            ' The audit records the order date given by the caller and the new number of lines,
            ' with the same cmd so it shares the open transaction.
            sentAudit.InsertarMovimiento("Orden de Transferencia", SucDescripcion, numtipocompro, _
                                         numero_orden, "", CStr(1), CStr(1), fecha_orden, _
                                         Now.ToShortDateString, _
                                         "Modificación de Orden de Transferencia", _
                                         CStr(0), CStr(detalles.Rows.Count), CByte(0), CByte(1), _
                                         CByte(0), codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return (True)
        Catch e As Exception
            Try
                myTrans.Rollback("ModificarORDENTRANSFERENCIA")
            Catch ex As SqlException
                MsgBox(ex.ToString())
                If Not myTrans.Connection Is Nothing Then
                    Return (False)
                End If
            End Try
            MsgBox(e.ToString())
            Return (False)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the codes of every order in a company in ascending order; on failure it returns
    ''' whatever ds held before (Nothing on a first call).
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT O.CODORDENTRANSFER " & _
              "FROM ORDENTRANSFERENCIA O " & _
              "WHERE O.CODEMPRESA = " & codigo_empresa & " ORDER BY 1 ASC"
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Catch e As Exception
            MsgBox(e.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return (ds)
    End Function

    ''' <summary>
    ''' Loads one order header with display texts from the joined tables; the left joins leave those
    ''' columns null when a sale, client, currency, branch or voucher type is missing, but the inner
    ''' join to USUARIO drops the row if its user is not found.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""

        ' Dates use SQL style 103 (dd/mm/yyyy); the emission deadline falls back to the order date
        ' when null, and DESVENTA is "surname, name" of the sale's client.
        sql = " select T.CODORDENTRANSFER, T.CODVENTA, " & vbCrLf & _
              " T.CODMONEDA, T.CODCOMPROBANTE, T.CODSUCURSAL, " & vbCrLf & _
              " convert(varchar(10), T.FECHA, 103) as FECHAORDEN, " & vbCrLf & _
              " T.COTIZACION1, T.COTIZACION2, T.NUMORDEN, " & vbCrLf & _
              " rtrim(O.NUMVENTA) as NUMVENTA, (rtrim(C.APELLIDO)+ ', ' + rtrim(C.NOMBRE)) as DESVENTA, " & _
              " rtrim(M.NUMMONEDA) as NUMMONEDA, rtrim(M.DESMONEDA) as DESMONEDA, " & vbCrLf & _
              " rtrim(S.NUMSUCURSAL) as NUMSUCURSAL, rtrim(S.DESSUCURSAL) as DESSUCURSAL, " & vbCrLf & _
              " rtrim(TC.NUMTIPOCOMPRO) as NUMTIPOCOMPRO, " & vbCrLf & _
              " rtrim(SO.DESSUCURSAL) as DESSUCURSAL2, rtrim(SO.NUMSUCURSAL) as NUMSUCURSAL2, " & vbCrLf & _
              " rtrim(TC.DESCOMPROBANTE) as DESCOMPROBANTE, T.ESTADO, T.SUCURSALDESTINATARIO, " & vbCrLf & _
              " T.CODUSUARIO, rtrim(U.DESUSUARIO) as DESUSUARIO, CONVERT(VARCHAR(10),ISNULL(FECHALIMITEEMISION,FECHA),103) FECHALIMITEEMISION " & vbCrLf & _
              " from ORDENTRANSFERENCIA T " & vbCrLf & _
              " left join VENTAS O on T.CODVENTA = O.CODVENTA " & vbCrLf & _
              " left join CLIENTES C on O.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
              " left join MONEDA M on T.CODMONEDA = M.CODMONEDA " & vbCrLf & _
              " left join SUCURSAL S on T.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              " left join SUCURSAL SO on T.SUCURSALDESTINATARIO = SO.CODSUCURSAL " & vbCrLf & _
              " left join TIPOCOMPROBANTE TC on T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
              " inner join USUARIO U on T.CODUSUARIO = U.CODUSUARIO " & vbCrLf & _
              " where T.CODORDENTRANSFER = " & codigo_de_busqueda & vbCrLf
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Catch e As Exception
            MsgBox(e.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return (ds)
    End Function

    ''' <summary>
    ''' Returns an open reader over an order's lines joined to PRODUCTOS, ordered by LINEANUMERO;
    ''' the caller must close it, because CommandBehavior.CloseConnection is the only thing that
    ''' releases the connection.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_orden As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' The comma join keeps only lines whose product still exists in PRODUCTOS.
        sql = "SELECT OD.CODORDENTRANSFER, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, OD.PORCENTAJEIVA, " & _
               "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
               "P.CODMONEDA, P.ULTIMOCOSTO FROM ORDENTRANSFERDETALLE OD, PRODUCTOS P " & _
               "WHERE OD.CODPRODUCTO = P.CODPRODUCTO AND OD.CODORDENTRANSFER = " & codigo_orden & " order by OD.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return (dr)
        Catch e As Exception
            ' On error the connection is closed here, since no reader owns it, and the function
            ' ends without a Return, so the caller gets Nothing.
            ser.Cerrar(cnn)
            MsgBox(e.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns one product of a company with its cost, currency and VAT percent, plus currency and
    ''' product-state codes and descriptions.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, _
                                    ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        ' @EMPRE holds the company code once for all the lookups; each scalar subquery is wrapped
        ' in ISNULL, so a missing VAT row gives 0 and missing currency or state rows give empty
        ' text.
        sql = "DECLARE @EMPRE NUMERIC(9) " & _
              "SET @EMPRE = " & codigo_empresa & " " & _
              "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "P.ULTIMOCOSTO, P.CODMONEDA, " & _
              "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA " & _
                       "FROM IVA I WHERE P.CODIVA = I.CODIVA " & _
                       "AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " & _
                                  "FROM MONEDA M " & _
                                  "WHERE P.CODMONEDA = M.CODMONEDA " & _
                                  "AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " & _
                                  "FROM MONEDA M " & _
                                  "WHERE P.CODMONEDA = M.CODMONEDA " & _
                                  "AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) " & _
                  "AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E " & _
                  "WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " & _
                  "AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) " & _
                  "AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E " & _
                  "WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " & _
                  "AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO " & _
              "FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " " & _
              "AND P.CODEMPRESA = " & codigo_empresa & ""
        ' There is no Catch, so a query error propagates to the caller after Finally closes the
        ' connection.
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return (ds)
    End Function

    ''' <summary>
    ''' Returns the lines of a sale that still have quantity left to deliver, with product, currency
    ''' and VAT data; on failure it shows the error and returns Nothing.
    ''' </summary>
    Public Function drDetalleVentas(ByVal codigo_venta As Long) As DataTable
        cnn = New SqlConnection
        da = New SqlDataAdapter
        ser = New ABD
        cnn = ser.Abrir
        dt = New DataTable
        sql = ""
        ' A line stays only while CANTIDADVENTA exceeds the summed VENTASENTREGA quantity for the
        ' same sale and product (0 when none): sold 10 with 4 delivered is listed, sold 10 with 10
        ' delivered is not.
        sql = vbCrLf & _
"SELECT " & vbCrLf & _
"V.CODVENTA, V.CODPRODUCTO, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO," & vbCrLf & _
"V.CANTIDADVENTA," & vbCrLf & _
"V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO," & vbCrLf & _
"V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA," & vbCrLf & _
"ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, VE.CODMONEDA, P.CODIVA, I.COHEFICIENTE," & vbCrLf & _
"V.COSTOPROMEDIO AS COSTOPP, 0 AS ELIMINADO" & vbCrLf & _
"FROM VENTASDETALLE V" & vbCrLf & _
"INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA" & vbCrLf & _
"INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
"INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf & _
"WHERE V.CODVENTA = " & codigo_venta & vbCrLf & _
"AND V.CANTIDADVENTA > isnull((select SUM(CANTIDAD) from VENTASENTREGA where CODVENTA = " & codigo_venta & " AND CODPRODUCTO = V.CODPRODUCTO), 0) " & vbCrLf & _
"ORDER BY V.LINEANUMERO" & vbCrLf
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet()


            ' The rows go into the shared dt field, which is replaced on every call.
            da.Fill(dt)
            Return (dt)
        Catch e As Exception
            MsgBox(e.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
