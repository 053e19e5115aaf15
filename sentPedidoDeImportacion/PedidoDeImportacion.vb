' Saves, changes, deletes and reads import orders, each stored as one header row in
' PEDIDOIMPORTACION and its lines in PEDIDOIMPORTACIONDETALLE. Every public method opens its own
' connection through BD.ABD.Abrir. All but drDetalle close it through Cerrar before returning;
' drDetalle's reader keeps it open. The three write methods run every statement on one command
' inside one ReadCommitted transaction, so a header and its lines are kept or discarded together.
' They report failures with MsgBox and return 0 or False instead of throwing. Detail rows arrive
' as a DataTable whose numeric columns hold comma-decimal text, rewritten before being sent.
Imports BD.ABD
Imports Funcion.Funcion
Imports SentDetallePc.DetPc

Public Class PedidoDeImportacion


    ''' <summary>
    ''' These fields are shared by all methods, and each call overwrites the connection, command,
    ''' SQL text and dataset it uses.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim sentdetpc As New SentDetallePc.DetPc

    Dim codA As Long
    Dim costo_promedio As Decimal

    Dim ds As DataSet
    Dim myTrans As SqlClient.SqlTransaction


    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture, used only by insertar and Modificar to parse the current time
    ''' before it is stamped into FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date


    ''' <summary>
    ''' Saves a new order and its lines in one transaction and returns the header key. A key of 0 is
    ''' turned into 1 beforehand, so a return of 0 marks failure.
    ''' </summary>
    Public Function insertar(ByVal codMoneda As Long, _
                          ByVal codUsuario As Long, _
                          ByVal codEmpresa As Long, _
                          ByVal codSucursal As Integer, _
                          ByVal codProveedor As Long, _
                          ByVal estado As Integer, _
                          ByVal codTransporte As Long, _
                          ByVal codComprobante As Integer, _
                          ByVal numPEDIDOIMPORTACION As String, _
                          ByVal fechaOrden As String, _
                          ByVal plazo As String, _
                          ByVal cotizacion1 As String, _
                          ByVal cotizacion2 As String, _
                          ByVal detalles As DataTable, _
                          ByVal codigo_ip As String) As Long
        Dim cmd = New SqlClient.SqlCommand
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        costo_promedio = 0
        ''''''''''obtenemos el codigo maximo '''''''''
        Dim codigoMaximo As Long

        ' The new key comes from max.MaximoMas1 over PEDIDOIMPORTACION. It is read on the open
        ' connection before the transaction begins.
        codigoMaximo = max.MaximoMas1("CODPEDIDOIMPORTACION", "PEDIDOIMPORTACION", cnn)

        If codigoMaximo = 0 Then
            codigoMaximo = 1
        End If

        ' Now is turned into text, parsed back with the es-PY culture and stored in strFecha as
        ' text again. That text is quoted straight into the header INSERT as FECGRA.
        b = DateTime.Parse(Now, formato)
        strFecha = b

        'Inicializamos la transaccion
        Dim mytrans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = mytrans

        Try

            Dim decimalCantidad As String
            Dim decimalCosto As String
            Dim decimalPoriva As String
            Dim recorr As Integer


            'Cabecera
            sql = ""
            ' One batch reads the last number for this company, branch, IP and voucher type from
            ' DETPC and adds one. It stores that number as NUMPEDIDOIMPORTACION and writes it back
            ' to DETPC.ULTIMO. For example, ULTIMO 41 gives this order 42 and leaves ULTIMO at 42,
            ' so the next order for the same combination gets 43. The counter moves only if the
            ' whole order commits.
            sql = "DECLARE @NUMERO NUMERIC(9) SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codSucursal & " AND D.IP = @ip AND D.CODCOMPROBANTE = " & codComprobante & ") INSERT INTO PEDIDOIMPORTACION(CODPEDIDOIMPORTACION, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMPEDIDOIMPORTACION, FECHAORDEN, PLAZOENTREGA, CODTRANSPORTE, COTIZACION1, COTIZACION2, ESTADO, FECGRA) VALUES(" & codigoMaximo & ", " & codMoneda & ", " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & codProveedor & ", " & codComprobante & ", @numero, @fechaOrden, @plazo, " & codTransporte & ", @cotizacion1, @cotizacion2, " & estado & ", " & "'" & Me.strFecha & "') UPDATE DETPC SET ULTIMO =  @numero WHERE IP = @ip AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante

            cmd.CommandText = sql
            ' Nothing is replaced by an empty string because SqlClient treats a parameter whose
            ' value is Nothing as not supplied.
            cmd.Parameters.AddWithValue("@ip", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@fechaOrden", If(fechaOrden, ""))
            cmd.Parameters.AddWithValue("@plazo", If(plazo, ""))
            cmd.Parameters.AddWithValue("@cotizacion1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@cotizacion2", If(cotizacion2, ""))
            cmd.ExecuteNonQuery()

            ' Each row becomes one detail line under codigoMaximo. An empty table still commits a
            ' header with no lines.
            For recorr = 0 To detalles.Rows.Count() - 1
                ' Capturo el numero de la posicion 
                decimalCantidad = detalles.Rows(recorr).Item("Cantidad")
                ' Dots are thousands separators and are removed first, then the comma becomes the
                ' decimal point. For example, "1.234,50" becomes "1234,50" and then "1234.50". In
                ' the opposite order the decimal point would be deleted too.
                decimalCantidad = decimalCantidad.Replace(".", "")
                decimalCantidad = decimalCantidad.Replace(",", ".")

                decimalCosto = detalles.Rows(recorr).Item("Costo")
                decimalCosto = decimalCosto.Replace(".", "")
                decimalCosto = decimalCosto.Replace(",", ".")

                decimalPoriva = detalles.Rows(recorr).Item("Poriva")
                decimalPoriva = decimalPoriva.Replace(".", "")
                decimalPoriva = decimalPoriva.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PEDIDOIMPORTACIONDETALLE(CODPRODUCTO, CODPEDIDOIMPORTACION, CODMONEDAPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA) VALUES (@codproducto, " & codigoMaximo & ", " _
                            & "@codmoneda, " _
                            & "@cantidad, " _
                            & "@costo, " _
                            & "@poriva)"

                cmd.CommandText = sql
                ' Clearing drops the header's parameters, or the previous line's, before this
                ' line's five are added under the same names.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(recorr).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@codmoneda", detalles.Rows(recorr).Item("Codmoneda"))
                cmd.Parameters.AddWithValue("@cantidad", decimalCantidad)
                cmd.Parameters.AddWithValue("@costo", decimalCosto)
                cmd.Parameters.AddWithValue("@poriva", decimalPoriva)
                cmd.ExecuteNonQuery()
            Next


            ' Visual Basic ignores case, so myTrans here is the local mytrans declared above, not
            ' the field of the same name.
            myTrans.Commit()
            insertar = codigoMaximo

        Catch excep As Exception
            'Por si acaso pasa algo.... 
            Try
                ' Rolling back undoes everything from this call, including the DETPC counter
                ' update. If the rollback itself raises a SqlException while the transaction still
                ' has a connection, that error is shown and 0 returned. Otherwise the original
                ' error is shown.
                myTrans.Rollback("Comprobanteventas")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex2.Message)
                    Return 0
                End If
            End Try

            MsgBox("Error" & vbCrLf & excep.Message)
            Return 0

        Finally
            ' Runs on success and failure alike, closing the connection opened at the start.
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Deletes an order's lines and then its header in one transaction. Returns True once both
    ''' statements ran and committed, and False after an error. A code with no rows still commits
    ''' and returns True.
    ''' </summary>
    Public Function eliminar(ByVal cod_orden As Long) As Boolean

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection

        cmd = New SqlClient.SqlCommand


        cnn = ser.Abrir

        'Inicializamos la transaccion
        Dim mytrans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPEDIDOIMPORTACION")
        cmd.Connection = cnn
        cmd.Transaction = mytrans

        Try
            sql = ""
            ' Lines are deleted before the header. Both statements share the transaction, so
            ' neither deletion stays if the other fails.
            sql = "DELETE FROM PEDIDOIMPORTACIONDETALLE WHERE CODPEDIDOIMPORTACION = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "DELETE FROM PEDIDOIMPORTACION WHERE CODPEDIDOIMPORTACION = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            eliminar = True

        Catch excep As Exception
            ' The full exception is shown before rolling back by the name given at
            ' BeginTransaction. A failing rollback shows a second message, and the method returns
            ' False either way.
            MsgBox(excep.ToString)
            Try
                myTrans.Rollback("EliminarPEDIDOIMPORTACION")
            Catch ex2 As SqlClient.SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Rewrites an existing header and replaces all its lines. The old detail rows are deleted and
    ''' every row in detalles is inserted again, so a line missing from the table disappears from
    ''' the order.
    ''' </summary>
    Public Function Modificar(ByVal cod_orden As Long, _
                                    ByVal codigo_moneda As Long, _
                                    ByVal codigo_usuario As Long, _
                                    ByVal codigo_empresa As Long, _
                                    ByVal codigo_sucursal As Long, _
                                    ByVal codigo_proveedor As Long, _
                                    ByVal codigo_comprobante As Long, _
                                    ByVal numero_orden As String, _
                                    ByVal fecha_orden As String, _
                                    ByVal cotizacion1 As String, _
                                    ByVal cotizacion2 As String, _
                                    ByVal codTransporte As Long, _
                                    ByVal estado As Integer, _
                                    ByVal plazo As String, _
                                    ByVal detalles As DataTable _
                                                                ) As Boolean
        cnn = New SqlClient.SqlConnection
        ' ser is not recreated here, so this uses whichever BD.ABD instance the field currently
        ' holds.
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand
        cmd = cnn.CreateCommand

        'Inicializamos la transaccion
        Dim mytrans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarPEDIDOIMPORTACION")
        cmd.Connection = cnn
        cmd.Transaction = mytrans

        b = DateTime.Parse(Now, formato)
        strFecha = b

        Try
            sql = ""
            ' Only the listed columns change. CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE and
            ' NUMPEDIDOIMPORTACION keep their stored values, and FECGRA gets freshly built
            ' timestamp text as in insertar.
            sql = "UPDATE PEDIDOIMPORTACION SET " & _
                    "CODMONEDA = " & codigo_moneda & ", " & _
                    "CODUSUARIO = " & codigo_usuario & ", " & _
                    "CODPROVEEDOR = " & codigo_proveedor & ", " & _
                    "FECHAORDEN = @fechaOrden, " & _
                    "COTIZACION1 = @cotizacion1, " & _
                    "COTIZACION2 = @cotizacion2, " & _
                    "ESTADO = " & estado & ", " & _
                    "PLAZOENTREGA = @plazo, " & _
                    "FECGRA = '" & strFecha & "' " & _
                    "WHERE CODPEDIDOIMPORTACION = " & cod_orden & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@fechaOrden", If(fecha_orden, ""))
            cmd.Parameters.AddWithValue("@cotizacion1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@cotizacion2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@plazo", If(plazo, ""))
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PEDIDOIMPORTACIONDETALLE WHERE CODPEDIDOIMPORTACION = " & cod_orden & ""
            cmd.CommandText = sql
            ' The DELETE takes no parameters, so the four header parameters are cleared before it
            ' runs.
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()

            'detalles - cmd
            Dim recorr As Integer
            Dim decimalCantidad As String
            Dim decimalCosto As String
            Dim decimalPoriva As String
            ' Inserting the lines under cod_orden after deleting them all means the header keeps
            ' its key while its line set is fully replaced.
            For recorr = 0 To detalles.Rows.Count() - 1
                ' Capturo el numero de la posicion 
                decimalCantidad = detalles.Rows(recorr).Item("Cantidad")
                ' Same conversion as in insertar: "12,5" becomes "12.5", and "1.000" becomes
                ' "1000".
                decimalCantidad = decimalCantidad.Replace(".", "")
                decimalCantidad = decimalCantidad.Replace(",", ".")

                decimalCosto = detalles.Rows(recorr).Item("Costo")
                decimalCosto = decimalCosto.Replace(".", "")
                decimalCosto = decimalCosto.Replace(",", ".")

                decimalPoriva = detalles.Rows(recorr).Item("Poriva")
                decimalPoriva = decimalPoriva.Replace(".", "")
                decimalPoriva = decimalPoriva.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PEDIDOIMPORTACIONDETALLE(CODPRODUCTO, CODPEDIDOIMPORTACION, CODMONEDAPRODUCTO, CANTIDAD, COSTO, PORCENTAJEIVA) VALUES (@codproducto, " & cod_orden & ", " _
                            & "@codmoneda, " _
                            & "@cantidad, " _
                            & "@costo, " _
                            & "@poriva)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(recorr).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@codmoneda", detalles.Rows(recorr).Item("Codmoneda"))
                cmd.Parameters.AddWithValue("@cantidad", decimalCantidad)
                cmd.Parameters.AddWithValue("@costo", decimalCosto)
                cmd.Parameters.AddWithValue("@poriva", decimalPoriva)
                cmd.ExecuteNonQuery()
            Next


            myTrans.Commit()
            Modificar = True

        Catch ex As Exception
            ' Failure path mirrors eliminar: show the error, roll back by name, and return False.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ModificarPEDIDOIMPORTACION")
            Catch ex2 As SqlClient.SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Modificar = False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Lists every order key of one company. On a failed fill the error is shown and the DataSet
    ''' created for this call, possibly empty, is returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        sql = "SELECT CODPEDIDOIMPORTACION FROM PEDIDOIMPORTACION O WHERE O.CODEMPRESA = " & codigo_empresa & ""

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, _
                                    ByVal codigo_empresa As Long) As DataSet

        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' Inner joins to provider, currency, transport, branch and voucher type mean an order
        ' missing any of those rows returns nothing. Dates come back as dd/mm/yyyy text through
        ' CONVERT style 103, and the provider name is built as surname, comma, first name.
        sql = "SELECT O.CODPEDIDOIMPORTACION, O.CODPROVEEDOR, O.CODMONEDA, O.CODCOMPROBANTE, O.CODSUCURSAL, CONVERT(VARCHAR(10), O.FECHAORDEN, 103) AS FECHAORDEN, O.COTIZACION1, O.COTIZACION2, O.NUMPEDIDOIMPORTACION, O.CODTRANSPORTE,CONVERT(VARCHAR(10), O.PLAZOENTREGA,103) AS PLAZO, RTRIM(T.NUMTRANSPORTE) AS NUMTRANSPORTE, RTRIM(T.DESTRANSPORTE) AS DESTRANSPORTE, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, (RTRIM(P.APELLIDO)+', ' + RTRIM(P.NOMBRE)) AS DESPROVEEDOR, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, O.ESTADO, CONVERT(VARCHAR(10), O.FECHAAUTORI, 103) AS FECHAAUTORIZACION FROM PEDIDOIMPORTACION O, PROVEEDOR P, MONEDA M, TIPOTRANSPORTE T, SUCURSAL S, TIPOCOMPROBANTE TC WHERE O.CODPROVEEDOR = P.CODPROVEEDOR AND O.CODMONEDA = M.CODMONEDA AND O.CODTRANSPORTE = T.CODTRANSPORTE AND O.CODSUCURSAL = S.CODSUCURSAL AND O.CODCOMPROBANTE = TC.CODCOMPROBANTE AND O.CODPEDIDOIMPORTACION = " & codigo_de_busqueda & ""

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Lines come ordered by LINEANUMERO and joined to PRODUCTOS, so a line whose product row is
    ''' missing is left out. A null description comes back as an empty string.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_orden As Long) As SqlClient.SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""

        ' The reader needs its connection open, so nothing is closed here; closing the reader falls
        ' to the caller and also closes the connection. After an error the connection is closed and
        ' the function returns Nothing.
        sql = "SELECT OD.CODPEDIDOIMPORTACION, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, OD.PORCENTAJEIVA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.ULTIMOCOSTO FROM PEDIDOIMPORTACIONDETALLE OD, PRODUCTOS P WHERE OD.CODPRODUCTO = P.CODPRODUCTO AND OD.CODPEDIDOIMPORTACION = " & codigo_orden & " order by OD.LINEANUMERO "

        Try
            cmd = New SqlClient.SqlCommand(sql, cnn)
            ' CloseConnection ties the connection's life to the reader returned to the caller.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            drDetalle = dr

        Catch ex As Exception
            ser.Cerrar(cnn)
            MsgBox(ex.ToString)
        Finally
        End Try

    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, _
                                            ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter

        cnn = ser.Abrir
        sql = ""
        ' @EMPRE holds the company once so each lookup subquery for tax rate, currency and product
        ' state is limited to it. A missing lookup yields 0 for the rate and an empty string for
        ' the text columns. The product itself must also belong to that company.
        sql = "DECLARE @EMPRE NUMERIC(9) " & _
              "SET @EMPRE = " & codigo_empresa & " " & _
              "SELECT P.CODPRODUCTO, " & _
                  "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
                  "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
                  "P.ULTIMOCOSTO, P.CODMONEDA, " & _
                  "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO " & _
              "FROM PRODUCTOS P " & _
                  "WHERE " & _
                      "P.CODPRODUCTO = " & codigo_de_producto & " AND " & _
                      "P.CODEMPRESA = " & codigo_empresa & ""
        ' Unlike the other readers this call has no Catch, so any database error goes straight to
        ' the caller.
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' After a successful fill the dataset holds at most the rows matching this product and
        ' company, and none when the pair does not exist.
        Return ds

    End Function


End Class
