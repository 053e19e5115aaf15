Imports System.Data.SqlClient
Imports System.Globalization
Imports BD.ABD
Imports Funcion.Funcion
Imports Funcion.cadenas
Imports SentDetallePc
Public Class PresupuestoVenta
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
    Dim codA As Int64
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    Dim formato As New CultureInfo("es-PY", True)
    Dim fecha, b As Date
    ''' <summary>
    ''' Metodo Para Insertar Un Nuevo Presupuesto De Ventas
    ''' </summary>
    ''' <param name="codMoneda"> Codigo De La Moneda</param>
    ''' <param name="codUsuario"> Codigo  De  Usuario</param>
    ''' <param name="codEmpresa"> Codigo  Por  La  Empresa  Que  Se  Creo</param>
    ''' <param name="codSucursal"> Codigo  Por  La Sucursal  Activa</param>
    ''' <param name="codCliente">Codigo  Por  El  Cliente  Que  Se  Selecciono</param>
    ''' <param name="codComprobante"> Codigo  Por El  Comprobante </param>
    ''' <param name="numPresupuesto">Actual  Por  Cada  Facturador Activo</param>
    ''' <param name="fechaPresupuesto"> Fecha  Del  Comprobante  Actual</param>
    ''' <param name="cotizacion1">Cotizacion  De  Una  Moneda  En Guaranies</param>
    ''' <param name="cotizacion2">Cotacizion  De  Una  Moneda  En  Dolares</param>
    ''' <param name="total_exenta">Total  Exenta  Del  Comprobante</param>
    ''' <param name="total_gravada">Total   Gravada  Del  Comprobante</param>
    ''' <param name="total_iva">Total  Iva  Del  Comprobante</param>
    ''' <param name="total_descuento">Total Descuento Del Comprobante</param>
    ''' <param name="porcendescuento">Porcentaje  Del/_ </param>
    ''' <param name="codvendedor">Codigo  Por  El  Vendedor /_ </param>
    ''' <param name="estado"> 9  Por  Ser  Una  Nueva  Venta</param>
    ''' <param name="tipoVenta">Tipo  De  Venta Al  de  Propiedad del Cliente</param>
    ''' <param name="tipoPrecio">El  Tipo  De  Precio   1 =  Empresa   2 = Sucursal</param>
    ''' <param name="detalles">Detalles  De  La Venta  En Una DataTable</param>
    ''' <param name="detcobranza">Detalles  Por  Las Facturas/ _</param>
    ''' <param name="modalidad">Pago 0= Credito y 1=/_</param>
    ''' <param name="codigo_ip"> 'Chequea Actualiza el Numero de Comprobante de Cada Facturadot</param>
    ''' <param name="tipoventaneta"> si esta para verificar las vistas del producto segun la linea o si esta sin el control</param>
    Public Function insertar(ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal codSucursal As Integer, ByVal codCliente As Int64, ByVal codComprobante As Integer, ByVal numPresupuesto As String, ByVal fechaPresupuesto As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal tipoPrecio As Integer, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, Optional ByVal tipoventaneta As Integer = 0, Optional ByVal paraRemision As String = "", Optional ByVal Conanticipo As Byte = 0, Optional ByVal predeterminado As String = "", Optional ByVal numcomprobante As String = "") As Int64
        Dim codigo As Int64
        Dim cmd As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        b = Date.Parse(Now, formato)
        strFecha = b
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PresupuestoVentas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @NUMERO NUMERIC(9), " & vbCrLf & "@CODPRESUPUESTO NUMERIC(9) " & vbCrLf & "SET @CODPRESUPUESTO = " & _
            "(SELECT ISNULL(MAX(CODPRESUPUESTO),0)+1 FROM PRESUPUESTOVENTAS WITH (UPDLOCK, HOLDLOCK)) " & vbCrLf & "SET @NUMERO = " & _
            "(SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND " & _
            "D.CODSUCURSAL = " & codSucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codComprobante & ") " & vbCrLf & _
            "INSERT INTO PRESUPUESTOVENTAS(CODPRESUPUESTO, CODMONEDA, CODCOMPROBANTE, CODCLIENTE, CODVENDEDOR, " & _
            "CODSUCURSAL, CODUSUARIO, CODEMPRESA, NUMPRESUPUESTO, FECHAPRESUPUESTO, PORCENTAJEDESCUENTO, TOTALEXENTA, " & _
            "TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, COTIZACION1, COTIZACION2, MODALIDADPAGO, TIPOVENTA, TIPOPRECIO, ESTADO, " & _
            "FECGRA,TIPOVENTANETA,CONSULTA, CONREMISION, CONANTICIPO) " & _
            " VALUES (" & _
            "@CODPRESUPUESTO" & ", " & _
            codMoneda & ", " & _
            codComprobante & ", " & _
            codCliente & ", " & _
            codvendedor & ", " & _
            codSucursal & ", " & _
           codUsuario & ", " & _
           codEmpresa & "," & _
           "/*@numero*/" & "case WHEN @PREDETERMINADO = @NUMCOMPROBANTE then @numero else replicate('0', 6 - len(@numero)) + rtrim(@numero) end, " & _
           "'" & fechaPresupuesto & "',  " & _
            0 & " , " & _
           "@TOTALEXENTA, " & _
            "@TOTALGRAVADA, " & _
            "@TOTALIVA, " & _
            "@TOTALDESCUENTO, " & _
            "@COTIZACION1, " & _
            "@COTIZACION2, " & _
            "@MODALIDADPAGO, " & _
            "@TIPOVENTA, " & _
            tipoPrecio & ", " & _
            estado & ", " & _
            "GETDATE(), " & _
            tipoventaneta & "," & _
            "@CONSULTA, " & _
            "@CONREMISION," & _
            Conanticipo & ") " & _
            "UPDATE DETPC SET ULTIMO =  @numero WHERE IP = @IP" & _
            " AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & codSucursal & _
            " AND CODCOMPROBANTE = " & codComprobante & " " & _
            "SELECT @CODPRESUPUESTO AS CODIGO "
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@PREDETERMINADO", If(predeterminado, ""))
            cmd.Parameters.AddWithValue("@NUMCOMPROBANTE", If(numcomprobante, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@MODALIDADPAGO", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@TIPOVENTA", If(tipoVenta, ""))
            cmd.Parameters.AddWithValue("@CONSULTA", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@CONREMISION", If(paraRemision, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta.Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada.Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva.Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento.Replace(",", "."))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codigo = dr.Item("CODIGO")
                dr.Close()
            End If
            '************************************ PRECIO MONEDA ***************************************

            Dim i As Integer
            Dim tmp As String
            Dim tmp2 As String
            Dim tmp3 As String
            Dim tmp4 As String
            Dim tmp5 As String
            Dim tmp6 As String
            Dim tmp7 As String
            Dim tmp8 As String
            Dim tmp9 As String
            For i = 0 To detalles.Rows.Count - 1
                'REEMPLAZAR PARA GUARDAR BIEN EN LA BASE
                tmp6 = detalles.Rows(i).Item("cantidad")
                tmp6 = tmp6.Replace(".", "")
                tmp6 = tmp6.Replace(",", ".")

                tmp = detalles.Rows(i).Item("precioventabruto")
                tmp = tmp.Replace(".", "")
                tmp = tmp.Replace(",", ".")
                tmp2 = detalles.Rows(i).Item("precioventaneto")
                tmp2 = tmp2.Replace(".", "")
                tmp2 = tmp2.Replace(",", ".")
                tmp3 = detalles.Rows(i).Item("precioventalista")
                tmp3 = tmp3.Replace(".", "")
                tmp3 = tmp3.Replace(",", ".")
                tmp4 = detalles.Rows(i).Item("costopromedio")
                tmp4 = tmp4.Replace(".", "")
                tmp4 = tmp4.Replace(",", ".")
                tmp5 = detalles.Rows(i).Item("ultimocosto")
                tmp5 = tmp5.Replace(".", "")
                tmp5 = tmp5.Replace(",", ".")
                tmp7 = detalles.Rows(i).Item("poriva")
                tmp7 = tmp7.Replace(".", "")
                tmp7 = tmp7.Replace(",", ".")
                tmp8 = 0
                tmp8 = tmp8.Replace(".", "")
                tmp8 = tmp8.Replace(",", ".")
                tmp9 = detalles.Rows(i).Item("porcencomi")
                tmp9 = tmp9.Replace(".", "")
                tmp9 = tmp9.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRESUPUESTOVENTASDETALLE(CODPRODUCTO, CODPRESUPUESTO, CODMONEDA, CANTIDAD, PRECIOVENTABRUTO, " & _
                "PRECIOVENTANETO, PRECIOVENTALISTA,COSTOULTIMO, IVA, [DESCUENTO], PORCENCOMI) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codigo & ", " & _
                "" & detalles.Rows(i).Item("codmoneda") & ", " & _
                "" & tmp6 & ", " & _
                "" & tmp & ", " & _
                "" & tmp2 & ", " & _
                "" & tmp3 & ", " & _
                "" & tmp5 & ", " & _
                "" & tmp7 & ", " & _
                "" & tmp8 & ", " & _
                "" & tmp9 & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            Try
                myTrans.Rollback("PresupuestoVentas")
            Catch exs As SqlException
                ' This catch block will handle any errors that may have occurred 
                ' on the server that would cause the rollback to fail, such as 
                ' a closed connection.
                If (myTrans.Connection Is Nothing) = False Then
                    MsgBox("Error" & vbCrLf & exs.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return 0
    End Function

    Public Function insertarPresupuestoPerdido(ByVal codpresupuesto As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, CODMOTIVOPRESUPUESTOPERDIDO As String) As Int64
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        b = Date.Parse(Now, formato)
        strFecha = b
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PresupuestoPerdidoVentas")
        cmd = New SqlCommand
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @CODPRESUPUESTOPERDIDO NUMERIC(18) " & vbCrLf &
                  "SET @CODPRESUPUESTOPERDIDO = (SELECT ISNULL(MAX(CODPRESUPUESTOPERDIDO),0)+1 FROM PRESUPUESTOPERDIDO) " & vbCrLf &
                  "INSERT INTO PRESUPUESTOPERDIDO(CODPRESUPUESTOPERDIDO," & vbCrLf &
                  vbTab & "                    CODPRESUPUESTO," & vbCrLf &
                  vbTab & "                    CODMOTIVOPRESUPUESTOPERDIDO," & vbCrLf &
                  vbTab & "                    CODUSUARIO," & vbCrLf &
                  vbTab & "                    CODEMPRESA," & vbCrLf &
                  vbTab & "                    FECGRA) VALUES (@CODPRESUPUESTOPERDIDO," & codpresupuesto & ",@CODMOTIVOPRESUPUESTOPERDIDO, " & codUsuario & ", " & codEmpresa & ",GETDATE())"
            cmd.Parameters.AddWithValue("@CODMOTIVOPRESUPUESTOPERDIDO", If(CODMOTIVOPRESUPUESTOPERDIDO, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return codpresupuesto
        Catch ex As Exception
            Try
                myTrans.Rollback("PresupuestoPerdidoVentas")
            Catch exs As SqlException
                If (myTrans.Connection Is Nothing) = False Then

                    MsgBox("Error" & vbCrLf & exs.Message)
                    Return 0
                End If
            End Try

            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return 0
    End Function

    Public Function eliminar(ByVal cod_presupuesto As Int64, ByVal codigo_sucursal As Int64) As Boolean
        ser = New ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DELETE FROM presupuestoventasdetalle WHERE CODPRESUPUESTO = " & cod_presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM PRESUPUESTOVENTAS WHERE codpresupuesto = " & cod_presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Elimina el motivo de presupuesto perdido(Si es que se genero alguno)
            sql = ""
            sql = "DELETE FROM PRESUPUESTOPERDIDO WHERE codpresupuesto = " & cod_presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch exs As SqlException
                If (myTrans.Connection Is Nothing) = False Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function anular(ByVal cod_venta As Int64, ByVal codigo_sucursal As Int64, ByVal detalles As DataTable, ByVal detcobranza As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try


            '****************************************  REVERTIENDO STOCK DE PRODUCTOSUCURSAL  *************************************************************
            Dim i As Integer
            Dim tmp1 As String
            For i = 0 To detalles.Rows.Count - 1
                'REEMPLAZAR PARA GUARDAR BIEN EN LA BASE
                tmp1 = detalles.Rows(i).Item("cantidad")
                tmp1 = tmp1.Replace(".", "")
                tmp1 = tmp1.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & tmp1 & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & _
                detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            '********************************************************************************************************************************************

            '**************************************** VERIFICANDO SI EXISTE CUENTA POR COBRAR ****************************************
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            '**************************************************************************************************************************


            '*************************************************** ACTUALIZANDO COMPROBANTE **************************************************
            sql = ""
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '**************************************************************************************************************************
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch exs As SqlException
                If (myTrans.Connection Is Nothing) = False Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function Modificar(ByVal cod_presupuesto As Int64, ByVal codigo_cliente As Int64, ByVal codigo_comprobante As Integer, _
    ByVal numero_presupuesto As String, ByVal fecha_presupuesto As Date, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, _
    ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As String, ByVal tipoventa As Int64, _
    ByVal detalles As DataTable, ByVal modalidad As String, Optional ByVal tipoventaneta As Integer = 0, Optional ByVal paraRemision As String = "", _
    Optional ByVal Conanticipo As Byte = 0, Optional ByVal codUsuario As Int64 = 0) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "PresupuestoVentas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Date.Parse(Now, formato)
        strFecha = b
        Try

            '*************************************** RECUPERANDO LOS CODPRODUCTO Y CANTIDAD ANTERIOR DE PRODUCTOS *************************************
            sql = ""
            sql = "select * from presupuestoventasdetalle where codpresupuesto = " & cod_presupuesto & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim datatableDetAnterior As New DataTable("detPrespAnterior")
            Dim codproducto As New DataColumn("Lin", GetType(Int64))
            Dim DetCodProducto As New DataColumn("CodProducto", GetType(Int64))
            Dim cantidad As New DataColumn("Cantidad", GetType(String))
            datatableDetAnterior.Columns.Add(codproducto)
            datatableDetAnterior.Columns.Add(cantidad)
            datatableDetAnterior.Columns.Add(DetCodProducto)

            Dim rw As DataRow
            Dim TmpElemento As Integer
            Do While (dr.Read())
                TmpElemento = datatableDetAnterior.Rows.Count + 1
                rw = datatableDetAnterior.NewRow
                rw.Item("Lin") = TmpElemento
                datatableDetAnterior.Rows.Add(rw)
                datatableDetAnterior.Rows(TmpElemento - 1).Item("Codproducto") = dr.Item("Codproducto")
                datatableDetAnterior.Rows(TmpElemento - 1).Item("Cantidad") = dr.Item("Cantidad")
            Loop
            dr.Close()
            '************************************************************************************************************************************************
            '*************************************************** ACTUALIZANDO TABLA PRESUPUESTOVENTAS *************************************
            sql = ""
            sql = "DELETE FROM presupuestoventasdetalle WHERE codpresupuesto = " & cod_presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "UPDATE PRESUPUESTOVENTAS SET CODCLIENTE = " & codigo_cliente & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMPRESUPUESTO = @NUMPRESUPUESTO" & _
            ", PORCENTAJEDESCUENTO = " & 0 & "" & _
            ", CODVENDEDOR = " & codvendedor & ", FECHAPRESUPUESTO = '" & fecha_presupuesto & "'" & _
            ", TIPOVENTA = '" & tipoventa & "'" & _
            ", MODALIDADPAGO = @MODALIDADPAGO" & _
            ", ESTADO = @ESTADO" & _
            ", TOTALEXENTA = @TOTALEXENTA" & _
            ", TOTALGRAVADA = @TOTALGRAVADA" & _
            ", TOTALIVA = @TOTALIVA" & _
            ", TOTALDESCUENTO = @TOTALDESCUENTO" & _
            ", FECGRA = " & "'" & strFecha & "', CONSULTA= @CONSULTA" & _
            ", TIPOVENTANETA = " & tipoventaneta & ", CONREMISION = @CONREMISION, CONANTICIPO = " & Conanticipo & _
            If(codUsuario = 0, "", ", CODUSUARIO = " & codUsuario) & " WHERE CODPRESUPUESTO = " & cod_presupuesto & ""
            cmd.Parameters.AddWithValue("@NUMPRESUPUESTO", If(numero_presupuesto, ""))
            cmd.Parameters.AddWithValue("@MODALIDADPAGO", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@ESTADO", If(estado, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta.Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada.Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva.Replace(",", "."))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento.Replace(",", "."))
            cmd.Parameters.AddWithValue("@CONSULTA", If(porcendescuento, ""))
            cmd.Parameters.AddWithValue("@CONREMISION", If(paraRemision, ""))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            '************************************ PRECIO MONEDA ***************************************

            Dim i As Integer
            Dim tmp As String
            Dim tmp2 As String
            Dim tmp3 As String
            Dim tmp4 As String
            Dim tmp5 As String
            Dim tmp7 As String
            Dim tmp8 As String
            Dim tmp9 As String
            Dim tmp10 As String
            For i = 0 To detalles.Rows.Count - 1
                'REEMPLAZAR PARA GUARDAR BIEN EN LA BASE
                tmp7 = detalles.Rows(i).Item("cantidad")
                tmp7 = tmp7.Replace(".", "")
                tmp7 = tmp7.Replace(",", ".")

                tmp = detalles.Rows(i).Item("precioventabruto")
                tmp = tmp.Replace(".", "")
                tmp = tmp.Replace(",", ".")
                tmp2 = detalles.Rows(i).Item("precioventaneto")
                tmp2 = tmp2.Replace(".", "")
                tmp2 = tmp2.Replace(",", ".")
                tmp3 = detalles.Rows(i).Item("precioventalista")
                tmp3 = tmp3.Replace(".", "")
                tmp3 = tmp3.Replace(",", ".")
                tmp4 = detalles.Rows(i).Item("costopromedio")
                tmp4 = tmp4.Replace(".", "")
                tmp4 = tmp4.Replace(",", ".")
                tmp5 = detalles.Rows(i).Item("ultimocosto")
                tmp5 = tmp5.Replace(".", "")
                tmp5 = tmp5.Replace(",", ".")
                tmp8 = detalles.Rows(i).Item("poriva")
                tmp8 = tmp8.Replace(".", "")
                tmp8 = tmp8.Replace(",", ".")
                tmp9 = 0
                tmp9 = tmp9.Replace(".", "")
                tmp9 = tmp9.Replace(",", ".")
                tmp10 = detalles.Rows(i).Item("porcencomi")
                tmp10 = tmp10.Replace(".", "")
                tmp10 = tmp10.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO PRESUPUESTOVENTASDETALLE(CODPRODUCTO, CODPRESUPUESTO, CODMONEDA, CANTIDAD, PRECIOVENTABRUTO, " & _
                "PRECIOVENTANETO, PRECIOVENTALISTA,COSTOULTIMO, IVA, DESCUENTO, PORCENCOMI) VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & _
                cod_presupuesto & ", " & _
                "" & detalles.Rows(i).Item("codmoneda") & ", " & _
                "" & tmp7 & ", " & _
                "" & tmp & ", " & _
                "" & tmp2 & ", " & _
                "" & tmp3 & ", " & _
                "" & tmp5 & ", " & _
                "" & tmp8 & ", " & _
                "" & tmp9 & ", " & _
                "" & tmp10 & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("PresupuestoVentas")
            Catch exs As SqlException
                If (myTrans.Connection Is Nothing) = False Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Int64, ByVal tipoPrecio As Integer, Optional ByVal tipoventaneta As Integer = 0) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "select codpresupuesto from presupuestoventas V where V.codempresa = " & codigo_empresa & "  and V.tipoprecio = " & tipoPrecio & "and V.tipoventaneta = " & tipoventaneta & " "
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Int64, ByVal codigo_empresa As Int64) As DataSet
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT P.CODPRESUPUESTO,P.CODVENTAS, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, CONVERT(VARCHAR(10), P.FECHAPRESUPUESTO, 103) AS FECHAPRESUPUESTO, P.TOTALEXENTA, " & _
       "P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPRESUPUESTO, P.FECGRA, P.TIPOVENTA, P.MODALIDADPAGO, " & _
       "P.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + " & _
       "RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
       "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE,ISNULL(P.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO, P.ESTADO, " & _
       "ISNULL(P.CONREMISION, 0) AS CONREMISION, ISNULL(P.CONANTICIPO, 0) AS CONANTICIPO,ISNULL(P.CONSULTA,0)CONSULTA, ISNULL(PP.CODMOTIVOPRESUPUESTOPERDIDO,0) AS CODMOTIVOPRESUPUESTOPERDIDO " & vbCrLf & _
       "FROM PRESUPUESTOVENTAS P " & _
       "INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE " & _
       "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " & _
       "INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
       "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
       "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
       "LEFT JOIN PRESUPUESTOPERDIDO PP ON P.CODPRESUPUESTO = PP.CODPRESUPUESTO " & _
       "WHERE P.CODPRESUPUESTO = " & codigo_de_busqueda & " "
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch EX As Exception
            MsgBox(EX.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function DTRecorrerDescripcion(ByVal codigo_de_busqueda As Int64, ByVal codigo_empresa As Int64) As DataTable
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        Dim dt As New Data.DataTable
        sql = ""
        sql = "SELECT P.CODPRESUPUESTO,P.CODVENTAS, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, CONVERT(VARCHAR(10), P.FECHAPRESUPUESTO, 103) AS FECHAPRESUPUESTO, P.TOTALEXENTA, " & _
       "P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPRESUPUESTO, P.FECGRA, P.TIPOVENTA, P.MODALIDADPAGO, " & _
       "P.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + " & _
       "RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
       "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, P.PORCENTAJEDESCUENTO, P.ESTADO, " & _
       "ISNULL(P.CONREMISION, 0) AS CONREMISION,ISNULL(P.CONSULTA,0)CONSULTA " & _
       "FROM PRESUPUESTOVENTAS P " & _
       "INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE " & _
       "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " & _
       "INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
       "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
       "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
       "WHERE P.CODPRESUPUESTO = " & codigo_de_busqueda & " "
        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch EX As Exception
            MsgBox(EX.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    Public Function drDetalle(ByVal codigo_presupuesto As Int64) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD,( V.PRECIOVENTABRUTO -(V.PRECIOVENTABRUTO*(V.[DESCUENTO]/100)) )AS PRECIONETOIVA, " & vbCrLf & _
        "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESCUENTO], V.PORCENCOMI, " & vbCrLf & _
        "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf & _
        "P.CODMONEDA, P.CODIVA, I.COHEFICIENTE " & vbCrLf & _
        "FROM PRESUPUESTOVENTASDETALLE V " & vbCrLf & _
        "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
        "INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf & _
        "WHERE V.CODPRESUPUESTO = " & codigo_presupuesto & " order by v.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
        Return Nothing
    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Int64, ByVal codigo_empresa As Int64, ByVal codigo_sucursal As Int64, ByVal codigo_tipocli As Int64, _
    ByVal codigo_moneda As Int64, Optional ByVal presupuestoBoutique As Boolean = False, Optional ByVal sucursal91 As Boolean = False) As DataSet
        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        If presupuestoBoutique = True Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
           "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOCLI = " & codigo_tipocli & _
           " SET @MONEDAVENTA = " & codigo_moneda & _
           " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, " & _
           "P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
           "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
           "P.PRODUCTOACTIVO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, " & _
           "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
           "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
           "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
           "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
           "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
           "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE " & _
           "AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA " & _
           "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & " AND P.SUCURSALPERTENECE IS NOT NULL "
        Else 'para presupuestos sucursal 91 mostrar todos los productos sin req de sucursalespertenencia
            If sucursal91 = True Then
                sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
         "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOCLI = " & codigo_tipocli & _
         " SET @MONEDAVENTA = " & codigo_moneda & _
         " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, " & _
         "P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
         "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
         "P.PRODUCTOACTIVO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, " & _
         "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
         "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
         "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
         "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
         "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
         "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE " & _
         "AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA " & _
         "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa
            Else
                sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
       "SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SET @TIPOCLI = " & codigo_tipocli & _
       " SET @MONEDAVENTA = " & codigo_moneda & _
       " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, " & _
       "P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
       "ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
       "P.PRODUCTOACTIVO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, " & _
       "ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
       "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
       "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
       "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
       "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
       "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE " & _
       "AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA " & _
       "AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & " AND P.SUCURSALPERTENECE IS NULL"
            End If
        End If


        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Int64) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " & _
         " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " & _
         " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " & _
         " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " & _
         " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO " & _
         " FROM VENTASCONFIG V WHERE V.CODEMPRESA = " & Codigo_Empresa & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try
        Return Nothing
    End Function

    Public Function drfaccob(ByVal codigo_venta As Int64) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select f.codventa, f.codnumerocuota as cuota, f.importecuota as importe, f.fechavcto as vencimiento, f.fecgra from facturacobrar f where f.codventa = " & codigo_venta & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    Public Function Producto_Sucursal(ByVal codigo_de_producto As Int64, ByVal codigo_sucursal As Int64) As SqlDataReader
        '_____________________txtcantidad_______________________
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select isnull(sum(PS.CANTIDAD), 0) as CANTIDAD from PRODUCTOSUCURSAL PS " & vbCrLf & _
        " where PS.CODPRODUCTO = " & codigo_de_producto & "" & vbCrLf & _
        "   and (PS.CODSUCURSAL = " & codigo_sucursal & "" & vbCrLf & _
        "   or PS.CODSUCURSAL in(select CODSUCURSAL from SUCURSAL " & vbCrLf & _
        "   where CODSUCURSALPERTENECE = " & codigo_sucursal & "))" & vbCrLf & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
        Return Nothing
    End Function

    Public Function Producto_Precio(ByVal codigo_de_producto As Int64, ByVal codigo_empresa As Int64) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9) " & _
              "set @empre = " & codigo_empresa & " " & _
              "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, " & _
              "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA " & _
              "FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
              "AND PR.CODEMPRESA = @EMPRE "

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return Nothing
    End Function

    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Int64) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") " & _
              "as  " & campo_Des & "  FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Public Function CargarComprobantes(ByVal codigo_empresa As Int64, ByVal condicion As String) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, V.FECHAVENTA, " & _
      "ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TOTALIVA, 0) AS TOTALIVA, " & _
      "ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) AS COTIZACION2, " & _
      "V.NUMVENTA, V.FECGRA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " & _
      "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
      "ISNULL(C.DIASVENCIMIENTO, 0) AS DIASVENCIMIENTO, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
      "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
      "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, V.ESTADO " & _
      "FROM VENTAS V, CLIENTES C, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VD " & _
      "WHERE V.CODEMPRESA = " & codigo_empresa & " AND V.CODCLIENTE = C.CODCLIENTE AND V.CODMONEDA = M.CODMONEDA " & _
      "AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODVENDEDOR = VD.CODVENDEDOR " & _
      "AND V.ESTADO = 9 "

        sql = sql & condicion
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally

        End Try
    End Function

    Public Function ModificaEstado(ByVal dtGenerar As DataTable, ByVal usuCodigo As Int64, ByVal empCodigo As Int64) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd As SqlCommand
        cmd = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteDesmarca")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            For i As Integer = 0 To dtGenerar.Rows.Count - 1
                If IsDBNull(dtGenerar.Rows(i)("autorizado")) = False Then
                    If dtGenerar.Rows(i)("autorizado") = True Then
                        sql = ""
                        sql = "UPDATE VENTAS SET ESTADO = 0, CODUSUARIO = " & usuCodigo & ", FECGRA = '" & strFecha & "' WHERE CODVENTA = " & dtGenerar.Rows(i)("codventa") & " "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        Dim contador As Integer = 0
                        Dim numcuotas As Integer = 0
                        Dim dias As Integer = 0
                        Dim decimales As Integer = 0
                        Dim tmp As String
                        Dim totalVta As Decimal = 0
                        Dim totCuota As Decimal = 0
                        Dim importeCuota As Decimal = 0
                        contador = 0
                        numcuotas = dtGenerar.Rows(i)("NumeroCuotas")
                        dias = dtGenerar.Rows(i)("DiasVencimiento")
                        decimales = dtGenerar.Rows(i)("CantDecimales")
                        fecha = dtGenerar.Rows(i)("PrimerVencimiento")
                        totalVta = dtGenerar.Rows(i)("TotalFactura")
                        importeCuota = (totalVta / numcuotas)
                        importeCuota = Math.Round(importeCuota, decimales)
                        For contador = 1 To numcuotas
                            If contador > 1 Then fecha = fecha.AddDays(dias)
                            'Sumar el importecuota al totCuota para comparar con el totalVta
                            totCuota = totCuota + importeCuota
                            If contador = numcuotas Then 'si es la ultima vuelta, se compara el total de cuotas con el total de vta
                                Select Case totCuota
                                    Case Is < totalVta
                                        Dim dif As Decimal = totalVta - totCuota
                                        importeCuota = importeCuota + dif
                                    Case Is > totalVta
                                        Dim dif As Decimal = totCuota - totalVta
                                        importeCuota = importeCuota - dif
                                End Select
                            End If
                            tmp = ""
                            tmp = importeCuota
                            tmp = tmp.Replace(".", "")
                            tmp = tmp.Replace(",", ".")
                            Dim contadorTemp As Integer
                            If numcuotas = 1 Then
                                contadorTemp = 0
                            Else
                                contadorTemp = contador
                            End If
                            sql = ""
                            sql = "INSERT INTO FACTURACOBRAR(CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, CODVENTA, FECHAVCTO, SALDOCUOTA," & _
                                  "IMPORTECUOTA, FECGRA)VALUES(" & contadorTemp & ", " & usuCodigo & ", " & _
                                  empCodigo & ", " & dtGenerar.Rows(i)("codventa") & ", " & _
                                  "" & "'" & fecha & "', " & tmp & ", " & tmp & ", GETDATE())"
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        Next
                    End If
                End If
            Next
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                myTrans.Rollback("ComprobanteDesmarca")
            Catch exs As SqlException
                If (myTrans.Connection Is Nothing) = False Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function DevuelveMoneda(ByVal codVenta As Int64) As Int64
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader

        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT CODMONEDA FROM VENTAS WHERE CODVENTA = " & codVenta
        cmd.Connection = cnn
        cmd.CommandText = sql
        Try
            dr = cmd.ExecuteReader
            Do While (dr.Read())
                Return dr.Item("CODMONEDA")
            Loop
        Catch EX As Exception
            MsgBox(EX.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function InsertarPresupuestoCRM(CodEmpresa As Long, CodPresupuesto As Long) As Boolean

        Dim myTransaction As SqlTransaction
        Try
            ser = New ABD
            cnn = ser.Abrir
            cmd = New SqlCommand(sql, cnn)
            sql = ""
            sql = "P_MIGRAR_PRESUPUESTO_CRM"
            cmd.Parameters.Add("@CODPRESUPUESTO", SqlDbType.Int, 9)
            cmd.Parameters(0).Direction = ParameterDirection.Input
            cmd.Parameters(0).Value = CodPresupuesto
            cmd.Parameters.Add("@CODEMPRESA", SqlDbType.Int, 9)
            cmd.Parameters(1).Direction = ParameterDirection.Input
            cmd.Parameters(1).Value = CodEmpresa
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = sql
            myTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPresupuestoCRM")
            cmd.Transaction = myTransaction
            cmd.Connection = cnn
            cmd.ExecuteNonQuery()
            myTransaction.Commit()
            Return True

        Catch ex As Exception
            myTransaction.Rollback("InsertarPresupuestoCRM")
            MsgBox(ex.ToString)
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(cnn)
        End Try

    End Function

End Class
