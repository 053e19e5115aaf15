' Records, deletes and reads supplier purchase returns in SQL Server, and computes outstanding
' balances for a purchase and for a supplier. insertar and eliminar each open the connection
' through ser, start a named transaction on it, and run every statement through the single shared
' cmd. Each then writes an audit movement with that same command before committing, or rolls
' everything back on any exception. The read methods clear a class-level DataTable, refill it and
' return that same instance, so each call replaces the rows a caller got earlier. Because cmd,
' sqlc, dr, da and sql are instance fields, calls on one instance must not run at the same time.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class DevolucionCompra
    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' One command object is reused by every method. Each method resets its Connection and
    ''' CommandText, and the write methods also attach their transaction to it.
    ''' </summary>
    Private cmd As New SqlCommand
    Private sqlc As New SqlConnection
    ''' <summary>
    ''' Holds the transaction used only by insertar. eliminar declares its own local transaction
    ''' with the same name.
    ''' </summary>
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' These tables are kept between calls. The read methods clear their rows before filling, so
    ''' the columns stay and each call's rows replace the last ones.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtPrioridad As New DataTable("PRIORIDAD")
    Private dt As New DataTable

    ''' <summary>
    ''' Turns text into a SQL parameter value. The word "Null", in any letter case and with
    ''' surrounding spaces, becomes DBNull.Value. Anything else is parsed with invariant culture, so
    ''' "1250.75" gives 1250.75, while "1.250,75" throws a FormatException because
    ''' NumberStyles.Float allows no group separators. A Nothing value reaches Trim and throws.
    ''' </summary>
    Private Function ValorNumerico(ByVal valor As String) As Object
        If valor IsNot Nothing AndAlso valor.Trim().Equals("Null", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return Decimal.Parse(valor.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Inserts the return header and its lines in one transaction and lowers branch stock for each
    ''' line. It returns the new return code, or 0 when anything fails. Because new codes start at
    ''' 1, 0 never names a real return.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_Devolucion As String, ByVal fecha_Devolucion As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_Devolucion As String, ByVal total_descuento As String, ByVal codcompra As String, ByVal porcendescuento As String, ByVal detalles As DataTable, ByVal codigo_ip As String, _NroTimbrado As String, IVA_VENTAS As String, IRE_VENTAS As String, IRP_RSP_VENTAS As String, NOIMPUTA_VENTAS As String) As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' VB compares the string numerically here. A purchase code of "0" is replaced by the word
        ' "Null", which ValorNumerico maps to DBNull, so the return is stored with no linked
        ' purchase.
        If codcompra = 0 Then
            codcompra = "Null"
        End If
        Try
            'cabecera
            sql = ""
            ' One batch takes the next code as MAX+1, inserts the header, stores the return number
            ' as ULTIMO in DETPC for this workstation IP, company, branch and voucher type, and
            ' selects the code. UPDLOCK with HOLDLOCK keeps the lock until commit, so a concurrent
            ' insert waits instead of reading the same maximum. Example: highest code 41 gives 42,
            ' and an empty table gives 1. The date is written in as text made by the current
            ' culture.
            sql = "DECLARE @CODIGO AS NUMERIC(18) " & _
                  "SET @CODIGO = " & _
                  "(SELECT ISNULL(MAX(CODDEVOLUCION), 0) + 1 " & _
                  "FROM DEVOLUCIONCOMPRA WITH (UPDLOCK, HOLDLOCK)) " & _
                  "INSERT INTO DEVOLUCIONCOMPRA(CODDEVOLUCION, " & _
                          "CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
                          "CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, " & _
                          "NUMDEVOLUCION, FECHADEVOLUCION, CODCOMPRA, COTIZACION1, COTIZACION2, " & _
                          "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, " & _
                          "TOTALDEVOLUCION, TOTALDESCUENTO, PORCENTAJEDESCUENTO, FECGRA, NROTIMBRADO, " & vbCrLf & _
                          "IMPUTAIVA," + Chr(9) + "IMPUTAIRE," + Chr(9) + "IMPUTAIRP_RSP," + Chr(9) + "NOIMPUTA) " & _
                  " VALUES (@CODIGO, " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & _
                            codigo_sucursal & ", " & codigo_proveedor & ", " & codigo_comprobante & ", " & _
                            "@NUMDEVOLUCION" & "," & "'" & fecha_Devolucion & "', @CODCOMPRA, @COTIZACION1, " & _
                            "@COTIZACION2, @TOTALEXENTA, @TOTALGRAVADA, " & _
                            "@TOTALIVA, @TOTALDEVOLUCION, @TOTALDESCUENTO, @PORCENDESCUENTO,GETDATE(), @NROTIMBRADO, @IVAVENTAS, @IREVENTAS, @IRPRSPVENTAS, @NOIMPUTAVENTAS)" & _
                  "UPDATE DETPC SET ULTIMO = @NUMDEVOLUCION WHERE IP = @IP" & " AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & " " & _
                  "SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If(x, "") turns Nothing into an empty string for the three text parameters.
            cmd.Parameters.AddWithValue("@NUMDEVOLUCION", If(numero_Devolucion, ""))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", If(_NroTimbrado, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@CODCOMPRA", ValorNumerico(codcompra))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorNumerico(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorNumerico(cotizacion2))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", ValorNumerico(total_exenta))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", ValorNumerico(total_gravada))
            cmd.Parameters.AddWithValue("@TOTALIVA", ValorNumerico(total_iva))
            cmd.Parameters.AddWithValue("@TOTALDEVOLUCION", ValorNumerico(total_Devolucion))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", ValorNumerico(total_descuento))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", ValorNumerico(porcendescuento))
            cmd.Parameters.AddWithValue("@IVAVENTAS", ValorNumerico(IVA_VENTAS))
            cmd.Parameters.AddWithValue("@IREVENTAS", ValorNumerico(IRE_VENTAS))
            cmd.Parameters.AddWithValue("@IRPRSPVENTAS", ValorNumerico(IRP_RSP_VENTAS))
            cmd.Parameters.AddWithValue("@NOIMPUTAVENTAS", ValorNumerico(NOIMPUTA_VENTAS))
            ' INSERT and UPDATE return no result set, so the reader sees only the final SELECT. It
            ' must be closed before the detail commands run on this connection.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' The function's return variable now holds the new code. It is also written into
                ' each detail statement as text.
                insertar = dr.Item("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()
            'detalle
            sql = ""
            Dim costoBruto, costoNeto, costoPromedio, cantidad, ultimoCosto, iva, desc As String
            Dim x As Integer
            For x = 0 To detalles.Rows.Count - 1
                ' Line values arrive with "." as thousands separator and "," as decimal mark.
                ' Dropping the dots and then swapping the comma gives invariant text, for example
                ' "1.250,75" to "1250,75" to "1250.75". The word "Null" passes through unchanged
                ' and becomes DBNull.
                cantidad = detalles.Rows(x).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costoBruto = detalles.Rows(x).Item("COSTOBRUTO")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")
                costoNeto = detalles.Rows(x).Item("COSTONETO")
                costoNeto = costoNeto.Replace(".", "")
                costoNeto = costoNeto.Replace(",", ".")

                costoPromedio = detalles.Rows(x).Item("COSTOPROMEDIO")
                costoPromedio = costoPromedio.Replace(".", "")
                costoPromedio = costoPromedio.Replace(",", ".")
                ultimoCosto = detalles.Rows(x).Item("ULTIMOCOSTO")
                ultimoCosto = ultimoCosto.Replace(".", "")
                ultimoCosto = ultimoCosto.Replace(",", ".")
                iva = detalles.Rows(x).Item("PORIVA")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")
                desc = detalles.Rows(x).Item("PORDESC")
                desc = desc.Replace(".", "")
                desc = desc.Replace(",", ".")
                Dim porCenComi As String = detalles.Rows(x).Item("PORCENCOMI")
                porCenComi = porCenComi.Replace(".", "")
                porCenComi = porCenComi.Replace(",", ".")
                sql = ""
                ' For each line, the batch inserts the detail row, then subtracts the quantity
                ' from the product's stock in this branch. If the branch has no stock row yet, it
                ' creates one holding the negative quantity, with initial stock 0 and the return
                ' date as last inventory. Example: returning 5 units when stock is 20 leaves 15.
                ' With no row, a row with -5 is created.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
                sql = sql & "INSERT INTO DEVOLUCIONCOMPRADETALLE(CODPRODUCTO, CODDEVOLUCION, " & _
                            "CANTIDADDEVUELTA, COSTOBRUTO, COSTONETO, COSTOPROMEDIO, " & _
                            "COSTOULTIMO, " & _
                            "IVA, [DESC], " & _
                            "LINEANUMERO) " & _
                    "VALUES (@PRODUCTO, " & _
                                insertar & ", @CANTIDAD, @COSTOBRUTO, " & _
                                "@COSTONETO, @COSTOPROMEDIO, @ULTIMOCOSTO, " & _
                                "@IVA, @DESC, " & x & ") " & _
                             "SET @CODPRODUCTO = @PRODUCTO " & vbCrLf & _
                             "SET @CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf & _
                             "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & _
                             "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                             vbCrLf & "BEGIN " & _
                             "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                             "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                             "END " & vbCrLf & "ELSE " & _
                             "BEGIN " & _
                             "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD, " & _
                             "   STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " & _
                             "   VALUES(@CODPRODUCTO,@CODSUCURSAL,-1 * @CANTIDAD, 0, '" & fecha_Devolucion & "', GETDATE()) " & _
                             "END " & vbCrLf
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' The product code goes in with whatever type the Codproducto column holds.
                cmd.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(x).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@COSTOBRUTO", ValorNumerico(costoBruto))
                cmd.Parameters.AddWithValue("@COSTONETO", ValorNumerico(costoNeto))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", ValorNumerico(costoPromedio))
                cmd.Parameters.AddWithValue("@ULTIMOCOSTO", ValorNumerico(ultimoCosto))
                cmd.Parameters.AddWithValue("@IVA", ValorNumerico(iva))
                cmd.Parameters.AddWithValue("@DESC", ValorNumerico(desc))
                ' Each line is its own statement inside the same transaction. A failure on any
                ' line rolls back the header and all earlier lines too.
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' The audit call gets the shared command, which still carries the open transaction.
            ' The insert passes 1 in the position where eliminar passes 0, and 0 where eliminar
            ' passes 1.
            auditoria.InsertarMovimiento("Devolución", _
                                       funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), _
                                       funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ", _
                                       numero_Devolucion & " ", _
                                       funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), _
                                       cotizacion1, cotizacion2, fecha_Devolucion, Now.ToShortDateString, "", total_Devolucion, detalles.Rows.Count, 1, 0, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return insertar
        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback. The caller then
            ' receives 0.
            MsgBox(ex.ToString)
            myTrans.Rollback("InsertarDevoluciones")
            Return 0
        Finally
            ' Finally runs after either Return, so the connection is closed on success and on
            ' failure alike.
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Undoes a return. For every line it adds the quantity back to branch stock, then deletes the
    ''' detail rows and the header, then writes an audit movement, all in one transaction. It
    ''' returns False on any exception and shows no message.
    ''' </summary>
    Public Function eliminar(ByVal cod_Devolucion As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_moneda As Long, ByVal codigo_comprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_devolucion As String, ByVal total_devolucion As String, ByVal numdevolucion As String) As Boolean
        ser.Abrir(sqlc)
        Dim x As Integer
        Dim cantidad_devuelta As String
        ' This local transaction hides the myTrans field. The rollback in the Catch uses this
        ' local one.
        Dim myTrans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            For x = 0 To detalles.Rows.Count - 1
                ' Reads the lowercase "cantidad" column and normalises it the same way insertar
                ' does, so "1.250,75" becomes 1250.75.
                cantidad_devuelta = detalles.Rows(x).Item("cantidad")
                cantidad_devuelta = cantidad_devuelta.Replace(".", "")
                cantidad_devuelta = cantidad_devuelta.Replace(",", ".")
                'se actualizan el inventario
                sql = ""
                ' Only an existing stock row is changed. If the branch has no row for the product,
                ' the UPDATE affects nothing and no row is created. Example: returning 5 units
                ' from stock 15 gives 20.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                    "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @PRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad_devuelta))
                cmd.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(x).Item("Codproducto"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            'se borra la cabecera
            sql = ""
            ' Detail rows are removed before their header.
            sql = "DELETE FROM DEVOLUCIONCOMPRADETALLE WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM DEVOLUCIONCOMPRA WHERE CODDEVOLUCION = " & cod_Devolucion & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            auditoria.InsertarMovimiento("Devolución", _
                                       funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), _
                                       funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ", _
                                       numdevolucion, _
                                       funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), _
                                       cotizacion1, cotizacion2, fecha_devolucion, Now.ToShortDateString, "", total_devolucion, detalles.Rows.Count, 0, 0, 1, codigo_usuario, codigo_empresa, cmd)

            'commit
            myTrans.Commit()
            Return True
        Catch ex As Exception
            myTrans.Rollback("EliminarDevolucion")
            Return False
        Finally
            sqlc.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Fills dtCodigo with every return code of one company. Errors are ignored, so a failed query
    ''' returns the already cleared, empty table.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODDEVOLUCION AS CODDEVOLUCION " & _
                  "FROM DEVOLUCIONCOMPRA " & _
                  "WHERE CODEMPRESA = " & codigo_empresa & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one return header with branch, voucher type, supplier, currency and user names. The
    ''' linked purchase and its voucher type are LEFT joins, so a return with no purchase still
    ''' returns a row, with 0 or '' in those columns. Any missing branch, voucher type, supplier,
    ''' currency or user drops the row entirely. Dates are formatted with style 103 as dd/mm/yyyy,
    ''' and a null NROTIMBRADO comes back as '0'.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = " SELECT D.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
                  " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                  " D.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO," & _
                  " RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " & _
                  " D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, " & _
                  " CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " & _
                  " D.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR," & _
                  " (RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR, " & _
                  " D.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
                  "RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                  " D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO," & _
                  " D.TOTALDEVOLUCION, " & _
                  " D.COTIZACION1, D.COTIZACION2, " & _
                  " ISNULL(D.CODCOMPRA, 0) AS CODCOMPRA, " & _
                  " ISNULL(T.CODCOMPROBANTE, 0) AS CODCOMPROBANTECOMPRA, " & _
                  " ISNULL(RTRIM(T.NUMTIPOCOMPRO), '') AS NUMCOMPROBANTECOMPRA, " & _
                  " ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTECOMPRA, " & _
                  " ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPRA, " & _
                  "RTRIM(U.DESUSUARIO) AS USUARIO, " & _
                  "RTRIM(LTRIM(ISNULL(D.NROTIMBRADO,0)))NROTIMBRADO  " & _
                  "FROM DEVOLUCIONCOMPRA D INNER JOIN SUCURSAL S" & _
                  " ON D.CODSUCURSAL = S.CODSUCURSAL " & _
                  " INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                  " INNER JOIN PROVEEDOR P ON D.CODPROVEEDOR = P.CODPROVEEDOR " & _
                  " INNER JOIN MONEDA M ON D.CODMONEDA = M.CODMONEDA " & _
                  " LEFT OUTER JOIN COMPRAS C ON D.CODCOMPRA = C.CODCOMPRA " & _
                  " LEFT OUTER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                  " INNER JOIN USUARIO U ON U.CODUSUARIO = D.CODUSUARIO " & _
                  " WHERE D.CODDEVOLUCION = " & codigo_de_busqueda & ""
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Loads the lines of one return with product and tax data. Inner joins to PRODUCTOS and IVA
    ''' drop any line whose product or tax code has no match.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Devolucion As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT D.CODDEVOLUCION, D.CODPRODUCTO, " & _
              "D.CANTIDADDEVUELTA, " & _
              "ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
              "D.COSTOBRUTO, " & _
              "D.COSTONETO, D.IVA, " & _
              "D.[DESC], D.COSTOULTIMO, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
              "P.CODMONEDA, P.CODIVA, P.CODLINEA AS CODLINEA, I.COHEFICIENTE AS COHEFICIENTE FROM DEVOLUCIONCOMPRADETALLE D " & _
              "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "WHERE D.CODDEVOLUCION = " & codigo_Devolucion & _
              " ORDER BY D.LINEANUMERO "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Reads a product's description, currency, discount percentage, costs and tax values. The
    ''' inner join on DESCUENTOPRODUCTO returns no row for a product without a matching discount
    ''' record. Errors are ignored and give an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, " & _
              "CODMONEDA, PORCENTAJEDESCUENTO, " & _
              "COSTOANTERIOR, " & _
              "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " & _
              "I.PORCENTAJEIVA, I.COHEFICIENTE " & _
              "FROM PRODUCTOS P INNER JOIN IVA I " & _
              "ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
              "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Totals how much of one product has already been returned against one purchase, across all
    ''' its returns. Example: returns of 3 and 2 units give 5.
    ''' </summary>
    Public Function cantidad_devuelta(ByVal codCompra As Long, ByVal codproducto As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT SUM(DD.CANTIDADDEVUELTA) AS CANTIDADDEVUELTA FROM DEVOLUCIONCOMPRA D " & _
              "INNER JOIN DEVOLUCIONCOMPRADETALLE DD ON D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
              "WHERE D.CODCOMPRA = " & codCompra & " AND DD.CODPRODUCTO = " & codproducto & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    ' SUM over no rows still yields one row holding NULL. Converting that DBNull
                    ' to Decimal throws, the exception is caught, and the final Return gives 0.
                    Return dr.Item("CANTIDADDEVUELTA")
                End While
            End If
        Catch ex As Exception
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sums the unpaid installment balances of one purchase, each multiplied by that purchase's
    ''' COTIZACION1. Example: balances 100 and 50 at rate 7000 give 1050000.
    ''' </summary>
    Public Function SaldoFactura(ByVal codigo As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT SUM(FP.SALDOCUOTA * C.COTIZACION1) AS SALDOFACTURA " & _
              " FROM FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA " & _
              " WHERE FP.SALDOCUOTA <> 0 " & _
              " AND FP.CODCOMPRA = " & codigo
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                ' With no open installments the sum is NULL. The conversion to Decimal throws and
                ' the Catch returns 0.
                Return dr.Item("SALDOFACTURA")
            End While
        Catch ex As Exception
            Return 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Sums a supplier's positive installment balances due on or before hastaFecha, each converted
    ''' with its purchase's COTIZACION1. ISNULL around the subquery makes the query always return
    ''' one row, giving 0 when nothing is due.
    ''' </summary>
    Public Function SaldoProveedor(ByVal codProveedor As Long, ByVal hastaFecha As String) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT ISNULL((SELECT SUM(FP.SALDOCUOTA * C.COTIZACION1) AS SALDOFACTURA " & _
              " FROM FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA " & _
              " WHERE SALDOCUOTA > 0 " & _
              " AND C.CODPROVEEDOR = " & codProveedor & " AND FP.FECHAVCTO <= @HASTAFECHA), 0)" & _
              " AS SALDOPROVEEDOR "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The date stays a string parameter. The server converts it when comparing it with
            ' FECHAVCTO.
            cmd.Parameters.AddWithValue("@HASTAFECHA", If(hastaFecha, ""))
            dr = cmd.ExecuteReader
            While dr.Read
                Return dr.Item("SALDOPROVEEDOR")
            End While
            Return 0
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Parameters are cleared here so @HASTAFECHA does not remain on the shared command for
            ' the next method that uses it.
            cmd.Parameters.Clear()
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
        Return 0
    End Function

End Class
