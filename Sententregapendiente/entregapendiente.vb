' Stores and reads sales vouchers in SQL Server: a header row in VENTAS, its product lines in
' VENTASDETALLE, branch stock in PRODUCTOSUCURSAL and instalments in FACTURACOBRAR. Each method
' opens its own connection through BD.ABD.Abrir. Most close it with Cerrar, while those that
' return a SqlDataReader leave it open for the reader to close. The writing methods insertar,
' eliminar, Modificar and ModificaEstado run all their statements in one SqlTransaction and commit
' only at the end, so a failure rolls back the whole voucher. Numeric text arrives in es-PY form
' and becomes SQL literals by dropping "." and turning "," into ".". The fields sql, cmd, dr, da,
' ds and cnn are shared scratch state that the methods overwrite.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.Funcion
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports Funcion
Public Class entregapendiente
    ''' <summary>
    ''' Shared command text; each method rebuilds it, first setting it to an empty string, so its
    ''' value only means something during the current call.
    ''' </summary>
    Private sql As String
    Private cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Reader field that the reader-returning methods hand back to the caller; a later call on the
    ''' same instance replaces the reference.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Connection of the current call; after a reader-returning method it still points at the
    ''' connection held open behind that reader until the next call replaces it.
    ''' </summary>
    Private cnn As SqlClient.SqlConnection
    ''' <summary>
    ''' Second connection, used only by DsIva and DsDescuento together with ser2, so those lookups
    ''' do not replace cnn.
    ''' </summary>
    Private cnn2 As SqlClient.SqlConnection
    ''' <summary>
    ''' Connection helper; several methods replace it with a new BD.ABD before opening, while others
    ''' reuse whatever instance is here.
    ''' </summary>
    Private ser As BD.ABD = New BD.ABD
    Private ser2 As BD.ABD = New BD.ABD
    Private max As Funcion.Funcion = New Funcion.Funcion
    Private sentFuncion As Funcion.Funcion = New Funcion.Funcion
    Private sentFuncion2 As Funcion.Cadenas = New Funcion.Cadenas
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private codA As Long
    Public mIVA As DataTable
    Private costo_promedio As Decimal
    Private ds As DataSet
    Private myTrans As SqlTransaction
    Private strFecha As String
    ''' <summary>
    ''' es-PY culture, created with user overrides on; it is used to parse the current time into b
    ''' before it is written as FECGRA.
    ''' </summary>
    Private formato As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("es-PY", True)
    Private fecha As Date
    Private b As Date
    ''' <summary>
    ''' Inserts a new sale and its detail lines in one transaction and returns the new CODVENTA, or
    ''' 0 after showing an error message. codCompro, not codComprobante, selects the DETPC row whose
    ''' ULTIMO is set to numVenta, and codigo_ip2 is matched against DETPC.IP.
    ''' </summary>
    Function insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, Optional ByVal codpresupuesto As Long = 0) As Long
        ' Local command that shadows the cmd field; every statement of this method runs on it
        ' inside trans.
        Dim cmd As New SqlCommand
        Dim codigo_venta As Long

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0
        ' codClienteprofesional is text; when it compares equal to zero it becomes the marker
        ' "NULL", which the parameter step below turns into a database NULL.
        If codClienteprofesional = 0 Then
            codClienteprofesional = "NULL"
        End If


        ' Now is converted to text and parsed back under the es-PY culture; assigning b to
        ' strFecha gives the text that is embedded, quoted, as FECGRA.
        b = DateTime.Parse(Now, formato)
        strFecha = b

        'HABILITAR TRANSACCION
        Dim trans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        ' The transaction is named "Comprobanteventas" so the Catch can roll back by that name.
        ' The command has to be bound to both the connection and trans before it runs, because
        ' SqlClient refuses to execute a command on a connection with a pending local transaction
        ' unless the command is enlisted in it.
        cmd.Connection = cnn
        cmd.Transaction = trans

        Dim item As Integer

        Try

            sql = ""
            ' A single batch handles the header. The UPDLOCK, HOLDLOCK hint keeps the range read
            ' by MAX(CODVENTA) locked until the transaction ends, so two concurrent inserts cannot
            ' compute the same next code; with an empty VENTAS the code starts at 1. The same
            ' batch records numVenta as the last number used in DETPC and then selects the new
            ' code. The reader sees that SELECT as its first result set, because INSERT and UPDATE
            ' return none.
            sql = "DECLARE @CODVENTA NUMERIC(9) " & _
                   "SET @CODVENTA = (SELECT ISNULL(MAX(CODVENTA),0)+1 FROM VENTAS WITH (UPDLOCK, HOLDLOCK)) " & _
                   "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMVENTA, FECHAVENTA, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, COTIZACION1, COTIZACION2, MODALIDADPAGO, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL) " & _
                   " VALUES (@CODVENTA, " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " & codComprobante & ", @NUMVENTA, '" & fechaVenta & "', @PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, @COTIZACION1, @COTIZACION2, @MODALIDAD, @TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALDESCUENTO, " & estado & ", '" & strFecha & "', " & tipoprecio & ", @DIRENVIO, @COMISIONPROFESIONAL, @CODCLIENTEPROFESIONAL) " & _
                   "UPDATE DETPC SET ULTIMO =  @NUMVENTA WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codCompro & " " & _
                   "SELECT @CODVENTA AS CODIGO "
            cmd.CommandText = sql
            ' Text values are sent as parameters; a Nothing argument is sent as an empty string
            ' rather than as NULL.
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(direnvio, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip2, ""))
            cmd.Parameters.AddWithValue("@NUMVENTA", If(numVenta, ""))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@TIPOVENTA", If(tipoVenta, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@TOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(total_descuento, ""))
            cmd.Parameters.AddWithValue("@COMISIONPROFESIONAL", If(comisionprofesional, ""))
            ' The "NULL" marker set above becomes a real DBNull; any other text is passed as
            ' given.
            If codClienteprofesional = "NULL" Then
                cmd.Parameters.AddWithValue("@CODCLIENTEPROFESIONAL", DBNull.Value)
            Else
                cmd.Parameters.AddWithValue("@CODCLIENTEPROFESIONAL", If(codClienteprofesional, ""))
            End If
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' The CODIGO value links every detail row inserted below to this header.
                codigo_venta = dr.Item("CODIGO")
                dr.Close()
            End If

            '''''''GUARDAR ASIENTO DE LOS PRODUCTOS VENDIDOS''''''''

            For item = 0 To detalles.Rows.Count - 1
                ' Each detail column arrives as es-PY text. Removing the "." thousand separators
                ' and then turning "," into "." gives a SQL numeric literal, e.g. "1.234,50"
                ' becomes "1234.50". The order matters: doing the replacements the other way round
                ' would also erase the decimal point.
                Dim cantidad, precioventabruto, precioventaneto, precioventalista, costopromedio, ultimocosto, iva, descuento, porcentajecomision As String
                cantidad = CStr(detalles.Rows(item)("cantidad"))
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                precioventabruto = CStr(detalles.Rows(item)("precioventabruto"))
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")

                precioventaneto = CStr(detalles.Rows(item)("precioventaneto"))
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")

                precioventalista = CStr(detalles.Rows(item)("precioventalista"))
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                costopromedio = CStr(detalles.Rows(item)("costopromedio"))
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = CStr(detalles.Rows(item)("ultimocosto"))
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                iva = CStr(detalles.Rows(item)("poriva"))
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                descuento = CStr(detalles.Rows(item)("pordesc"))
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")

                porcentajecomision = CStr(detalles.Rows(item)("porcencomi"))
                porcentajecomision = porcentajecomision.Replace(".", "")
                porcentajecomision = porcentajecomision.Replace(",", ".")

                sql = ""
                ' The converted values are embedded unquoted, so each must end up as a plain
                ' number. Codproducto and codmoneda are taken from the row as they are.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                      "CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, " & _
                      "COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI) " & _
                      "VALUES (" & detalles.Rows(item)("Codproducto") & ", " & codigo_venta & ", " & _
                      "" & detalles.Rows(item)("codmoneda") & ", " & _
                      "" & cantidad & ", " & _
                       "" & precioventabruto & ", " & _
                       "" & precioventaneto & ", " & _
                        "" & precioventalista & ", " & _
                         "" & costopromedio & ", " & _
                          "" & ultimocosto & ", " & _
                           "" & iva & ", " & _
                            "" & descuento & ", " & _
                             "" & porcentajecomision & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Commit comes only after every detail row is in; until then the lock taken on VENTAS
            ' by the header batch is held.
            trans.Commit()
            insertar = codigo_venta

        Catch ex As Exception
            ' Rollback is attempted by the transaction's name. If the rollback itself raises a
            ' SqlException while trans still has a connection, that message is shown and 0 is
            ' returned at once; otherwise the original error is shown below. Finally closes cnn on
            ' both paths.
            Try
                trans.Rollback("Comprobanteventas")
            Catch omitida As SqlException
                If Not trans.Connection Is Nothing Then
                    MsgBox("Error" & ControlChars.CrLf & omitida.Message)
                    insertar = 0
                    Exit Function
                End If
            End Try

            MsgBox("Error" & ControlChars.CrLf & ex.Message)
            insertar = 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a sale and its detail lines in one transaction, returning True on commit and False
    ''' on any error. Only VENTASDETALLE and VENTAS are touched; branch stock, FACTURACOBRAR and
    ''' DETPC are not changed here.
    ''' </summary>
    Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable) As Boolean
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
        cnn = ser.Abrir

        'habilitar transaccion
        Dim trans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = trans

        Try
            sql = ""
            ' Detail rows are deleted first so that no VENTASDETALLE row is left pointing at a
            ' removed VENTAS header.
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & "" & _
                  ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            trans.Commit()
            eliminar = True

        Catch ex As Exception

            Try
                ' After a failed rollback the result is still False; the outer assignment below
                ' sets it in every error case.
                trans.Rollback("Comprobanteventas")
            Catch omitida As SqlException
                If Not trans.Connection Is Nothing Then
                    eliminar = False
                End If
            End Try

            eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try


    End Function

    ''' <summary>
    ''' Rewrites an existing sale in one transaction: it returns the old lines' stock, replaces the
    ''' header and lines, takes stock again for the new lines and rebuilds the instalments,
    ''' returning True only on commit. estado is text here, and "0" is the state under which stock
    ''' and instalments are kept.
    ''' </summary>
    Function Modificar(ByVal cod_venta As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_venta As String, ByVal fecha_venta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As String, ByVal tipoventa As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        ' Command created from cnn. It keeps the parameters added for the header update during all
        ' later statements, which use literal SQL only.
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim trans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = trans

        b = DateTime.Parse(Now, formato)
        strFecha = b

        Dim tabla_detallepedido As DataTable
        Dim fila_detallepedido As DataRow
        Dim colum_cod_prod As DataColumn
        Dim colum_cantidad_vendida As DataColumn
        Dim item As Integer
        Dim correlativo As Integer
        Dim totaldetalles As Integer


        Try

            sql = ""
            ' Reads the lines stored before the change so their quantities can be returned to
            ' stock before the lines are replaced.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            tabla_detallepedido = New DataTable("detanterior")
            ' The in-memory table holds Lin, a 1-based counter, plus Cantidad as text and
            ' CodProducto; colum_cod_prod is the Lin column and colum_cantidad_vendida is
            ' CodProducto.
            colum_cod_prod = New DataColumn("Lin", GetType(Long))
            colum_cantidad_vendida = New DataColumn("CodProducto", GetType(Long))
            Dim colum_cantidad_vendida2 As New DataColumn("Cantidad", GetType(String))
            tabla_detallepedido.Columns.Add(colum_cod_prod)
            tabla_detallepedido.Columns.Add(colum_cantidad_vendida2)
            tabla_detallepedido.Columns.Add(colum_cantidad_vendida)


            ' Each row is appended first and then filled by index correlativo - 1, which equals
            ' its position because rows are only ever appended.
            Do While dr.Read
                correlativo = tabla_detallepedido.Rows.Count + 1
                fila_detallepedido = tabla_detallepedido.NewRow()
                fila_detallepedido("Lin") = correlativo
                tabla_detallepedido.Rows.Add(fila_detallepedido)
                tabla_detallepedido.Rows(correlativo - 1)("Codproducto") = dr("Codproducto")
                tabla_detallepedido.Rows(correlativo - 1)("Cantidad") = dr("Cantidadventa")
            Loop
            dr.Close()
            ' Upper bound of the restore loop; with no old lines it is -1 and the loop does not
            ' run.
            totaldetalles = tabla_detallepedido.Rows.Count - 1

            For item = 0 To totaldetalles
                sql = ""
                ' Adds each old quantity back to the branch stock, but only while the sale is
                ' still in ESTADO 0 in the database. This must run before the header update below,
                ' which can change ESTADO and would make the EXISTS test see the new state. The
                ' quantity goes through Funcion.Cadenas.Reemplazar with "," and "." and is
                ' embedded in quotes.
                sql = "UPDATE PRODUCTOSUCURSAL SET " & _
                      "CANTIDAD = CANTIDAD + '" & Funcion.Cadenas.Reemplazar(tabla_detallepedido.Rows(item)("Cantidad"), ",", ".") & "' " & _
                      "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & tabla_detallepedido.Rows(item)("Codproducto") & " " & _
                      "AND EXISTS (SELECT 1 FROM VENTAS WHERE CODVENTA = " & cod_venta & " AND ESTADO = 0)"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            ' BORRAR DETALLES EXISTENTES PARA INSERTAR LOS NUEVOS 
            sql = ""
            ' Old lines are removed only after their quantities have been copied into
            ' tabla_detallepedido, and before the new lines are inserted under the same CODVENTA.
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Header update. Unlike insertar, it does not set CODEMPRESA, CODVENDEDOR, TIPOPRECIO,
            ' DIRENVIO or the professional fields. COTIZACION1 and COTIZACION2 have "," replaced
            ' by ".", while the totals are passed as given.
            sql = "UPDATE VENTAS SET " & _
                  "CODMONEDA = " & codigo_moneda & ", " & _
                  "CODUSUARIO = " & codigo_usuario & ", " & _
                  "CODSUCURSAL = " & codigo_sucursal & ", " & _
                  "CODCLIENTE = " & codigo_cliente & ", " & _
                  "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
                  "NUMVENTA = @NUMVENTA, " & _
                  "PORCENTAJEDESCUENTO = @PORCENDESCUENTO, " & _
                  "FECHAVENTA = '" & fecha_venta & "', " & _
                  "TIPOVENTA = '" & tipoventa & "', " & _
                  "COTIZACION1 = @COTIZACION1, " & _
                  "COTIZACION2 = @COTIZACION2, " & _
                  "MODALIDADPAGO = @MODALIDAD, " & _
                  "ESTADO = @ESTADO, " & _
                  "TOTALEXENTA = @TOTALEXENTA, " & _
                  "TOTALGRAVADA = @TOTALGRAVADA, " & _
                  "TOTALIVA = @TOTALIVA, " & _
                  "TOTALDESCUENTO = @TOTALDESCUENTO, " & _
                  "FECGRA = '" & strFecha & "' " & _
                  "WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMVENTA", If(numero_venta, ""))
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(Funcion.Cadenas.Reemplazar(cotizacion1, ",", "."), ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(Funcion.Cadenas.Reemplazar(cotizacion2, ",", "."), ""))
            cmd.Parameters.AddWithValue("@ESTADO", If(estado, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", If(total_exenta, ""))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", If(total_gravada, ""))
            cmd.Parameters.AddWithValue("@TOTALIVA", If(total_iva, ""))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", If(total_descuento, ""))
            ' This statement also changes ESTADO, which is why the stock restore above had to come
            ' first.
            cmd.ExecuteNonQuery()

            For item = 0 To detalles.Rows.Count - 1
                sql = ""
                ' New lines are written with each value quoted after the same es-PY conversion
                ' used in insertar, e.g. "2,5" becomes '2.5'.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, " & _
                                 "CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, " & _
                                 "COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI) " & _
                                 "VALUES (" & detalles.Rows(item)("Codproducto") & ", " & cod_venta & ", " & _
                                 "" & detalles.Rows(item)("codmoneda") & ", " & _
                                 "'" & CStr(detalles.Rows(item)("Cantidad")).Replace(".", "").Replace(",", ".") & "', " & _
                                 "'" & CStr(detalles.Rows(item)("Precioventabruto")).Replace(".", "").Replace(",", ".") & "', " & _
                                  "'" & CStr(detalles.Rows(item)("Precioventaneto")).Replace(".", "").Replace(",", ".") & "', " & _
                                   "'" & CStr(detalles.Rows(item)("Precioventalista")).Replace(".", "").Replace(",", ".") & "', " & _
                                    "'" & CStr(detalles.Rows(item)("costopromedio")).Replace(".", "").Replace(",", ".") & "', " & _
                                      "'" & CStr(detalles.Rows(item)("ultimocosto")).Replace(".", "").Replace(",", ".") & "', " & _
                                       "'" & CStr(detalles.Rows(item)("poriva")).Replace(".", "").Replace(",", ".") & "', " & _
                                        "'" & CStr(detalles.Rows(item)("pordesc")).Replace(".", "").Replace(",", ".") & "', " & _
                                         "'" & CStr(detalles.Rows(item)("porcencomi")).Replace(".", "").Replace(",", ".") & "')"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            'HASTA AQUI SE CERRO LA INSERCION DE DETALLES NORMALES
            If estado = "0" Then
                For item = 0 To detalles.Rows.Count - 1

                    sql = ""
                    ' Checks whether the product already has a stock row in this branch.
                    sql = "select isnull(codproducto,0) as existe from productosucursal " & _
                          "where codsucursal = " & codigo_sucursal & " and codproducto = " & detalles.Rows(item)("Codproducto") & ""
                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    Dim codigo_existe As Integer = 0
                    ' When there is no row, Read returns False and reading the column throws. The
                    ' empty Catch swallows that, so codigo_existe stays 0 and the INSERT branch is
                    ' taken.
                    Try
                        dr.Read()
                        If dr.Item("existe") = 0 Then
                            codigo_existe = 0
                        Else
                            codigo_existe = 1
                        End If
                    Catch
                    Finally
                        dr.Close()
                    End Try

                    If codigo_existe = 0 Then
                        sql = ""
                        ' A product with no branch row gets one whose CANTIDAD is the sold
                        ' quantity times -1 (e.g. '3' *-1 gives -3), with STOCKINICIAL 0 and
                        ' ULTIMOINVENTARIO set to the sale date.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                                               "VALUES (" & detalles.Rows(item)("Codproducto") & ", " & codigo_sucursal & ", " & _
                                               "'" & CStr(detalles.Rows(item)("Cantidad")).Replace(".", "").Replace(",", ".") & "' " & "*-1, " & _
                                               "0" & ", " & _
                                               "'" & fecha_venta & "', " & _
                                               "'" & strFecha & "')"
                    Else
                        sql = ""
                        ' Existing rows have the quantity subtracted; nothing here keeps CANTIDAD
                        ' from going below zero.
                        sql = "UPDATE PRODUCTOSUCURSAL SET " & _
                              "CANTIDAD = CANTIDAD - '" & CStr(detalles.Rows(item)("Cantidad")).Replace(".", "").Replace(",", ".") & "' " & _
                              "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(item)("Codproducto") & ""
                    End If
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If
            'ACA SE BORRA LO CORRESPONDIENT AL INGRESO DE FACTURA COBRAR 
            sql = ""
            ' Instalments are always deleted, so a sale saved with a state other than "0" ends up
            ' with none.
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If estado = "0" Then
                ' Each detcobranza row needs cuota, vencimiento and importe. importe gets the
                ' es-PY conversion and is written both as the instalment amount and as its
                ' starting balance.
                For inc2 As Integer = 0 To detcobranza.Rows.Count - 1
                    Dim precimporte As String
                    precimporte = CStr(detcobranza.Rows(inc2)("importe"))
                    precimporte = precimporte.Replace(".", "")
                    precimporte = precimporte.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, " & _
                          "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                          "VALUES (" & cod_venta & ", " & _
                          detcobranza.Rows(inc2)("cuota") & ", " & _
                          codigo_usuario & ", " & _
                          "" & "" & "" & codigo_empresa & "" & ", " & _
                          "'" & detcobranza.Rows(inc2)("vencimiento") & "', " & _
                          "" & "" & "" & precimporte & "" & ", " & _
                          "" & "" & "" & precimporte & "" & ", " & _
                          "'" & strFecha & "')"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If

            ' Stock, lines, header and instalments become visible together here, or not at all.
            trans.Commit()
            Modificar = True

        Catch ex As Exception
            Try
                trans.Rollback("Comprobanteventas")
            Catch omitida As SqlException
                If Not trans.Connection Is Nothing Then
                    Modificar = False
                End If
            End Try

            Modificar = False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Lists the CODVENTA values for a company and price type, leaving out ESTADO 5. With
    ''' con_presupuesto "N", the default, it returns sales not referenced by any PRESUPUESTOVENTAS
    ''' row. Any other value returns only referenced sales, once per referencing row.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer, Optional ByVal con_presupuesto As String = "N") As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        If con_presupuesto = "N" Then
            ' The inner query drops NULL codventas because a NOT IN list containing NULL makes the
            ' test unknown for every row, and then nothing would be returned.
            sql = "select codventa from ventas V where V.tipoprecio = " & tipoprecio & " and V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 and v.codventa not in (select prs.codventas from presupuestoventas prs where prs.codventas is not null)"
        Else
            sql = "select codventa from ventas V, PRESUPUESTOVENTAS PRS where V.tipoprecio = " & tipoprecio & " and PRS.CODVENTAS = V.CODVENTA AND V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 "
        End If

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function


    ''' <summary>
    ''' Loads one sale with its display fields into a DataSet. Because of the inner joins, a sale
    ''' without a matching client, currency, seller, branch or voucher type comes back with no rows,
    ''' and so does one in ESTADO 5.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' FECHAVENTA is returned as text in style 103 (dd/mm/yyyy). Professional-client names
        ' default to '' and the budget columns default to 0. Each budget subquery must find at
        ' most one PRESUPUESTOVENTAS row per sale, or the query fails.
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, " & _
              "V.CODSUCURSAL, ISNULL(V.CODCLIENTEPROFESIONAL,0) AS CODCLIENTEPROFESIONAL, V.COMISIONPROFESIONAL, CONVERT(VARCHAR(10), " & _
              "V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, V.COTIZACION2, " & _
              "V.NUMVENTA, V.FECGRA, V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, " & _
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS " & _
              "DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + " & _
              "RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
              "ISNULL((SELECT RTRIM(CL.NUMCLIENTE) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NUMCLIENTEPROFESIONAL, " & _
              "ISNULL((SELECT (RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) FROM CLIENTES CL WHERE V.CODCLIENTEPROFESIONAL=CL.CODCLIENTE), '') AS NOMBRECLIENTEPROFESIONAL, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS " & _
              "DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC." & _
              "DESCOMPROBANTE) AS DESCOMPROBANTE, V.PORCENTAJEDESCUENTO, V.ESTADO, V.TIPOPRECIO, V.DIRENVIO, " & _
              "ISNULL((SELECT PRS.CODPRESUPUESTO AS CODPRESUPUESTO FROM PRESUPUESTOVENTAS PRS WHERE " & _
              "PRS.CODVENTAS = V.CODVENTA),0) AS CODPRESUPUESTO, ISNULL((SELECT PRS.NUMPRESUPUESTO AS NUMPRESUPUESTO FROM " & _
              "PRESUPUESTOVENTAS PRS WHERE PRS.CODVENTAS = V.CODVENTA),0) AS NUMPRESUPUESTO, ISNULL((SELECT TC.NUMTIPOCOMPRO AS " & _
              "NUMCOMPROPRESU FROM PRESUPUESTOVENTAS PRS, TIPOCOMPROBANTE TC WHERE PRS.CODVENTAS = V.CODVENTA " & _
              "AND PRS.CODCOMPROBANTE = TC.CODCOMPROBANTE),0) AS NUMCOMPROPRESU, ISNULL((SELECT TC.DESCOMPROBANTE AS " & _
              "DESCOMPROPRESU FROM PRESUPUESTOVENTAS PRS, TIPOCOMPROBANTE TC WHERE PRS.CODVENTAS = " & _
              "V.CODVENTA AND PRS.CODCOMPROBANTE = TC.CODCOMPROBANTE),0) AS DESCOMPROPRESU FROM VENTAS V INNER JOIN CLIENTES C " & _
              "ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA INNER JOIN " & _
              "VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

    ''' <summary>
    ''' Returns an open reader over a sale's lines in LINEANUMERO order, joined to product and IVA
    ''' data; on an error the message is shown and the function returns Nothing.
    ''' </summary>
    Function drDetalle(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA, " & _
              "ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], " & _
              "V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS " & _
              "DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON " & _
              "V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
              "WHERE V.CODVENTA = " & codigo_venta & " order by v.LINEANUMERO"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' CloseConnection ties cnn to the reader, so the caller closing the reader is what
            ' closes the connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns one product of a company with its lookup codes and descriptions resolved for that
    ''' company, plus the sale price for the given branch, client type and currency.
    ''' </summary>
    Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        ' The declared variables keep the many subqueries short. Each lookup is scoped to @EMPRE
        ' and falls back to '' or 0 when absent. PRECIOVENTA takes the price whose priority has
        ' ORDEN 1, and 0 when there is none; more than one matching price would make that scalar
        ' subquery fail.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOCLI = " & codigo_tipocli & " SET @MONEDAVENTA = " & codigo_moneda & " " & _
            "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, " & _
            "P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P." & _
            "CODESTADOPRODUCTO, " & _
            "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
            "ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
            "P.COSTOANTERIOR, " & _
            "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " & _
            "ISNULL(P.PORCENCOMI,0) AS PORCENCOMI, " & _
            "P.ULTIMOCOSTO, " & _
            "P.PRODUCTOACTIVO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA " & _
            "F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS " & _
            "VARCHAR(40))),'') AS NUMFAMILIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS " & _
            "DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS " & _
            "VARCHAR(40))),'') AS DESFAMILIA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA " & _
            "FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA " & _
            "FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM " & _
            "RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM " & _
            "RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM " & _
            "IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM " & _
            "IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
            "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM " & _
            "IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
            "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM " & _
            "IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM " & _
            "MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM " & _
            "MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM " & _
            "UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM " & _
            "UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM " & _
            "ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM " & _
            "ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO " & _
            "FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
            "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO " & _
            "FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA " & _
            "WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA " & _
            "WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA " & _
            "WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA " & _
            "WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA " & _
            "WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA " & _
            "WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
            "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM " & _
            "PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND " & _
            "PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = " & _
            "PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & _
             "FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader over the company's VENTASCONFIG rows, with each flag defaulted to 0
    ''' when NULL.
    ''' </summary>
    Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, " & _
               "isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA,  " & _
               "isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO,  " & _
               "isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE,  " & _
               "isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO,  " & _
               "isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO " & _
               " FROM VENTASCONFIG V WHERE V.CODEMPRESA = " & Codigo_Empresa & ""
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch
            ' If the reader cannot be opened, the connection is closed here and the exception is
            ' passed on to the caller.
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reader over a sale's instalments. The aliases cuota, importe and vencimiento are the column
    ''' names Modificar reads from its detcobranza table.
    ''' </summary>
    Function drfaccob(ByVal codigo_venta As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, " & _
              "f.fechavcto as vencimiento, f.fecgra " & _
              "from facturacobrar f where f.codventa = " & codigo_venta & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reader with the stock quantity of a product in one branch; no row means the branch has no
    ''' PRODUCTOSUCURSAL entry for it. Errors are swallowed, and the function then returns Nothing.
    ''' </summary>
    Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM " & _
              "PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigo_de_producto & " AND PS.CODSUCURSAL = " & codigo_sucursal & " "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns every price row of a product for one company and branch, keyed by client type,
    ''' priority and currency.
    ''' </summary>
    Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " & _
              "set @empre = " & codigo_empresa & " set @sucu = " & codigo_sucursal & " " & _
              "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " & _
              "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
              "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE AND " & _
              "PR.CODSUCURSAL = @SUCU"
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ' The connection is closed before returning and also in the Catch, so it is released
            ' on both paths.
            ser.Cerrar(cnn)
            Return ds
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Generic lookup in which the caller names the code, number and description columns and the
    ''' table. The table must have CODEMPRESA and ORDEN columns. Only rows with ORDEN 1 are
    ''' returned, with number and description right-trimmed under their own names.
    ''' </summary>
    Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  " & _
              "FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Reader over a company's sales in ESTADO 9 with their display fields, on a connection that
    ''' closes with the reader.
    ''' </summary>
    Function CargarComprobantes(ByVal codigo_empresa As Long, ByVal condicion As String) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, " & _
              "V.CODCLIENTE, " & _
              "V.CODMONEDA, " & _
              "V.CODCOMPROBANTE, " & _
              "V.CODSUCURSAL, " & _
              "V.FECHAVENTA, " & _
              "ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, " & _
              "ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, " & _
              "ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
              "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, " & _
              "ISNULL(V.COTIZACION1, 0) AS COTIZACION1, " & _
              "ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
              "V.NUMVENTA, " & _
              "V.FECGRA, " & _
              "ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, " & _
              "V.MODALIDADPAGO, " & _
              "V.CODVENDEDOR, " & _
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " & _
              "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " & _
              "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
              "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
              "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
              "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, " & _
              "VENDEDOR VD WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE AND " & _
              "V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL AND " & _
              "V.CODVENDEDOR = VD.CODVENDEDOR AND V.ESTADO = 9 "
        ' The fixed text ends in a space, so condicion is joined directly; it must be empty or
        ' begin with something such as AND or ORDER BY.
        sql = sql & condicion
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function

    ''' <summary>
    ''' For each authorized row of dtGenerar, sets the sale to ESTADO 0 and creates its instalments,
    ''' all inside one transaction named "ComprobanteDesmarca". Any error shows the exception, rolls
    ''' back every row processed so far and returns False.
    ''' </summary>
    Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Long, ByVal empCodigo As Long) As Boolean
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand
        Dim trans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = trans
        b = DateTime.Parse(Now, formato)
        strFecha = b
        Try
            Dim item As Integer
            For item = 0 To dtGenerar.Rows.Count - 1
                ' Rows whose autorizado is DBNull or False are skipped entirely.
                If Not IsDBNull(dtGenerar.Rows(item)("autorizado")) Then
                    If CBool(dtGenerar.Rows(item)("autorizado")) Then
                        sql = ""
                        sql = "UPDATE VENTAS SET " & _
                              "ESTADO = 0, " & _
                              "CODUSUARIO = " & usuCodigo & ", " & _
                              "FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows(item)("codventa") & " "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()


                        'Este codigo es para crear la cuenta por cobrar de la factura.

                        Dim cant As Integer
                        Dim canti As Integer
                        Dim canto As Integer

                        Dim decAcumulador As Decimal
                        Dim decCuota As Decimal
                        Dim decTotalFactura As Decimal
                        decAcumulador = 0

                        Dim intVencimiento As Integer
                        Dim intCantidadDecimales As Integer
                        Dim strImporte As String

                        ' Each authorized row must supply codventa, NumeroCuotas, DiasVencimiento,
                        ' CantDecimales, PrimerVencimiento and TotalFactura.
                        cant = dtGenerar.Rows(item)("NumeroCuotas")
                        intVencimiento = dtGenerar.Rows(item)("DiasVencimiento")
                        intCantidadDecimales = dtGenerar.Rows(item)("CantDecimales")
                        fecha = dtGenerar.Rows(item)("PrimerVencimiento")
                        decTotalFactura = dtGenerar.Rows(item)("TotalFactura")
                        decCuota = 0
                        decAcumulador = 0

                        ' Each instalment is the total divided by the count and rounded to
                        ' CantDecimales. A count of 0 makes the Decimal division throw, which
                        ' rolls back the whole call.
                        decCuota = System.Math.Round(decTotalFactura / (cant), intCantidadDecimales)
                        canto = cant

                        For canti = 1 To canto
                            Dim canti2 As Integer

                            ' The first instalment falls on PrimerVencimiento and each later one
                            ' DiasVencimiento days after the one before, e.g. with 30 days: the
                            ' first date, then +30, then +60.
                            If canti > 1 Then fecha = fecha.AddDays(intVencimiento)
                            decAcumulador = decAcumulador + decCuota
                            'Controla si la suma de las cuotas es diferente de la 
                            'factura total, le suma o resta la diferencia en la última cuota.
                            If canti = cant Then
                                ' The rounding error is moved into the last instalment. A total of
                                ' 100 in 3 with 0 decimals gives 33, 33, 34; a total of 200 in 3
                                ' gives 67, 67, 66.
                                If decAcumulador < decTotalFactura Then
                                    decCuota = decCuota + (decTotalFactura - decAcumulador)
                                ElseIf decAcumulador > decTotalFactura Then
                                    decCuota = decCuota - (decAcumulador - decTotalFactura)
                                End If
                            End If
                            strImporte = ""
                            ' The Decimal becomes text under the current culture and then goes
                            ' through the same es-PY conversion, e.g. "1234,5" becomes "1234.5".
                            strImporte = decCuota
                            strImporte = strImporte.Replace(".", "")
                            strImporte = strImporte.Replace(",", ".")
                            ' A single instalment is numbered 0; otherwise the numbers run from 1
                            ' to the count.
                            If cant = 1 Then
                                canti2 = 0
                            Else
                                canti2 = canti
                            End If

                            sql = ""
                            ' SALDOCUOTA starts equal to IMPORTECUOTA. FECGRA here comes from the
                            ' server clock, not from strFecha.
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                                  "CODVENTA, FECHAVCTO, SALDOCUOTA,IMPORTECUOTA, FECGRA)" & _
                                  "VALUES(" & canti2 & ", " & _
                                  "" & "" & "" & usuCodigo & "" & ", " & _
                                  "" & "" & "" & empCodigo & "" & ", " & _
                                  dtGenerar.Rows(item)("codventa") & ", " & _
                                  "'" & fecha & "', " & _
                                  strImporte & ", " & _
                                  strImporte & ", " & _
                                  "GETDATE())"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()


                        Next
                    End If
                End If
            Next

            trans.Commit()
            ModificaEstado = True
        Catch ex As Exception
            ' The full exception is shown before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                trans.Rollback("ComprobanteDesmarca")
            Catch omitida As SqlException
                If Not trans.Connection Is Nothing Then
                    ModificaEstado = False
                End If
            End Try

            ModificaEstado = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Returns the CODMONEDA of a sale. When the sale does not exist or the query fails, it returns
    ''' 0, the default for Long.
    ''' </summary>
    Function DevuelveMoneda(ByVal codVenta As Long) As Long
        Dim cmd As New SqlCommand
        Dim drm As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta & ""
        cmd.Connection = cnn
        cmd.CommandText = sql
        Try
            drm = cmd.ExecuteReader
            While drm.Read
                ' Returning from inside the loop still runs Finally, which closes the reader and
                ' the connection.
                Return (drm.Item("CODMONEDA"))
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If drm IsNot Nothing Then drm.Close()
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Reader over a budget's lines in LINEANUMERO order. CANTIDAD and DESCUENTO are aliased to
    ''' CANTIDADVENTA and [DESC], so the rows carry the same names as drDetalle, though without
    ''' COSTOPROMEDIO or COHEFICIENTE.
    ''' </summary>
    Function drDetallePresupuesto(ByVal codigo_presupuesto As Long) As SqlClient.SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD AS CANTIDADVENTA, " & _
              "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO] as [DESC], " & _
              "V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS " & _
              "DESPRODUCTO, P.CODMONEDA, P.CODIVA FROM PRESUPUESTOVENTASDETALLE V INNER JOIN PRODUCTOS P ON " & _
              "V.CODPRODUCTO = P.CODPRODUCTO WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " " & _
              "ORDER BY V.LINEANUMERO "
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns 1, 2 or 3 for the first of those ESTADO values, checked in that order, under which
    ''' the table has a row of the company where campo_buscado equals variable_ingresada and the
    ''' largest nombre_campo is above 0. For example, matches only in states 2 and 3 give 2; no
    ''' match gives 0.
    ''' </summary>
    Function Validar_Presupuesto(ByVal nombre_campo As String, ByVal nombre_tabla As String, _
                     ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As String) As Long

        ser = New BD.ABD

        cnn = ser.Abrir
        sql = ""
        ' The searched value travels as the @VALOR parameter, while the field, table and company
        ' are joined into the text.
        sql = "select " & _
               "case " & _
               "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & _
               "" & campo_buscado & " = @VALOR and codempresa = " & _
               "" & codigo_empresa & " AND ESTADO=1) > 0  " & _
               "then 1 " & _
               "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & _
               "" & campo_buscado & " = @VALOR and codempresa = " & _
               "" & codigo_empresa & " AND ESTADO=2) > 0  " & _
               "then 2 " & _
               "when (SELECT MAX(" & nombre_campo & ") AS maximo FROM " & nombre_tabla & " where " & _
               "" & campo_buscado & " = @VALOR and codempresa = " & _
               "" & codigo_empresa & " AND ESTADO=3) > 0  " & _
               "then 3 " & _
               "end as Existe"
        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@VALOR", If(variable_ingresada, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' When no CASE branch matches, Existe is NULL, so the assignment to Long fails and
                ' the Catch turns the result into 0.
                Validar_Presupuesto = dr.Item("existe")
            Catch
                Validar_Presupuesto = 0
            Finally
                dr.Close()
            End Try
        Finally
            ' The outer Finally closes the connection whether or not the read succeeded.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the stock of one product in every branch that has a PRODUCTOSUCURSAL row, with the
    ''' branch number and name; a NULL quantity shows as 0. The query filters by product only.
    ''' </summary>
    Function Existencia_total_Producto(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, " & _
              "ISNULL(PS.CANTIDAD,0) AS CANTIDAD FROM PRODUCTOSUCURSAL PS, " & _
              "SUCURSAL S WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND PS.CODPRODUCTO = " & codigo_de_producto & " "
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(cnn)
            Return ds
        Catch
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Writes one MAGICIVA row per detalleMIVA row, using the caller's command and transaction and
    ''' without committing. It returns False after showing the message on the first error, otherwise
    ''' True.
    ''' </summary>
    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, ByVal myTrans As SqlTransaction, _
                                    ByVal cnn As SqlConnection, ByVal cmd As SqlCommand, _
                                    Optional ByVal Codigo_ConCompras As String = "", _
                                    Optional ByVal Codigo_ConVentas As String = "", _
                                    Optional ByVal Codigo_Ventas As String = "") As Boolean

        Try
            Dim item As Integer
            Dim importeIVA, impuestoIVA As String
            ' Each row needs Codigo, Importe and Impuesto; both amounts get the es-PY conversion.
            For item = 0 To detalleMIVA.Rows.Count - 1
                importeIVA = CStr(detalleMIVA.Rows(item)("Importe"))
                importeIVA = importeIVA.Replace(".", "")
                importeIVA = importeIVA.Replace(",", ".")

                impuestoIVA = CStr(detalleMIVA.Rows(item)("Impuesto"))
                impuestoIVA = impuestoIVA.Replace(".", "")
                impuestoIVA = impuestoIVA.Replace(",", ".")
                sql = ""
                ' The three Ifs overwrite sql in turn, so when several codes are given, the last
                ' non-empty one decides the link column: Codigo_Ventas, then Codigo_ConVentas,
                ' then Codigo_ConCompras. With none, sql stays empty, ExecuteNonQuery throws, and
                ' False is returned.
                If Codigo_ConCompras <> "" Then
                    sql = "INSERT INTO MAGICIVA (codiva, importe, impuesto, codconcompra) " & _
                    "VALUES (  " & detalleMIVA.Rows(item)("Codigo") & ", " & "" & importeIVA & "" & ", " & _
                    "" & impuestoIVA & "" & ", " & "" & Codigo_ConCompras & ")"
                End If
                If Codigo_ConVentas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codconventas) " & _
                    "VALUES (  " & detalleMIVA.Rows(item)("Codigo") & ", " & "" & importeIVA & "" & ", " & _
                    "" & impuestoIVA & "" & ", " & "" & Codigo_ConVentas & ")"
                End If
                If Codigo_Ventas <> "" Then
                    sql = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codventa) " & _
                                        "VALUES (  " & detalleMIVA.Rows(item)("Codigo") & ", " & "" & importeIVA & "" & ", " & _
                                        "" & impuestoIVA & "" & ", " & "" & Codigo_Ventas & ")"
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Lists the company's IVA rates and coefficients, with an IMPORTE column set to 0.00 in every
    ''' row. It works on ser2 and cnn2, so the cnn field is left as it was.
    ''' </summary>
    Function DsIva(ByVal cod_empresa As Long) As DataSet
        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 as IMPORTE FROM IVA WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)
        Return ds
    End Function

    ''' <summary>
    ''' Same shape as DsIva, listing the company's discount percentages with a zero IMPORTE column,
    ''' also on ser2 and cnn2.
    ''' </summary>
    Function DsDescuento(ByVal cod_empresa As Long) As DataSet
        cnn2 = New SqlClient.SqlConnection
        cnn2 = ser2.Abrir
        da = New SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter("SELECT PORCENTAJEDESCUENTO, 0.00 as IMPORTE FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & cod_empresa & "", cnn2)
        ds = New DataSet
        da.Fill(ds)
        ser2.Cerrar(cnn2)
        Return ds
    End Function

End Class
