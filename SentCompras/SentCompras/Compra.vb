' Records purchase invoices in SQL Server and undoes them, while keeping branch stock in
' PRODUCTOSUCURSAL and payable instalments in FACTURAPAGAR in step with each purchase. insertar,
' insertarAutoFactura, Modificar, eliminar and anular each open a connection, begin a named
' ReadCommitted transaction, and run all their statements on one command bound to it. On any
' exception they roll back and return 0 or False. insertar and Modificar hand that same command to
' InsertarCuotas, and it reads the strFecha field they set just before. The Ds… and dr… methods
' are reads: the Ds… methods fill a DataSet and close the connection, while the dr… methods return
' an open reader.
Imports BD
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Globalization


Namespace SentCompras
''' <summary>
''' Every method reassigns the shared cnn, sql, da, ds and dr fields, so they hold only the values
''' of the most recent call on this instance.
''' </summary>
Public Class Compra

    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    ''' <summary>
    ''' ABD connection factory used by most methods. drDetalle and drfacpag replace it with a new
    ''' instance before opening.
    ''' </summary>
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    ''' <summary>
    ''' Of these helpers, the methods shown use only max.MaximoMas1 and the shared
    ''' Funcion.Cadenas.Reemplazar.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Text form of the current time, written as FECGRA. insertar and Modificar set it before
    ''' InsertarCuotas reads it. insertarAutoFactura also sets it for its detail rows.
    ''' </summary>
    Dim strFecha As String
    ''' <summary>
    ''' es-PY culture used only to parse the current time back into b.
    ''' </summary>
    Dim formato As New CultureInfo("es-PY", True)
    Dim fecha, b As Date

    ''' <summary>
    ''' Returns the new CODCOMPRA, or 0 on failure. The codcompras argument is overwritten and never
    ''' used as given. Numeric text arguments go to SQL as parameters unchanged, while each detail
    ''' and instalment value is first converted from decimal-comma form.
    ''' </summary>
    Function insertar(ByVal codcompras As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String) As Long

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        ' The key comes from MaximoMas1 on COMPRAS.CODCOMPRA over this connection, before the
        ' transaction starts. A result of 0 is raised to 1 below.
        codcompras = max.MaximoMas1("CODCOMPRA", "COMPRAS", cnn)
        costo_promedio = 0
        If codcompras = 0 Then
            codcompras = 1
        End If
        ' Now() is turned into text with the current culture and parsed back with es-PY. Assigning
        ' b to strFecha then formats it again with the current culture.
        b = DateTime.Parse(Now(), formato)
        strFecha = b
        Dim myTrans As SqlTransaction
        ' The name "ComprobanteCompras" is passed again to Rollback in the Catch block. Every
        ' command below must carry this transaction, because it runs on the same connection.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' One batch does three things. It takes the next number from DETPC.ULTIMO for this
            ' company, branch, IP and comprobante type, using 1 when ULTIMO is null. It inserts
            ' the header with that number as NUMCOMPRA. It then stores the number back as ULTIMO,
            ' so the next purchase from the same IP gets the following value.
            sql = "DECLARE @NUMERO numeric(9) set @NUMERO = (SELECT isnull(D.ULTIMO+1,1) AS ULTIMO " & _
            "FROM DETPC D WHERE D.codempresa = " & codigo_empresa & " And D.CODSUCURSAL = " & codigo_sucursal & " " & _
            "AND D.IP = @pIp AND D.CODCOMPROBANTE = " & codigo_comprobante & ") " & _
            "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, " & _
            "NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, " & _
            "TOTALCOMPRA,TOTALDESCUENTO, FECGRA) " & _
            " VALUES (" & codcompras & ", " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & _
            ", " & codigo_sucursal & ", " & codigo_proveedor & ", " & codigo_comprobante & ", @numero, '" & fecha_compra & _
            "', @pNumResponsable, " & codigo_empresa & ", @pCotizacion1, @pCotizacion2, @pTotalExenta, " & _
            "@pTotalGravada, @pTotalIva, @pTotalCompra, @pTotalDescuento, '" & strFecha & "') " & _
            "UPDATE DETPC SET ULTIMO =  @numero WHERE IP = @pIp AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & ""

            ' A Nothing IP or responsible becomes an empty string, because AddWithValue would
            ' otherwise send no value. The totals are passed as text exactly as received.
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pNumResponsable", If(numresponsable, ""))
            cmd.Parameters.AddWithValue("@pCotizacion1", cotizacion1)
            cmd.Parameters.AddWithValue("@pCotizacion2", cotizacion2)
            cmd.Parameters.AddWithValue("@pTotalExenta", total_exenta)
            cmd.Parameters.AddWithValue("@pTotalGravada", total_gravada)
            cmd.Parameters.AddWithValue("@pTotalIva", total_iva)
            cmd.Parameters.AddWithValue("@pTotalCompra", total_compra)
            cmd.Parameters.AddWithValue("@pTotalDescuento", total_descuento)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim cantidad, costo As String
            Dim iva As String
            ' Quantities, costs and VAT arrive as text with dots as thousands separators and a
            ' comma as decimal mark. Dots are stripped first and the comma then becomes a point,
            ' so "1.234,50" becomes "1234,50" and then "1234.50". Reversing the two steps would
            ' delete the decimal point.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                sql = ""
                ' COSTOPROMEDIO is spliced in as the costo_promedio field, which this method sets
                ' to 0. Parameters are cleared each pass because the same command is reused for
                ' every row.
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOPROMEDIO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, ORDENFABRICACION, FECGRA) " & _
                " VALUES (@pCodProducto, " & codcompras & "," & costo_promedio & ", @pCantidad" & _
                ", @pIva, @pCosto, @pOrdenFabricacion, '" & strFecha & "')"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@pCantidad", cantidad)
                cmd.Parameters.AddWithValue("@pIva", iva)
                cmd.Parameters.AddWithValue("@pCosto", costo)
                cmd.Parameters.AddWithValue("@pOrdenFabricacion", "" & detalles.Rows(i).Item("ordenfabricacion"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            Dim int As Integer
            ' Second pass over the same lines, adding each quantity to this branch's stock. This
            ' happens only after all detail rows are in, inside the same transaction.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = @pCodProducto"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.CommandText = sql
                ' The reader must be closed in Finally before ExecuteNonQuery runs on the same
                ' connection. With no matching row, Read returns False, Item throws, the empty
                ' Catch swallows it, and int stays 0, so the INSERT branch is taken.
                dr = cmd.ExecuteReader
                int = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        int = 0
                    Else
                        int = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                ' Quantity is normalised again in the same way, because the first loop's variable
                ' held the last row's value.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                If int = 0 Then
                    sql = ""
                    ' A new stock row starts with this purchase's quantity, STOCKINICIAL 0, and
                    ' the purchase date as ULTIMOINVENTARIO.
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@pCodProducto, " & codigo_sucursal & ", @pCantidad, 0, '" & fecha_compra & "', '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @pCantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @pCodProducto"
                End If
                ' @pCodProducto is still on the command from the existence check. Adding
                ' @pCantidad here gives both the INSERT and the UPDATE the two parameters they
                ' need.
                cmd.Parameters.AddWithValue("@pCantidad", cantidad)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Instalments are written last, still inside the transaction, so a failure in any of
            ' them rolls back the header, the lines and the stock changes.
            InsertarCuotas(cmd, detpaganza, codcompras, codigo_usuario, codigo_empresa)

            myTrans.Commit()
            Return codcompras
        Catch ex As Exception
            Try
                ' If Rollback itself throws a SqlException while the transaction still has its
                ' connection, the method returns 0 without showing the message box. In every other
                ' case it shows the error and returns 0.
                myTrans.Rollback("ComprobanteCompras")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            MsgBox(ex.ToString)
            Return 0
        Finally
            ' Runs on every path, including after Return, so the connection is closed whether the
            ' commit succeeded or not.
            cnn.Close()
        End Try

    End Function






    ''' <summary>
    ''' Returns the new CODCOMPRA or 0. Unlike insertar, it builds NUMCOMPRA itself and ignores
    ''' numero_compra. It records stamp, series, validity and collection-branch data, and it does
    ''' not touch PRODUCTOSUCURSAL or FACTURAPAGAR.
    ''' </summary>
    Function insertarAutoFactura(ByVal codcompras As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal codigo_ip As String, ByVal nro_const As String, ByVal fecha As String, ByVal des_tipo As String, ByVal nro_control As String _
                              , ByVal puntoexpedicion As String, ByVal modalidadpago As Integer, ByVal NroEstablecimiento As String, ByVal SucursalCob As Integer, ByVal inicioValidez As Date, ByVal serie As String) As Long

        Dim baseDatos As New BD.ABD
        cnn = New SqlConnection
        cnn = baseDatos.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        codcompras = max.MaximoMas1("CODCOMPRA", "COMPRAS", cnn)
        costo_promedio = 0
        ' Empty control and constancy numbers become the marker "NULL", which is later mapped to
        ' DBNull. An empty des_tipo also becomes "NULL", but it is passed on as that text.
        If nro_control = "" Then
            nro_control = "NULL"
        End If
        If nro_const = "" Then
            nro_const = "NULL"
        End If
        If des_tipo = "" Then
            des_tipo = "NULL"
        End If
        If codcompras = 0 Then
            codcompras = 1
        End If
        b = DateTime.Parse(Now(), formato)
        strFecha = b
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Reads the company's transaction type and presence indicator. ISNULL turns a missing
            ' value into the text NULL, which is spliced unquoted into the INSERT and so acts as
            ' the SQL NULL keyword.
            cmd.CommandText = "SELECT TOP 1 ISNULL(RTRIM(CODTIPOTRANSACCION),'NULL') AS CODTIPOTRANSACCION, ISNULL(RTRIM(CODINDICADORPRESENCIA),'NULL') AS CODINDICADORPRESENCIA " & vbCrLf & _
               "FROM VENTASCONFIG V where CODEMPRESA =  " & codigo_empresa
            da = New SqlDataAdapter(cmd)
            Dim dt1 As New DataTable
            da.Fill(dt1)
            Dim codindicadorpresencia As String = ""
            Dim codtipotransaccion As String = ""
            ' TOP 1 gives at most one row. With no row, both variables keep their empty defaults.
            For Each rf As DataRow In dt1.Rows
                codindicadorpresencia = rf.Item("CODINDICADORPRESENCIA")
                codtipotransaccion = rf.Item("CODTIPOTRANSACCION")
            Next

            ' The stamp number and the next order number come from the DETPC rows whose PC machine
            ' belongs to collection branch SucursalCob. They do not come from the caller's IP.
            sql = "DECLARE @EXISTE NUMERIC(18), " & vbCrLf & _
                "@CONDICION INTEGER, " & vbCrLf & _
                "@NUMEROCOMPROBANTE VARCHAR(20), " & vbCrLf & _
                "@TIMBRADO VARCHAR(25), " & vbCrLf & _
                "@NUMEROCOMPROBANTE1 AS VARCHAR(20), " & vbCrLf & _
                "@NUMORDEN NUMERIC(18), " & vbCrLf & _
                "@CODIGO AS NUMERIC(18), " & vbCrLf & _
                "@NUMSUCURSAL AS CHAR(3) " & vbCrLf & _
                "DECLARE @CODCOMPROBANTE AS NUMERIC = " & codigo_comprobante & " " & vbCrLf & _
                "DECLARE @CODSUCURSAL AS NUMERIC = '" & codigo_sucursal & "' " & vbCrLf & _
                "DECLARE @IP AS VARCHAR = @pIp " & vbCrLf & _
                "SET @CODIGO = (SELECT ISNULL(MAX(CODVENTA), 0) + 1 FROM VENTAS) " & vbCrLf & _
                "SET @NUMSUCURSAL = @pNumSucursal" & vbCrLf & _
                        "SET @CONDICION = 10 " & vbCrLf & _
                        "SET @TIMBRADO =(SELECT NROTIMBRADO FROM DETPC D WHERE EXISTS (SELECT 1 FROM PC WHERE PC.IP = D.IP AND PC.CODSUCURSAL = D.CODSUCURSAL AND PC.CODSUCURSALCOB = " & SucursalCob & ") AND CODCOMPROBANTE = " & codigo_comprobante & " ) " & vbCrLf & _
                        "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " & vbCrLf & _
                        "WHERE D.CODEMPRESA = " & codigo_empresa & " AND CODCOMPROBANTE = " & codigo_comprobante & " " _
                & " " & _
                        "and " & vbCrLf & _
                        "  EXISTS (SELECT 1 FROM PC WHERE PC.IP = D.IP AND PC.CODSUCURSAL = D.CODSUCURSAL AND PC.CODSUCURSALCOB = " & SucursalCob & ") ) " & vbCrLf & _
                        "WHILE @CONDICION = 10 " & vbCrLf & _
                        "	BEGIN " & vbCrLf & _
                        "       SET @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @pPuntoExp + REPLICATE('0', 7 - LEN(@NUMORDEN)) + RTRIM(@NUMORDEN) " & vbCrLf & _
                        "		SELECT @EXISTE=ISNULL(MAX(CODCOMPRA),0) FROM COMPRAS " & vbCrLf & _
                        "       WHERE NUMCOMPRA = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                        "       AND CODCOMPROBANTE = @CODCOMPROBANTE  AND NROTIMBRADO = @TIMBRADO AND ISNULL(SERIE,'') = @pSerie " & vbCrLf & _
                        "		IF @EXISTE = 0 " & vbCrLf & _
                        "			BEGIN " & vbCrLf & _
                        "				SET @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                        "				SET @CONDICION = 20 " & vbCrLf & _
                        "			END " & vbCrLf & _
                        "		ELSE " & vbCrLf & _
                        "			BEGIN " & vbCrLf & _
                        "				SET @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
                        "			END " & vbCrLf & _
                        "	END " & vbCrLf & _
                        "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, " & _
                        "NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, " & _
                        "TOTALCOMPRA,TOTALDESCUENTO, FECGRA, " & _
                        "NRO_CONSTANCIA, FECHA_EXPE, DES_CONSTANCIAS, NRO_CONTROL, " & vbCrLf & _
                        "SERIE, INICIOVALIDEZTIMBRADO, CODTIPOTRANSACCION, NROTIMBRADO, MODALIDADPAGO, CODSUCURSALCOB) " & _
                        " VALUES (" & codcompras & ", " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & _
                        ", @CODSUCURSAL, " & codigo_proveedor & ", " & " @CODCOMPROBANTE, @NUMEROCOMPROBANTE1, '" & fecha_compra.ToShortDateString & _
                         "', @pNumResponsable, " & codigo_empresa & ", @pCotizacion1, @pCotizacion2, @pTotalExenta, " & _
                         "@pTotalGravada, @pTotalIva, @pTotalCompra, @pTotalDescuento, " & "getdate(), @pNroConst, @pFecha," & _
                         "@pDesTipo, @pNroControl, " & vbCrLf & _
                         " @pSerie , '" & inicioValidez.ToShortDateString & "' , " & codtipotransaccion & ", " & _
                         "@TIMBRADO, " & modalidadpago & ", " & SucursalCob & _
                         " ) " & _
                         "UPDATE DETPC SET ULTIMO = @NUMORDEN " & vbCrLf & _
                        "WHERE EXISTS (SELECT 1 FROM PC WHERE PC.IP = DETPC.IP AND PC.CODSUCURSAL = DETPC.CODSUCURSAL AND PC.CODSUCURSALCOB = " & _
                        SucursalCob & ") " & _
                        "AND CODCOMPROBANTE = " & codigo_comprobante & " " & vbCrLf & _
                         "SELECT @CODIGO AS CODIGO "


            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@pNumSucursal", If(NroEstablecimiento, ""))
            ' PadLeft pads the expedition point to three characters with zeros, so "2" becomes
            ' "002".
            cmd.Parameters.AddWithValue("@pPuntoExp", puntoexpedicion.PadLeft(3, "0"))
            cmd.Parameters.AddWithValue("@pSerie", If(serie, ""))
            cmd.Parameters.AddWithValue("@pNumResponsable", If(numresponsable, ""))
            cmd.Parameters.AddWithValue("@pFecha", If(fecha, ""))
            cmd.Parameters.AddWithValue("@pDesTipo", If(des_tipo, ""))
            cmd.Parameters.AddWithValue("@pCotizacion1", cotizacion1)
            cmd.Parameters.AddWithValue("@pCotizacion2", cotizacion2)
            cmd.Parameters.AddWithValue("@pTotalExenta", total_exenta)
            cmd.Parameters.AddWithValue("@pTotalGravada", total_gravada)
            cmd.Parameters.AddWithValue("@pTotalIva", total_iva)
            cmd.Parameters.AddWithValue("@pTotalCompra", total_compra)
            cmd.Parameters.AddWithValue("@pTotalDescuento", total_descuento)
            ' Only here does the "NULL" marker become a database null. Any other value is passed
            ' as text.
            cmd.Parameters.AddWithValue("@pNroConst", If(nro_const = "NULL", DBNull.Value, CObj(nro_const)))
            cmd.Parameters.AddWithValue("@pNroControl", If(nro_control = "NULL", DBNull.Value, CObj(nro_control)))
            cmd.CommandText = sql
            ' The whole batch runs as one statement: number search, header insert and DETPC
            ' update.
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim cantidad, costo As String
            Dim iva As String
            ' Detail rows are stored with LINEANUMERO counting from 0 in the order of detalles.
            ' Numbers are normalised the same way as in insertar.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASDETALLE(LINEANUMERO, CODPRODUCTO, CODCOMPRA, COSTOPROMEDIO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, ORDENFABRICACION, FECGRA) " & _
                " VALUES (" & i & ", @pCodProducto, " & codcompras & "," & costo_promedio & ", @pCantidad" & _
                ", @pIva, @pCosto, @pOrdenFabricacion, '" & strFecha & "')"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@pCantidad", cantidad)
                cmd.Parameters.AddWithValue("@pIva", iva)
                cmd.Parameters.AddWithValue("@pCosto", costo)
                cmd.Parameters.AddWithValue("@pOrdenFabricacion", "" & detalles.Rows(i).Item("ordenfabricacion"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' Commits without any stock or instalment changes. Those happen only in insertar and
            ' Modificar.
            myTrans.Commit()
            Return codcompras
        Catch ex As Exception
            Try
                myTrans.Rollback("ComprobanteCompras")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try
            MsgBox(ex.ToString)
            Return 0
        Finally
            cnn.Close()
        End Try

    End Function


    ''' <summary>
    ''' Deletes a purchase and returns True on success. It returns False on any failure, without a
    ''' message. The stock reversal depends on detalles holding the same lines and quantities that
    ''' were added.
    ''' </summary>
    Function eliminar(ByVal cod_compra As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detpaganza As DataTable) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim i As Integer
            ' Stock is reduced by the quantities in the caller's detalles, not by the saved lines.
            ' Cantidad has its thousands dots stripped before the comma becomes a point, as on
            ' insert.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @pCodProducto"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCantidad", Funcion.Cadenas.Reemplazar(Funcion.Cadenas.Reemplazar(detalles.Rows(i).Item("Cantidad"), ".", ""), ",", "."))
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ' Instalments are deleted only when the caller passes rows in detpaganza. With an
            ' empty table, any FACTURAPAGAR rows stay in place.
            If detpaganza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Lines and instalments keyed by CODCOMPRA are removed before the COMPRAS row they
            ' belong to.
            sql = ""
            sql = "DELETE FROM comprasdetalle WHERE codcompra = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM compras WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ComprobanteCompras")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Replaces a purchase in place and returns True or False. It first reverses stock using the
    ''' stored lines, then rewrites the header, lines, stock and instalments from the caller's data,
    ''' all in one transaction. CODEMPRESA is left unchanged, and tipofactura is not read.
    ''' </summary>
    Function Modificar(ByVal cod_compra As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Integer, ByVal numero_compra As String, ByVal fecha_compra As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_compra As String, ByVal total_descuento As String, ByVal numresponsable As String, ByVal detalles As DataTable, ByVal detpaganza As DataTable, ByVal tipofactura As Boolean) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = DateTime.Parse(Now(), formato)
        strFecha = b

        Try

            Dim detanterior As DataTable
            Dim Lin As DataColumn
            Dim CodProducto As DataColumn
            Dim Cantidad As DataColumn

            sql = ""
            ' The saved lines are read before anything is deleted, so stock can be reversed by the
            ' quantities actually stored rather than by the edited ones.
            sql = "select * from comprasdetalle where codcompra = " & cod_compra & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            detanterior = New DataTable("detanterior")
            Lin = New DataColumn("Lin", GetType(Long))
            CodProducto = New DataColumn("CodProducto", GetType(Long))
            Cantidad = New DataColumn("Cantidad", GetType(System.String))

            Dim linventa As Integer
            detanterior.Columns.Add(Lin)
            detanterior.Columns.Add(Cantidad)
            detanterior.Columns.Add(CodProducto)

            ' Lin numbers the copied rows from 1. Column lookup is case-insensitive, so
            ' "Codproducto" finds the "CodProducto" column.
            While dr.Read

                Dim registro19 As DataRow
                registro19 = detanterior.NewRow()
                linventa = detanterior.Rows.Count + 1
                registro19.Item("Lin") = linventa

                detanterior.Rows.Add(registro19)
                detanterior.Rows(linventa - 1)("Codproducto") = dr.Item("Codproducto")
                detanterior.Rows(linventa - 1)("Cantidad") = dr.Item("Cantidadcompra")

            End While
            ' Closed before the UPDATE loop, because the connection cannot run another command
            ' while this reader is open.
            dr.Close()
            Dim i As Integer
            For i = 0 To detanterior.Rows.Count - 1
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @pCodProducto"
                cmd.Parameters.Clear()
                ' The stored quantity comes from the database, not from user text, so only a
                ' decimal comma is changed to a point and there are no thousands dots to strip.
                ' For example, "12,5" becomes "12.5".
                cmd.Parameters.AddWithValue("@pCantidad", Funcion.Cadenas.Reemplazar(detanterior.Rows(i).Item("Cantidad"), ",", "."))
                cmd.Parameters.AddWithValue("@pCodProducto", detanterior.Rows(i).Item("Codproducto"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' Old lines are deleted only after their quantities have been taken out of stock. The
            ' new lines are then inserted under the same CODCOMPRA.
            sql = ""
            sql = "DELETE FROM comprasdetalle WHERE codcompra = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            ' Unlike insertar, NUMCOMPRA is taken from numero_compra here rather than from DETPC,
            ' so no document number is consumed.
            sql = "UPDATE COMPRAS SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & codigo_sucursal & ", CODPROVEEDOR = " & codigo_proveedor & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMCOMPRA = @pNumCompra, FECHACOMPRA = '" & fecha_compra & "', NUMRESPONSABLE = @pNumResponsable, COTIZACION1 = @pCotizacion1, COTIZACION2 = @pCotizacion2, TOTALEXENTA = @pTotalExenta, TOTALGRAVADA = @pTotalGravada, TOTALIVA = @pTotalIva, TOTALCOMPRA = @pTotalCompra, TOTALDESCUENTO = @pTotalDescuento, FECGRA = '" & strFecha & "' WHERE CODCOMPRA = " & cod_compra & ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pNumCompra", If(numero_compra, ""))
            cmd.Parameters.AddWithValue("@pNumResponsable", If(numresponsable, ""))
            cmd.Parameters.AddWithValue("@pCotizacion1", cotizacion1)
            cmd.Parameters.AddWithValue("@pCotizacion2", cotizacion2)
            cmd.Parameters.AddWithValue("@pTotalExenta", total_exenta)
            cmd.Parameters.AddWithValue("@pTotalGravada", total_gravada)
            cmd.Parameters.AddWithValue("@pTotalIva", total_iva)
            cmd.Parameters.AddWithValue("@pTotalCompra", total_compra)
            cmd.Parameters.AddWithValue("@pTotalDescuento", total_descuento)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim cantidad1, costo, iva As String

            ' New lines are inserted with the caller's values, normalised as in insertar.
            ' costo_promedio is whatever the shared field last held, 0 after any insert.
            For i = 0 To detalles.Rows.Count - 1
                cantidad1 = detalles.Rows(i).Item("cantidad")
                cantidad1 = cantidad1.Replace(".", "")
                cantidad1 = cantidad1.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                iva = detalles.Rows(i).Item("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOPROMEDIO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, ORDENFABRICACION, FECGRA) " & _
                " VALUES (@pCodProducto, " & cod_compra & "," & costo_promedio & ", @pCantidad" & _
                ", @pIva, @pCosto, @pOrdenFabricacion, '" & strFecha & "')"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@pCantidad", cantidad1)
                cmd.Parameters.AddWithValue("@pIva", iva)
                cmd.Parameters.AddWithValue("@pCosto", costo)
                cmd.Parameters.AddWithValue("@pOrdenFabricacion", "" & detalles.Rows(i).Item("ordenfabricacion"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            Dim int As Integer
            ' Adds the new quantities to stock, creating missing PRODUCTOSUCURSAL rows. The net
            ' stock change is new quantity minus old quantity per product.
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codigo_sucursal & " and codproducto = @pCodProducto"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                int = 0
                Try
                    dr.Read()
                    If dr.Item("existe") = 0 Then
                        int = 0
                    Else
                        int = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                cantidad1 = detalles.Rows(i).Item("cantidad")
                cantidad1 = cantidad1.Replace(".", "")
                cantidad1 = cantidad1.Replace(",", ".")
                If int = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@pCodProducto, " & codigo_sucursal & ", @pCantidad, 0, '" & fecha_compra & "', '" & strFecha & "')"
                Else
                    ''actualiza las cantidades en productosucurs
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @pCantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @pCodProducto"
                End If
                cmd.Parameters.AddWithValue("@pCantidad", cantidad1)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            ''''''''''''''''''''''antes de cargar la factura a pagar, eliminos los registros existentes
            sql = ""
            ' Unlike eliminar, existing instalments are always deleted here before detpaganza is
            ' written again, so an empty detpaganza leaves the purchase with none.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Relies on strFecha having been set at the start of Modificar.
            InsertarCuotas(cmd, detpaganza, cod_compra, codigo_usuario, codigo_empresa)


            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ComprobanteCompras")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            cnn.Close()
        End Try

    End Function
    ''' <summary>Writes one FACTURAPAGAR row per instalment of detpaganza for the purchase, on cmd and its transaction.</summary>
    Private Sub InsertarCuotas(ByVal cmd As SqlCommand, ByVal detpaganza As DataTable, ByVal cod_compra As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long)
        Dim importecuota As String
        For i As Integer = 0 To detpaganza.Rows.Count - 1
            ' Importe uses the same thousands-dot and decimal-comma format as the detail lines, so
            ' "150.000,00" becomes "150000.00".
            importecuota = detpaganza.Rows(i).Item("importe")
            importecuota = importecuota.Replace(".", "")
            importecuota = importecuota.Replace(",", ".")
            sql = ""
            ' @pImporteCuota fills both IMPORTECUOTA and SALDOCUOTA, so each instalment starts
            ' with its balance equal to its amount.
            sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO," & _
            " CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & cod_compra & ", " & _
            "@pCuota, " & codigo_usuario & ", " & _
            "" & codigo_empresa & ", @pVencimiento, " & _
            "@pImporteCuota, @pImporteCuota, '" & strFecha & "')"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pCuota", detpaganza.Rows(i).Item("cuota"))
            ' Concatenating with "" turns a DBNull due date into an empty string before it is
            ' sent.
            cmd.Parameters.AddWithValue("@pVencimiento", "" & detpaganza.Rows(i).Item("vencimiento"))
            cmd.Parameters.AddWithValue("@pImporteCuota", importecuota)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Next i
    End Sub
    ''' <summary>
    ''' Returns every CODCOMPRA for the company in one table, and closes the connection once the
    ''' adapter has filled.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = "select codcompra from compras where codempresa = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    Function DsRecorrerCodigoAutoFactura(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        Dim baseDatos As New BD.ABD
        cnn = baseDatos.Abrir


        da = New SqlDataAdapter
        sql = ""
        ' Only purchases whose comprobante type belongs to this company, has the COMPRAS flag set
        ' to 1 and has CODCOMPROBANTESET 4 are listed. The company filter is on the type, not on
        ' the purchase.
        sql = "select codcompra from compras C JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE where TC.codempresa = " & codigo_empresa & " AND  COMPRAS = 1 AND TC.CODCOMPROBANTESET = 4 "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    ''' <summary>
    ''' Returns at most one header row with the descriptive fields of the related tables. ANULADO is
    ''' 1 after anular and 0 when ESTADO is null.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        ' The joins are inner, so a purchase without a matching supplier, currency, branch,
        ' comprobante type or responsible returns no row.
        sql = "select c.codcompra, c.codproveedor, c.codmoneda, c.codcomprobante, c.codsucursal, c.fechacompra, c.totalexenta, " & _
                "c.totalgravada, c.totaliva, c.totaldescuento, c.totalcompra, c.cotizacion1, c.cotizacion2, " & _
                "c.numcompra, c.fecgra, rtrim(R.NUMRESPONSABLE) as NUMRESPONSABLE, rtrim(R.DESRESPONSABLE) AS DESRESPONSABLE, " & _
                "rtrim(p.numproveedor) as numproveedor, (rtrim(p.apellido)+', ' + rtrim(p.nombre)) as nombreproveedor, " & _
                "rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, " & _
                "rtrim(s.numsucursal) as numsucursal, rtrim(s.dessucursal) as dessucursal,  " & _
                "rtrim(tc.numtipocompro) as numtipocompro, rtrim(tc.descomprobante)as descomprobante, " & _
                " ISNULL(C.ESTADO,0) AS ANULADO " & _
                "from compras c, proveedor p, moneda m, sucursal s, " & _
                "tipocomprobante tc, responsable r " & _
                "where(c.codcompra = " & codigo_de_busqueda & " " & _
                "And c.codempresa = " & codigo_empresa & " " & _
                "And c.codproveedor = p.codproveedor) " & _
                "and c.codmoneda = m.codmoneda and c.codcomprobante = tc.codcomprobante " & _
                "and c.numresponsable = r.numresponsable and c.res_codempresa = r.codempresa and c.codsucursal = s.codsucursal"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds
    End Function

    Function DsRecorrerDescripcionAutoFactura(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        Dim baseDatos As New BD.ABD
        cnn = baseDatos.Abrir

        da = New SqlDataAdapter
        sql = ""
        ' Same as DsRecorrerDescripcion, plus the collection branch. The LEFT JOIN yields an empty
        ' number and description and code 0 when CODSUCURSALCOB has no SUCURSAL_COB row.
        sql = "select c.codcompra, c.codproveedor, c.codmoneda, c.codcomprobante, c.codsucursal, c.fechacompra, c.totalexenta, " & _
                "c.totalgravada, c.totaliva, c.totaldescuento, c.totalcompra, c.cotizacion1, c.cotizacion2, " & _
                "c.numcompra, c.fecgra, rtrim(R.NUMRESPONSABLE) as NUMRESPONSABLE, rtrim(R.DESRESPONSABLE) AS DESRESPONSABLE, " & _
                "rtrim(p.numproveedor) as numproveedor, (rtrim(p.apellido)+', ' + rtrim(p.nombre)) as nombreproveedor, " & _
                "rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, " & _
                "rtrim(s.numsucursal) as numsucursal, rtrim(s.dessucursal) as dessucursal,  " & _
                "rtrim(tc.numtipocompro) as numtipocompro, rtrim(tc.descomprobante)as descomprobante, " & _
                " ISNULL(C.ESTADO,0) AS ANULADO, ISNULL(NUMSUCURSALCOB,'')NUMSUCURSALCOB, ISNULL(C.CODSUCURSALCOB,0)CODSUCURSALCOB, " & _
                " ISNULL(DESSUCURSALCOB,'') DESSUCURSALCOB " & vbCrLf & _
                " from compras c " & vbCrLf & _
                " LEFT JOIN SUCURSAL_COB SC ON SC.CODSUCURSALCOB = c.CODSUCURSALCOB " & vbCrLf & _
                vbCrLf & _
                ", proveedor p, moneda m, sucursal s, " & _
                "tipocomprobante tc, responsable r " & _
                "where(c.codcompra = " & codigo_de_busqueda & " " & _
                "And c.codempresa = " & codigo_empresa & " " & _
                "And c.codproveedor = p.codproveedor) " & _
                "And c.codmoneda = m.codmoneda And c.codcomprobante = tc.codcomprobante " & _
                "And c.numresponsable = r.numresponsable And c.res_codempresa = r.codempresa And c.codsucursal = s.codsucursal"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds


    End Function

    ''' <summary>
    ''' The returned reader keeps cnn open. ExecuteReader is called with CloseConnection, so
    ''' closing the reader also closes the connection.
    ''' </summary>
    Function drDetalle(ByVal codigo_compra As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' Lines are joined to PRODUCTOS with an inner join, so a line whose product is missing is
        ' not returned. A null average cost or fabrication order comes back as 0.
        sql = "select c.codcompra, c.codproducto, c.cantidadcompra, " & _
                "isnull(c.costopromedio,0) as costopromedio, c.iva, c.fecgra, " & _
                "c.costounitario, " & _
                "isnull(c.ordenfabricacion,0) as ordenfabricacion, " & _
                "rtrim(p.codigobarra) as codigobarra, " & _
                "isnull(rtrim(p.desproducto),'') as desproducto, " & _
                "p.codmoneda, p.codiva from comprasdetalle c, productos p " & _
                "where c.codcompra = " & codigo_compra & " and c.codproducto = p.codproducto"
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return (dr)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same as drDetalle: closing the returned reader also closes its connection.
    ''' </summary>
    Function drfacpag(ByVal codigo_compra As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' The aliases cuota, importe and vencimiento match the column names InsertarCuotas reads,
        ' so rows loaded from this reader can be passed back as detpaganza.
        sql = "select f.codcompra, f.numerocuota as cuota, f.importecuota as importe, " & _
              "f.fechavcto as vencimiento " & _
                "from facturapagar f where f.codcompra = " & _
                codigo_compra & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return (dr)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns one product with codes and descriptions resolved for the company. Each lookup is a
    ''' scalar subquery wrapped in ISNULL, so an unmatched code gives "" or 0 instead of removing
    ''' the row.
    ''' </summary>
    Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        ' @empre holds the company once for all the subqueries. Each subquery must match at most
        ' one row, or SQL Server raises an error for the whole query. Text results are trimmed and
        ' cast to VARCHAR(40).
        sql = "DECLARE @empre numeric(9) set @empre = " & codigo_empresa & " " & _
        "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, P.CODRUBRO, P.CODIVA, " & _
        "P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
        "isnull(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
        "isnull(P.CUENTAVENTA,0) AS CODCUENTAVENTA, isnull(P.CUENTACOSTO,0) as CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
        "P.COSTOANTERIOR, isnull(P.STOCKMINIMO,0) as STOCKMINIMO, isnull(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " & _
        "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, isnull(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA " & _
        "AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA " & _
        "AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA " & _
        "AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND " & _
        "L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND " & _
        "R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND " & _
        "R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND " & _
        "I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND " & _
        "I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
        "isnull((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA =" & _
        " @EMPRE),0) AS PORCENTAJEIVA, " & _
        "isnull((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA" & _
        " = @EMPRE),0) AS COHEFICIENTEIVA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND " & _
        "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND " & _
        "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA " & _
        "AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA " & _
        "AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE " & _
        "P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') " & _
        "AS NUMESTADOPRODUCTO, isnull(rtrim(cast((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM " & _
        "ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS " & _
        "VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO " & _
        "= D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
        "isnull((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO " & _
        "= D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE " & _
        "P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') " & _
        "AS NUMCTAMER, isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE " & _
        "P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') " & _
        "AS DESCTAMER, " & _
        "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = " & _
        "PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAVTA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = " & _
        "PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAVTA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA " & _
        "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTACOSTO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA " & _
        "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTACOSTO " & _
        "FROM PRODUCTOS AS P " & _
        "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        Return ds

    End Function

    ''' <summary>
    ''' Voids a purchase by setting ESTADO to 1. Stock and detail lines are left as they are, and
    ''' the call returns False on any failure. It uses its own transaction name, "AnularCompras",
    ''' which the Rollback call matches.
    ''' </summary>
    Function anular(ByVal codcompra As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal electronico As String) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AnularCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            ' As in eliminar, instalments are removed only when the caller passes rows. An empty
            ' detcobranza keeps them.
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & codcompra & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "UPDATE COMPRAS SET ESTADO = 1 WHERE CODCOMPRA = " & codcompra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("AnularCompras")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try

    End Function


End Class
End Namespace
