Imports System.Data.SqlClient

Public Class Devolucion

    '------------------------------------- DECLARACION DE VARIABLES DE CLASE ------------------------------------------------- 
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ZalroRex As New ZalroRex.Cobranzas

    Dim ser As New BD.ABD

    Dim myTrans As SqlTransaction

    Dim sql As String 'instruccion del SQL. 
    Dim dr As SqlDataReader 'Para ejecutar valores de una senten cia SQL hacia una tabla externa. 
    Dim da As SqlDataAdapter
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dt As New DataTable

    '------------------------------------ FUNCION PARA INSERTAR DEVOLUCIONES --------------------------------------------------
    Public Function insertar(ByVal codigo_moneda As Long,
                             ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long,
                             ByVal codigo_sucursal As Integer,
                             ByVal codigo_cliente As Long,
                             ByVal codigo_comprobante As Integer,
                             ByVal numero_Devolucion As String,
                             ByVal fecha_Devolucion As DateTime,
                             ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String,
                             ByVal total_exenta As String,
                             ByVal total_gravada As String,
                             ByVal total_iva As String,
                             ByVal total_Devolucion As String,
                             ByVal total_descuento As String,
                             ByVal codventas As String,
                             ByVal porcendescuento As String,
                             ByVal detalles As DataTable,
                             ByVal codigo_ip As String,
                             ByVal codvendedor As Long,
                             ByVal numerodevolucion As String,
                             ByVal timbrado As String,
                             ByVal observacion As String,
                             ByVal IVA_COMPRAS As String,
                             ByVal IRE_COMPRAS As String,
                             ByVal IRP_RSP_COMPRAS As String,
                             ByVal NOIMPUTA_COMPRAS As String,
                             ByVal iniciovalidez As String,
                             ByVal serie As String,
                             ByVal codemi As Long,
                             ByVal cdc As String,
                             ByVal MotivoEmision As String) As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim cod_Devolucion As Long

        'SI SE SELECCIONA ALGUNA VENTA ASOCIADA SE INGRESA EL CODIGO CASO CONTRARIO SE COLOCARA NULL 
        If codventas = 0 Then
            codventas = "Null"
        End If

        Dim precioBruto As String
        Dim precioNeto As String
        Dim precioLista As String
        Dim ultimoCosto As String
        Dim costoPromedio As String
        Dim cantidad As String
        Dim poriva As String
        Dim pordesc As String
        Dim porcen As String
        Dim ii As Integer

        'VARIABLES PARA ASIGNAR EL VALOR DE ESTADO CUANDO VA ACTUALIZAR EL STOCK
        Dim estado As Int32
        estado = 0

        If MotivoEmision = 0 Then
            MotivoEmision = "Null"
        End If

        '------------------------------- INSERTAR CABECERA DE DEVOLUCIONES -----------------------------

        Try

            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(20), @NUMORDEN VARCHAR(20), @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODDEVOLUCION), 0) + 1 FROM DEVOLUCION WITH (UPDLOCK, HOLDLOCK)) " &
                  "SET  @CONDICION = 10 " &
                  "/*SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " &
                  "WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " " &
                  "AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigo_comprobante & ") */ " &
                  "SET @NUMORDEN = @NUMERO " &
                  "WHILE @CONDICION = 10 " &
                  "BEGIN " &
                  "SELECT @EXISTE=ISNULL(MAX(CODDEVOLUCION),0) FROM DEVOLUCION " &
                  "WHERE NUMDEVOLUCION = @NUMORDEN AND CODCOMPROBANTE = " & codigo_comprobante & " " &
                  "IF @EXISTE = 0 " &
                  "BEGIN " &
                  "SET @NUMEROCOMPROBANTE = @NUMORDEN " &
                  "SET @CONDICION=20 " &
                  "END " &
                  "ELSE " &
                  "BEGIN " &
                  "SET @NUMORDEN = @NUMORDEN + 1 " &
                  "END " &
                  "END " &
                  "INSERT INTO DEVOLUCION(CODDEVOLUCION, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " &
                  "CODCLIENTE, CODCOMPROBANTE, NUMDEVOLUCION, FECHADEVOLUCION, " &
                  "CODVENTA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, " &
                  "TOTALDEVOLUCION, TOTALDESCUENTO, PORCENTAJEDESCUENTO, FECGRA, " & vbCrLf &
                  "CODVENDEDOR, ESTADO, TIMBRADO, OBSERVACION,IMPUTAIVA," & vbTab &
                  "IMPUTAIRE," & vbTab &
                  "IMPUTAIRP_RSP," & vbTab &
                  "NOIMPUTA, INICIOVALIDEZTIMBRADO, SERIE, CODMOTIVOEMISION, CDC) " &
                  " VALUES (@CODIGO, " & codigo_moneda & ", " & codigo_usuario & ", " &
                  codigo_empresa & ", " & codigo_sucursal & ", " &
                  codigo_cliente & ", " & codigo_comprobante & ", @NUMEROCOMPROBANTE, @FECHA, " &
                  codventas & ", " & cotizacion1 & ", " & cotizacion2 & ", " &
                  total_exenta & ", " & total_gravada & ", " &
                  total_iva & ", " & total_Devolucion & ", " &
                  total_descuento & ", " & porcendescuento & ",GETDATE(), " &
                   codvendedor & ", " & estado & ", @TIMBRADO, @OBSERVACION," & IVA_COMPRAS & ", " & IRE_COMPRAS & ", " & IRP_RSP_COMPRAS & ", " & NOIMPUTA_COMPRAS & ", @INICIOVALIDEZ, @SERIE, " & MotivoEmision & ", @CDC)" & vbCrLf &
                  "UPDATE DETPC SET ULTIMO =  " & numerodevolucion & " WHERE IP = @IP " &
                  "AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & " " &
                  "SELECT @CODIGO AS CODIGO "


            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@NUMERO", If(numero_Devolucion, ""))
            cmd.Parameters.AddWithValue("@FECHA", fecha_Devolucion)
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@INICIOVALIDEZ", If(iniciovalidez, ""))
            cmd.Parameters.AddWithValue("@SERIE", If(serie, ""))
            cmd.Parameters.AddWithValue("@CDC", If(cdc, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            If dr.HasRows Then
                dr.Read()
                cod_Devolucion = dr("CODIGO") 'Almaceno el código generado anteriormente
                dr.Close()
            End If
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHA", fecha_Devolucion)

            '------------------------------ INSERTAR DETALLE Y ACTUALIZAR STOCK -----------------------------

            Dim numdevolucion As String = numero_Devolucion

            sql = ""

            For ii = 0 To Detalles.Rows.Count - 1

                cantidad = Detalles.Rows(ii)("cantidad")
                cantidad = cantidad.Replace(".", "") 'Para puntos decimales
                cantidad = cantidad.Replace(",", ".") ' Para punto decimales 

                '-------------- PRECIO BRUTO -------------
                precioBruto = Detalles.Rows(ii)("precioventabruto")
                precioBruto = precioBruto.Replace(".", "") 'Para puntos decimales
                precioBruto = precioBruto.Replace(",", ".") ' Para punto decimales 

                '-------------- PRECIO NETO --------------
                precioNeto = Detalles.Rows(ii)("precioventaneto")
                precioNeto = precioNeto.Replace(".", "") 'Para puntos decimales
                precioNeto = precioNeto.Replace(",", ".") ' Para punto decimales 

                '-------------- PRECIO LISTA -----------------
                precioLista = Detalles.Rows(ii)("precioventalista")
                precioLista = precioLista.Replace(".", "") 'Para puntos decimales
                precioLista = precioLista.Replace(",", ".") ' Para punto decimales 

                '-------------- COSTO PROMEDIO -----------------
                costoPromedio = Detalles.Rows(ii)("costopromedio")
                costoPromedio = costoPromedio.Replace(".", "") 'Para puntos decimales
                costoPromedio = costoPromedio.Replace(",", ".") ' Para punto decimales 

                '-------------- ULTIMO COSTO -----------------
                ultimoCosto = Detalles.Rows(ii)("ultimocosto")
                ultimoCosto = ultimoCosto.Replace(".", "") 'Para puntos decimales
                ultimoCosto = ultimoCosto.Replace(",", ".") ' Para punto decimales 

                poriva = Detalles.Rows(ii)("poriva")
                poriva = poriva.Replace(".", "") 'Para puntos decimales
                poriva = poriva.Replace(",", ".") ' Para punto decimales 

                pordesc = Detalles.Rows(ii)("pordesc")
                pordesc = pordesc.Replace(".", "") 'Para puntos decimales
                pordesc = pordesc.Replace(",", ".") ' Para punto decimales 

                porcen = Detalles.Rows(ii)("porcencomi")
                porcen = porcen.Replace(".", "") 'Para puntos decimales
                porcen = porcen.Replace(",", ".") ' Para punto decimales 

                sql = ""
                sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
                sql = sql & "INSERT INTO DEVOLUCIONDETALLE(CODPRODUCTO, CODDEVOLUCION, " &
                        "CANTIDADDEVUELTA, PRECIOBRUTO, PRECIONETO, COSTOPROMEDIO, COSTOULTIMO, " &
                        "IVA, [DESC], LINEANUMERO) " &
                        "VALUES (" & Detalles.Rows(ii)("Codproducto") & ", " & cod_Devolucion & ", " &
                        cantidad & ", " & precioBruto &
                        ", " & precioNeto & ", " & costoPromedio & ", " &
                        ultimoCosto & ", " & poriva &
                        ", " & pordesc & ", " & ii + 0 & ") " & vbCrLf &
                        "SET @CODPRODUCTO = " & Detalles.Rows(ii)("CodProducto") & " " & vbCrLf &
                        "SET @CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf &
                        "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " &
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf &
                        "BEGIN " &
                        "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " " &
                        "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " &
                        "END " & vbCrLf &
                        "ELSE " &
                        "BEGIN " &
                        "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD, " &
                        "   STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " &
                        "   VALUES(@CODPRODUCTO,@CODSUCURSAL," & cantidad & ", 0, @FECHA, GETDATE()) " &
                        "END " & vbCrLf

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            '--------------------------------------- AUDITORIA -------------------------------------------------------

            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codigo_empresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codigo_comprobante, codigo_empresa) & " ",
                                        numero_Devolucion & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codigo_moneda, codigo_empresa),
                                        cotizacion1, cotizacion2, fecha_Devolucion,
                                        Now.ToShortDateString, "", total_Devolucion, Detalles.Rows.Count,
                                        1, 0, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return cod_Devolucion

        Catch ex As Exception

            MsgBox(ex.ToString)

            myTrans.Rollback("InsertarDevoluciones")

            Return 0

        Finally

            sqlc.Close()
            ser.Cerrar(sqlc)

        End Try

    End Function

    '--------------------------------- FUNCION PARA ELIMINAR DEVOLUCIONES ----------------------------------------------
    Public Function eliminar(ByVal cod_Devolucion As Long,
                             ByVal codigo_sucursal As Long,
                             ByVal detalles As DataTable,
                             ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long,
                             ByVal codigo_moneda As Long,
                             ByVal codigo_comprobante As Long,
                             ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String,
                             ByVal fecha_devolucion As String,
                             ByVal total_devolucion As String,
                             ByVal numdevolucion As String,
                             ByVal estado As String,
                             Optional ByVal codVenta As Object = Nothing,
                             Optional ByVal numVenta As String = "") As Boolean

        ser.Abrir(sqlc)

        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim i As Integer
        Dim cantidad As String

        Try

            '--------------------------------- ACTUALIZA LOS ARTICULOS DEL STOCK SUMANDO LA CANTIDAD A DEVOLVER POR LA CANTIDAD DEVUELTA SOLO A  ESTADO = 0 -------------------------------
            If estado.Trim = "0" Then

                For i = 0 To detalles.Rows.Count - 1

                    cantidad = detalles.Rows(i)("cantidad")
                    '-------------- CANTIDAD REMITIDA --------
                    cantidad = cantidad.Replace(".", "") 'Para puntos decimales
                    cantidad = cantidad.Replace(",", ".") ' Para punto decimales 

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad &
                          " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " &
                          detalles.Rows(i)("Codproducto") & ""

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

            End If

            'SE ELIMINA EL DETALLE DE LA DEVOLUCION   
            sql = ""
            sql = "DELETE FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod_Devolucion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'SE ELIMINA LAS DEVOLUCIONES EN LA TABLA DEVOLUCION
            sql = ""
            sql = "DELETE FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod_Devolucion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '--------------------------------------- AUDITORIA -------------------------------------------------------

            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codigo_empresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codigo_comprobante, codigo_empresa) & " ",
                                        numdevolucion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codigo_moneda, codigo_empresa),
                                        cotizacion1, cotizacion2, fecha_devolucion,
                                        Now.ToShortDateString, If(numVenta = "", "", "VENTA : " & numVenta), total_devolucion, detalles.Rows.Count,
                                        0, 0, 1, codigo_usuario, codigo_empresa, cmd)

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

    '----------------------------------- FUNCION PARA RECORRER CODIGOS ---------------------------------------------------
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        Try

            sql = ""
            sql = "SELECT CODDEVOLUCION AS CODDEVOLUCION " &
                  "FROM DEVOLUCION WHERE CODEMPRESA = " & codigo_empresa & ""

            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception

            MsgBox(ex.ToString)


        Finally

            ser.Cerrar(sqlc)

        End Try

        Return dtCodigo

    End Function
    '----------------------------------- FUNCION PARA RECORRER DESCRIPCION DE REMISION ---------------------------------------------------
    Public Function DsRecorrerDescripcionREME(ByVal codigo_de_busqueda As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        Try

            sql = ""
            sql = " SELECT VH.NUMVEHICULO,VH.DESVEHICULO, D.KM_RECORRIDOS,D.DIRECCION,D.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
                    " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                    " D.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " &
                    " D.NUMREMISIONCLIENTE, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, " &
                    " CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " &
                    " D.CODCLIENTE, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(CL.APELLIDO)+' ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, " &
                    " D.CODVENDEDOR, RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, " &
                    " D.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                    " D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, " &
                    " D.COTIZACION1, D.COTIZACION2, " &
                    " ISNULL(D.CODVENTA, 0) AS CODVENTA, " &
                    " ISNULL(T.CODCOMPROBANTE, 0) AS CODCOMPROBANTEVENTA, " &
                    " ISNULL(RTRIM(T.NUMTIPOCOMPRO), '') AS NUMCOMPROBANTEVENTA, " &
                    " ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTEVENTA, " &
                    " ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, " &
                    " ISNULL((D.ESTADO), 0) AS ESTADO, " &
                    " ISNULL((D.TIMBRADO), '') AS TIMBRADO, D.OBSERVACION " &
                    " FROM REMISIONCLIENTE D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " &
                    " INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                          " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " &
                          " INNER JOIN VEHICULOS VH ON D.CODVEHICULO = VH.CODVEHICULO " &
                          " INNER JOIN VENDEDOR VN ON D.CODVENDEDOR = VN.CODVENDEDOR " &
                          " INNER JOIN MONEDA M ON D.CODMONEDA = M.CODMONEDA " &
                    " LEFT OUTER JOIN VENTAS V ON D.CODVENTA = V.CODVENTA " &
                    " LEFT OUTER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " &
                    " WHERE D.CODREMISIONCLIENTE = " & codigo_de_busqueda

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
    '----------------------------------- FUNCION PARA RECORRER DETALLE REMISION ---------------------------------------------------
    Public Function DsRecorrerDetalleREME(ByVal codigo_Devolucion As Long) As DataTable

        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()

        sql = ""
        sql = "SELECT D.CODREMISIONCLIENTE, D.CODPRODUCTO, D.CANTIDADREMITIDA, ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " &
              "D.PRECIOBRUTO, D.PRECIONETO, D.IVA, D.[DESC], D.COSTOULTIMO, " &
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " &
              "P.CODIVA, P.CODLINEA AS CODLINEA, I.COHEFICIENTE AS COHEFICIENTE, " &
              "ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " &
              "FROM REMISIONCLIENTEDETALLE D INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " &
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
              "INNER JOIN REMISIONCLIENTE DD on DD.CODREMISIONCLIENTE = D.CODREMISIONCLIENTE " &
              "INNER JOIN CLIENTES CL on DD.CODCLIENTE = CL.CODCLIENTE " &
              "WHERE D.CODREMISIONCLIENTE = " & codigo_Devolucion & " ORDER BY D.LINEANUMERO "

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
    '----------------------------------- FUNCION PARA RECORRER CODIGOS DE REMISION ---------------------------------------------------
    Public Function DsRecorrerCodigorREME(ByVal codigo_empresa As Long) As DataTable

        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        Try

            sql = ""
            sql = "SELECT CODREMISIONCLIENTE AS CODREMISIONCLIENTE " &
                  "FROM REMISIONCLIENTE WHERE CODEMPRESA = " & codigo_empresa & ""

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
    '----------------------------------- FUNCION PARA ELIMINAR REMISION------------------------------------------------
    Public Function eliminarREME(ByVal cod_Devolucion As Long,
                             ByVal codigo_sucursal As Long,
                             ByVal detalles As DataTable,
                             ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long,
                             ByVal codigo_moneda As Long,
                             ByVal codigo_comprobante As Long,
                             ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String,
                             ByVal fecha_devolucion As String,
                             ByVal total_devolucion As String,
                             ByVal numdevolucion As String,
                             ByVal estado As String) As Boolean

        ser.Abrir(sqlc)

        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim i As Integer
        Dim cantidad As String

        Try

            'SE ELIMINA EL DETALLE DE LA REMISION  
            sql = ""
            sql = "DELETE FROM REMISIONCLIENTEDETALLE WHERE CODREMISIONCLIENTE = " & cod_Devolucion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'SE ELIMINA LA REMISION EN LA TABLA REMISIONCLIENTE
            sql = ""
            sql = "DELETE FROM REMISIONCLIENTE WHERE CODREMISIONCLIENTE = " & cod_Devolucion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '--------------------------------------- AUDITORIA -------------------------------------------------------

            auditoria.InsertarMovimiento("REMISION A CLIENTE", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codigo_empresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codigo_comprobante, codigo_empresa) & " ",
                                        numdevolucion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codigo_moneda, codigo_empresa),
                                        cotizacion1, cotizacion2, fecha_devolucion,
                                        Now.ToShortDateString, "", total_devolucion, detalles.Rows.Count,
                                        0, 0, 1, codigo_usuario, codigo_empresa, cmd)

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
    Public Function eliminarRemision(ByVal cod_Devolucion As Long,
                             ByVal codigo_sucursal As Long,
                             ByVal detalles As DataTable,
                             ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long,
                             ByVal codigo_moneda As Long,
                             ByVal codigo_comprobante As Long,
                             ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String,
                             ByVal fecha_devolucion As String,
                             ByVal total_devolucion As String,
                             ByVal numdevolucion As String,
                             ByVal estado As String) As Boolean

        ser.Abrir(sqlc)

        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim i As Integer
        Dim cantidad As String

        Try

            '--------------------------------- ACTUALIZA LOS ARTICULOS DEL STOCK SUMANDO LA CANTIDAD A DEVOLVER POR LA CANTIDAD DEVUELTA SOLO A  ESTADO = 0 -------------------------------
            If estado.Trim = "0" Then

                For i = 0 To detalles.Rows.Count - 1

                    cantidad = detalles.Rows(i)("cantidad")
                    '-------------- CANTIDAD REMITIDA --------
                    cantidad = cantidad.Replace(".", "") 'Para puntos decimales
                    cantidad = cantidad.Replace(",", ".") ' Para punto decimales 

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad &
                          " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " &
                          detalles.Rows(i)("Codproducto") & ""

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next

            End If

            'SE ELIMINA EL DETALLE DE LA DEVOLUCION  
            sql = ""
            sql = "DELETE FROM DEVOLUCIONDETALLE WHERE CODDEVOLUCION = " & cod_Devolucion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'SE ELIMINA LAS DEVOLUCIONES EN LA TABLA DEVOLUCION
            sql = ""
            sql = "DELETE FROM DEVOLUCION WHERE CODDEVOLUCION = " & cod_Devolucion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '--------------------------------------- AUDITORIA -------------------------------------------------------

            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codigo_empresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codigo_comprobante, codigo_empresa) & " ",
                                        numdevolucion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codigo_moneda, codigo_empresa),
                                        cotizacion1, cotizacion2, fecha_devolucion,
                                        Now.ToShortDateString, "", total_devolucion, detalles.Rows.Count,
                                        0, 0, 1, codigo_usuario, codigo_empresa, cmd)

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

    '----------------------------------- FUNCION PARA RECORRER DESCRIPCION ---------------------------------------------------
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        Try

            sql = ""
            sql = " SELECT D.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
                    " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                    " D.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, " &
                    " D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, " &
                    " CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, " &
                    " D.CODCLIENTE, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(CL.APELLIDO)+' ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, " &
                    " D.CODVENDEDOR, RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VN.DESVENDEDOR) AS DESVENDEDOR, " &
                    " D.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                    " D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, " &
                    " D.COTIZACION1, D.COTIZACION2, " &
                    " ISNULL(D.CODVENTA, 0) AS CODVENTA, " &
                    " ISNULL(T.CODCOMPROBANTE, 0) AS CODCOMPROBANTEVENTA, " &
                    " ISNULL(RTRIM(T.NUMTIPOCOMPRO), '') AS NUMCOMPROBANTEVENTA, " &
                    " ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTEVENTA, " &
                    " ISNULL(RTRIM(V.NUMVENTA), '') AS NUMVENTA, " &
                    " ISNULL((D.ESTADO), 0) AS ESTADO, " &
                    " ISNULL((D.TIMBRADO), '') AS TIMBRADO, D.OBSERVACION, " &
                    " ISNULL((D.CODMOTIVOEMISION), 0) AS CODMOTIVOEMISION, ISNULL(ME.NUMMOTIVOEMISION, 0)NUMMOTIVOEMISION, ISNULL(ME.DESMOTIVOEMISION, '') DESMOTIVOEMISION, " &
                    " ISNULL(D.CODSUCURSALCOB, 0) AS CODSUCURSALCOB, ISNULL(RTRIM(SC.NUMSUCURSALCOB), '') AS NUMSUCURSALCOB, ISNULL(RTRIM(SC.DESSUCURSALCOB), '') AS DESSUCURSALCOB " &
                    " FROM DEVOLUCION D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " &
                    " INNER JOIN TIPOCOMPROBANTE TC ON D.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                          " INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE " &
                          " INNER JOIN VENDEDOR VN ON D.CODVENDEDOR = VN.CODVENDEDOR " &
                          " INNER JOIN MONEDA M ON D.CODMONEDA = M.CODMONEDA " &
                    " LEFT OUTER JOIN VENTAS V ON D.CODVENTA = V.CODVENTA " &
                    " LEFT OUTER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " &
                    " LEFT OUTER JOIN MOTIVOEMISION ME ON D.CODMOTIVOEMISION = ME.CODMOTIVOEMISION AND CODTIPOMOTIVO = 5 " &
                    " LEFT OUTER JOIN SUCURSAL_COB SC ON D.CODSUCURSALCOB = SC.CODSUCURSALCOB " &
                    " WHERE D.CODDEVOLUCION = " & codigo_de_busqueda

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

    '----------------------------------- FUNCION PARA RECORRER DETALLE -------------------------------------------------------
    Public Function DsRecorrerDetalle(ByVal codigo_Devolucion As Long) As DataTable

        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()

        sql = ""
        sql = SqlDetalle(codigo_Devolucion)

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

    ''' <summary>The lines of a return with their products, for DsRecorrerDetalle and drDetalle.</summary>
    Private Shared Function SqlDetalle(ByVal codigo_Devolucion As Long) As String
        Return "SELECT D.CODDEVOLUCION, D.CODPRODUCTO, D.CANTIDADDEVUELTA, ISNULL(D.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " &
              "D.PRECIOBRUTO, D.PRECIONETO, D.IVA, D.[DESC], D.COSTOULTIMO, " &
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " &
              "P.CODIVA, P.CODLINEA AS CODLINEA, I.COHEFICIENTE AS COHEFICIENTE, " &
              "ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO " &
              "FROM DEVOLUCIONDETALLE D INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " &
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
              "INNER JOIN DEVOLUCION DD on DD.CODDEVOLUCION = D.CODDEVOLUCION " &
              "INNER JOIN CLIENTES CL on DD.CODCLIENTE = CL.CODCLIENTE " &
              "WHERE D.CODDEVOLUCION = " & codigo_Devolucion & " ORDER BY D.LINEANUMERO "
    End Function

    '---------------------------------- FUNCION PARA DEVOLVER TABLA DE PRODUCTO POR CODIGO ------------------------------------------
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()

        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, " &
              "COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE " &
              "FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA " &
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " &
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

    '----------------------------------- FUNCION PARA RECORRER NOMBRE DE LA PRIORIDAD ----------------------------------------------
    Public Function OrdenPrioridad(ByVal campo_Cod As String,
                                  ByVal campo_Num As String,
                                  ByVal campo_Des As String,
                                  ByVal nombre_tabla As String,
                                  ByVal valor_empresa As Long) As DataTable

        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()

        sql = ""
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & " , " &
              "RTRIM(" & campo_Des & ") AS  " & campo_Des & "  " &
              "FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)

        Catch ex As Exception

        Finally

            ser.Cerrar(sqlc)

        End Try

        Return dtPrioridad

    End Function


    Public Function drfacpag(ByVal codigo_Devolucion As Long) As SqlDataReader
        Return Nothing
    End Function

    '--------------------------------- FUNCION PARA DEVOLVER LA CANTIDAD DEVUELTA --------------------------------------------------
    Public Function cantidad_devuelta(ByVal codVenta As Long,
                                      ByVal codproducto As Long) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT SUM(DD.CANTIDADDEVUELTA) AS CANTIDADDEVUELTA FROM DEVOLUCION D " &
              "INNER JOIN DEVOLUCIONDETALLE DD ON D.CODDEVOLUCION = DD.CODDEVOLUCION " &
              "WHERE D.CODVENTA = " & codVenta & " AND DD.CODPRODUCTO = " & codproducto & " " &
              "AND D.ESTADO = 0"

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            If dr.HasRows Then

                While dr.Read

                    Return dr("CANTIDADDEVUELTA")

                End While

            End If

        Catch ex As Exception


        Finally

            dr.Close()
            ser.Cerrar(sqlc)

        End Try

        Return 0

    End Function

    '-------------------------------------- FUNCION PARA DEVOLVER EL SALDO DE UNA FACTURA --------------------------------------------
    Public Function SaldoFactura(ByVal codigo As Long) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT SUM(FA.SALDOCUOTA * V.COTIZACION1) AS SALDOFACTURA " &
                " FROM FACTURACOBRAR FA INNER JOIN VENTAS V ON FA.CODVENTA = V.CODVENTA " &
                " WHERE FA.SALDOCUOTA <> 0 " &
                " AND FA.CODVENTA = " & codigo

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            While dr.Read

                Return dr("SALDOFACTURA")

            End While

        Catch ex As Exception

            Return 0

        Finally

            dr.Close()
            ser.Cerrar(sqlc)

        End Try

        Return 0

    End Function

    '-------------------------------------- FUNCION PARA DEVOLVER EL SALDO DE UN CLIENTE -------------------------------------------------------
    Public Function SaldoCliente(ByVal codCliente As Long, ByVal hastaFecha As String) As Decimal

        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT ISNULL((SELECT SUM(P.SALDOPAGARE * P.COTIZACION1) AS SALDOPAGARE " &
                " FROM PAGARE P " &
                " WHERE P.CODCLIENTE = " & codCliente & " AND P.FECHAVCTO <= '" & hastaFecha & "'), 0) " &
                " + " &
                " ISNULL((SELECT SUM(FC.SALDOCUOTA * V.COTIZACION1) AS SALDOFACTURA " &
                " FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " &
                " WHERE SALDOCUOTA > 0 " &
                " AND V.CODCLIENTE = " & codCliente & " AND FC.FECHAVCTO <= '" & hastaFecha & "'), 0) " &
                " AS SALDOCLIENTE "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            While dr.Read

                Return dr("SALDOCLIENTE")

            End While

            Return 0

        Catch ex As Exception

            MsgBox(ex.ToString)

        Finally

            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)

        End Try

        Return 0


    End Function

    '--------------------------------------- FUNCION PARA INSERTAR REMISIONES DE CLIENTE ----------------------------------------------
    Public Function insertarRemision(ByVal codigo_moneda As Long,
                             ByVal codigo_usuario As Long,
                             ByVal codigo_empresa As Long,
                             ByVal codigo_sucursal As Integer,
                             ByVal codigo_cliente As Long,
                             ByVal codigo_comprobante As Integer,
                             ByVal numero_REMISIONCLIENTE As String,
                             ByVal fecha_Devolucion As DateTime,
                             ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String,
                             ByVal total_exenta As String,
                             ByVal total_gravada As String,
                             ByVal total_iva As String,
                             ByVal total_Devolucion As String,
                             ByVal total_descuento As String,
                             ByVal codventas As String,
                             ByVal porcendescuento As String,
                             ByVal detalles As DataTable,
                             ByVal codigo_ip As String,
                             ByVal codvendedor As Long,
                             ByVal numerodevolucion As String,
                             ByVal timbrado As String,
                             ByVal observacion As String,
                             ByVal Direccion As String,
                             ByVal kmsRecorridos As String,
                             ByVal codCiudadDestino As String,
                             ByVal codVehiculo As String,
                             ByVal codresponsablecosto As String,
                             ByVal codresponsableremision As String,
                             ByVal codcondicionnegociacion As String,
                             ByVal codmotivoremision As String) As Long


        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarDevoluciones")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim cod_Devolucion As Long

        'SI SE SELECCIONA ALGUNA VENTA ASOCIADA SE INGRESA EL CODIGO CASO CONTRARIO SE COLOCARA NULL 
        If codventas = 0 Then
            codventas = "Null"
        End If

        Dim precioBruto As String
        Dim precioNeto As String
        Dim precioLista As String
        Dim ultimoCosto As String
        Dim costoPromedio As String
        Dim cantidad As String
        Dim poriva As String
        Dim pordesc As String
        Dim porcen As String
        Dim ii As Integer

        'VARIABLES PARA ASIGNAR EL VALOR DE ESTADO CUANDO VA ACTUALIZAR EL STOCK

        Dim estado As Int32
        estado = 0

        Try

            sql = ""
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE VARCHAR(20), @NUMORDEN VARCHAR(20), @CODIGO AS NUMERIC(18) " &
                  "SET @CODIGO = (SELECT ISNULL(MAX(CODREMISIONCLIENTE), 0) + 1 FROM REMISIONCLIENTE) " &
                  "SET  @CONDICION = 10 " &
                  "/*SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D " &
                  "WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " " &
                  "AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigo_comprobante & ") */ " &
                  "SET @NUMORDEN = @NUMERO " &
                  "WHILE @CONDICION = 10 " &
                  "BEGIN " &
                  "SELECT @EXISTE=ISNULL(MAX(CODREMISIONCLIENTE),0) FROM REMISIONCLIENTE " &
                  "WHERE NUMREMISIONCLIENTE = @NUMORDEN AND CODCOMPROBANTE = " & codigo_comprobante & " " &
                  "IF @EXISTE = 0 " &
                  "BEGIN " &
                  "SET @NUMEROCOMPROBANTE = @NUMORDEN " &
                  "SET @CONDICION=20 " &
                  "END " &
                  "ELSE " &
                  "BEGIN " &
                  "SET @NUMORDEN = @NUMORDEN + 1 " &
                  "END " &
                  "END " &
                  "INSERT INTO REMISIONCLIENTE(CODREMISIONCLIENTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " &
                  "CODCLIENTE, CODCOMPROBANTE, NUMREMISIONCLIENTE, FECHADEVOLUCION, " &
                  "CODVENTA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, " &
                  "TOTALDEVOLUCION, TOTALDESCUENTO, PORCENTAJEDESCUENTO, FECGRA, " &
                  "CODVENDEDOR, ESTADO, TIMBRADO, OBSERVACION, IMPUTAIVA, IMPUTAIRE, IMPUTAIRP_RSP, NOIMPUTA,DIRECCION,KM_RECORRIDOS, CODCIUDADFE, CODVEHICULO, CODRESPONSABLECOSTO,CODRESPONSABLEREMISION,CODCONDICIONNEGOCIACION, CODMOTIVOREMISION) " &
                  "VALUES (@CODIGO, " & codigo_moneda & ", " & codigo_usuario & ", " &
                  codigo_empresa & ", " & codigo_sucursal & ", " &
                  codigo_cliente & ", " & codigo_comprobante & ", @NUMEROCOMPROBANTE, @FECHA, " &
                  codventas & ", " & cotizacion1 & ", " & cotizacion2 & ", " &
                  total_exenta & ", " & total_gravada & ", " &
                  total_iva & ", " & total_Devolucion & ", " &
                  total_descuento & ", " & porcendescuento & ",GETDATE(), " &
                  codvendedor & ", " & estado & ", @TIMBRADO, @OBSERVACION,'','','','',@DIRECCION, @KMS," & codCiudadDestino & "," & codVehiculo & ", " & codresponsablecosto & ", " & codresponsableremision & ", " & codcondicionnegociacion & "," & codmotivoremision & ")" &
                  "UPDATE DETPC SET ULTIMO =  " & numerodevolucion & " WHERE IP = @IP " &
                  "AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & " " &
                  "SELECT @CODIGO AS CODIGO "

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@DIRECCION", If(Direccion, ""))
            cmd.Parameters.AddWithValue("@NUMERO", If(numero_REMISIONCLIENTE, ""))
            cmd.Parameters.AddWithValue("@FECHA", fecha_Devolucion)
            cmd.Parameters.AddWithValue("@TIMBRADO", If(timbrado, ""))
            cmd.Parameters.AddWithValue("@KMS", If(kmsRecorridos, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            If dr.HasRows Then
                dr.Read()
                cod_Devolucion = dr("CODIGO") 'Almaceno el código generado anteriormente
                dr.Close()
            End If
            cmd.Parameters.Clear()

            Dim numdevolucion As String
            numdevolucion = numero_REMISIONCLIENTE

            sql = ""


            'GUARDA LOS DETALLES EN LA TABLA REMISIONCLIENTEDETALLE
            For ii = 0 To Detalles.Rows.Count - 1

                cantidad = Detalles.Rows(ii)("cantidad")
                cantidad = cantidad.Replace(".", "") 'Para puntos decimales
                cantidad = cantidad.Replace(",", ".") ' Para punto decimales 

                '-------------- PRECIO BRUTO -------------
                precioBruto = Detalles.Rows(ii)("precioventabruto")
                precioBruto = precioBruto.Replace(".", "") 'Para puntos decimales
                precioBruto = precioBruto.Replace(",", ".") ' Para punto decimales 

                '-------------- PRECIO NETO --------------
                precioNeto = Detalles.Rows(ii)("precioventaneto")
                precioNeto = precioNeto.Replace(".", "") 'Para puntos decimales
                precioNeto = precioNeto.Replace(",", ".") ' Para punto decimales 

                '-------------- PRECIO LISTA -----------------
                precioLista = Detalles.Rows(ii)("precioventalista")
                precioLista = precioLista.Replace(".", "") 'Para puntos decimales
                precioLista = precioLista.Replace(",", ".") ' Para punto decimales 

                '-------------- COSTO PROMEDIO -----------------
                costoPromedio = Detalles.Rows(ii)("costopromedio")
                costoPromedio = costoPromedio.Replace(".", "") 'Para puntos decimales
                costoPromedio = costoPromedio.Replace(",", ".") ' Para punto decimales 

                '-------------- ULTIMO COSTO -----------------
                ultimoCosto = Detalles.Rows(ii)("ultimocosto")
                ultimoCosto = ultimoCosto.Replace(".", "") 'Para puntos decimales
                ultimoCosto = ultimoCosto.Replace(",", ".") ' Para punto decimales 

                poriva = Detalles.Rows(ii)("poriva")
                poriva = poriva.Replace(".", "") 'Para puntos decimales
                poriva = poriva.Replace(",", ".") ' Para punto decimales 

                pordesc = Detalles.Rows(ii)("pordesc")
                pordesc = pordesc.Replace(".", "") 'Para puntos decimales
                pordesc = pordesc.Replace(",", ".") ' Para punto decimales 

                porcen = Detalles.Rows(ii)("porcencomi")
                porcen = porcen.Replace(".", "") 'Para puntos decimales
                porcen = porcen.Replace(",", ".") ' Para punto decimales 

                sql = ""
                sql = "DECLARE @CODPRODUCTO NUMERIC(18), @CODSUCURSAL NUMERIC(18) " & vbCrLf
                sql = sql & "INSERT INTO REMISIONCLIENTEDETALLE(CODPRODUCTO, CODREMISIONCLIENTE, " &
                        "CANTIDADREMITIDA , PRECIOBRUTO, PRECIONETO, COSTOPROMEDIO, COSTOULTIMO, " &
                        "IVA, [DESC], LINEANUMERO) " &
                        "VALUES (" & Detalles.Rows(ii)("Codproducto") & ", " & cod_Devolucion & ", " &
                        cantidad & ", " & precioBruto &
                        ", " & precioNeto & ", " & costoPromedio & ", " &
                        ultimoCosto & ", " & poriva &
                        ", " & pordesc & ", " & ii + 0 & ") " & vbCrLf &
                        "SET @CODPRODUCTO = " & Detalles.Rows(ii)("CodProducto") & " " & vbCrLf &
                        "SET @CODSUCURSAL = " & codigo_sucursal & " " & vbCrLf &
                        "/*IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " &
                        "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) */" & vbCrLf &
                        "/* BEGIN " &
                        "  UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " " &
                        "   WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " &
                        "END " & vbCrLf &
                        "ELSE " &
                        "BEGIN " &
                        "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD, " &
                        "   STOCKINICIAL,ULTIMOINVENTARIO,FECGRA) " &
                        "   VALUES(@CODPRODUCTO,@CODSUCURSAL," & cantidad & ", 0, '" & fecha_Devolucion & "', GETDATE()) " &
                        "END */" & vbCrLf

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            '--------------------------------------- AUDITORIA -------------------------------------------------------

            auditoria.InsertarMovimiento("REMISIONCLIENTE", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codigo_empresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codigo_comprobante, codigo_empresa) & " ",
                                        numero_REMISIONCLIENTE & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codigo_moneda, codigo_empresa),
                                        cotizacion1, cotizacion2, fecha_Devolucion,
                                        Now.ToShortDateString, "", total_Devolucion, Detalles.Rows.Count,
                                        1, 0, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return cod_Devolucion

        Catch ex As Exception

            MsgBox(ex.ToString)

            myTrans.Rollback("InsertarDevoluciones")

            Return 0

        Finally

            sqlc.Close()
            ser.Cerrar(sqlc)

        End Try

    End Function

    '----------------------------------- FUNCION PARA ANULAR DEVOLUCIONES POR COMPROBANTE -------------------------------------------------------
    Public Function anular(ByVal cod_Devolucion As Long,
                           ByVal codigo_sucursal As Long,
                           ByVal detalles As DataTable,
                           ByVal codcomprobante As Long,
                           ByVal codempresa As Long,
                           ByVal numero As String,
                           ByVal codmoneda As Long,
                           ByVal cotizacion1 As String,
                           ByVal cotizacion2 As String,
                           ByVal fecha As String,
                           ByVal importes As String,
                           ByVal codusuario As Long) As Boolean

        Dim myTrans As SqlTransaction
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularDevolucion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim i As Integer
        Dim cantidad As String

        'ACTUALIZA LA DEVOLUCION SI ESTADO = 1 ANULADA

        Try

            '------------------------ ANULAR COBRANZA ASOCIADA ----------------------------------------------
            Dim codcobranza As Long = funcion.Maximo("CODCOBRANZA", "COBRANZAS WHERE CODCOMPROBANTE = " &
                                                 codcomprobante & " AND NUMCOMPROBANTE = '" & numero & "' ")
            If codcobranza > 0 Then

                Dim codVenta As Long = funcion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODDEVOLUCION",
                                                         cod_Devolucion, codempresa)
                Dim modalidadpago As Long = funcion.Validar_Tabla("MODALIDADPAGO", "VENTAS", "CODVENTA",
                                                                  codVenta, codempresa)
                If modalidadpago = 1 Then

                    Dim dr As SqlDataReader
                    Dim saldo1 As Decimal = importes
                    Dim saldo2 As Decimal
                    Dim saldo3 As Decimal

                    dr = ZalroRex.Debitos_AnularDevolucion(codVenta, codempresa, codcobranza)
                    Try
                    While dr.Read() And saldo1 > 0

                        saldo3 = dr("IMPORTECUOTA")

                        sql = ""
                        If saldo1 < saldo3 Then
                            saldo2 = saldo1
                            saldo1 = 0
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = SALDOCUOTA + " & saldo2.ToString.Replace(",", ".") & " WHERE " &
                                    "CODNUMEROCUOTA = " & dr("CODNUMEROCUOTA") & " AND " &
                                    "CODVENTA = " & codVenta & " AND " &
                                    "CODEMPRESA = " & codempresa

                        Else
                            saldo2 = saldo3
                            saldo1 = saldo1 - saldo3
                            sql = "UPDATE FACTURACOBRAR SET SALDOCUOTA = " & saldo2.ToString.Replace(",", ".") & " WHERE " &
                                    "CODNUMEROCUOTA = " & dr("CODNUMEROCUOTA") & " AND " &
                                    "CODVENTA = " & codVenta & " AND " &
                                    "CODEMPRESA = " & codempresa

                        End If

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    End While
                    Finally
                        dr.Close()
                    End Try

                End If

                'ELIMINAR LOS REGISTROS AFECTADOS DE LAS TABLAS NOTACREDITO, FACTURAAFECTADA Y COBRANZAS

                sql = ""
                sql = "DELETE FROM NOTACREDITO WHERE CODCOBRANZA = " & codcobranza & " " & vbCrLf
                sql = sql & "DELETE FROM FACTURAAFECTADA WHERE CODCOBRANZA = " & codcobranza & " AND CODVENTA = " & codVenta & " AND CODEMPRESA = " & codempresa & " " & vbCrLf
                sql = sql & "DELETE FROM COBRANZAS WHERE CODCOBRANZA = " & codcobranza & " AND CODEMPRESA = " & codempresa
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If

            '------------------------ ACTUALIZAR STOCK ----------------------------------------------
            sql = ""
            For i = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(i)("cantidad")
                cantidad = cantidad.Replace(".", "") 'Para puntos decimales
                cantidad = cantidad.Replace(",", ".") ' Para punto decimales 

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad &
                      " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " &
                      detalles.Rows(i)("Codproducto") & "" &
                      "AND isnull((SELECT ACTUALIZARSTOCK FROM PRODUCTOS WHERE CODPRODUCTO = " & detalles.Rows(i)("Codproducto") & " ),0) = 1 " & vbCrLf
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            '------------------------ ANULAR DEVOLUCIONES ------------------------------------------
            sql = ""
            sql = "UPDATE DEVOLUCION SET ESTADO = 1 WHERE CODDEVOLUCION = " & cod_Devolucion & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '---------------------- AUDITORIA ------------------------------------------------------
            auditoria.InsertarMovimiento("Devolución", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codempresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codcomprobante, codempresa) & " ANULACIÓN DE DEVOLUCIÓN. ",
                                        numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codmoneda, codempresa),
                                        cotizacion1, cotizacion2, fecha,
                                        Now.ToShortDateString, "ANULACIÓN DE DEVOLUCIÓN DEL NÚMERO : " & numero, importes, detalles.Rows.Count,
                                        0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("AnularDevolucion")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function

    Public Function anularREME(ByVal cod_REMISION As Long,
                           ByVal codigo_sucursal As Long,
                           ByVal detalles As DataTable,
                           ByVal codcomprobante As Long,
                           ByVal codempresa As Long,
                           ByVal numero As String,
                           ByVal codmoneda As Long,
                           ByVal cotizacion1 As String,
                           ByVal cotizacion2 As String,
                           ByVal fecha As String,
                           ByVal importes As String,
                           ByVal codusuario As Long) As Boolean

        ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularREMISION")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim i As Integer
        Dim cantidad As String

        Dim codcobranza As Long
        Dim codVenta As Long
        Dim modalidadpago As Long

        Try

            sql = ""
            sql = "UPDATE REMISIONCLIENTE SET ESTADO = 1 WHERE CODREMISIONCLIENTE = " & cod_REMISION & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '---------------------- AUDITORIA ------------------------------------------------------
            auditoria.InsertarMovimiento("REMISION", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                        codigo_sucursal, codempresa),
                    funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                      codcomprobante, codempresa) & " ANULACIÓN DE REMISION. ",
                                        numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
                                                                                      codmoneda, codempresa),
                                        cotizacion1, cotizacion2, fecha,
                                        Now.ToShortDateString, "ANULACIÓN DE REMISION DEL NÚMERO : " & numero, importes, detalles.Rows.Count,
                                        0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True

        Catch ex As Exception

            Try
                myTrans.Rollback("AnularREMISION")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            Return False

        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function

    '----------------------------------- FUNCION PARA RECORRER DESCRIPCION ---------------------------------------------------
    Public Function DsRecorrerDescripcionA(ByVal codigo_de_busqueda As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        Try

            sql = ""
            sql = "SELECT D.CODDEVOLUCION, D.CODCLIENTE, D.CODMONEDA, D.CODCOMPROBANTE, D.CODSUCURSAL, " &
                  "CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, DD.CODPRODUCTO AS CODPRODUCTO, " &
                  "D.TOTALEXENTA, D.TOTALGRAVADA, D.TOTALIVA, D.TOTALDESCUENTO, D.TOTALDEVOLUCION, " &
                  "D.COTIZACION1, D.COTIZACION2, D.NUMDEVOLUCION, CONVERT(VARCHAR(10), D.FECGRA, 103) AS FECGRA, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " &
                  "(RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
                  "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
                  "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
                  "RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(D.CODVENTA,0) AS CODVENTA, " &
                  "D.ESTADO, D.CODVENDEDOR, RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, DD.CANTIDADDEVUELTA AS CANTIDAD, " &
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(V.NUMVENTA) AS NUMVENTA FROM VENTAS V" &
                  " WHERE V.CODVENTA = D.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " &
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.CODCOMPROBANTE) AS CODCOMPROBANTEVENTA FROM " &
                  "TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND " &
                  "V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS CODCOMPROBANTEVENTA, " &
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTEVENTA FROM " &
                  "TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND " &
                  "V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS " &
                  "NUMCOMPROBANTEVENTA, ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTEVENTA " &
                  "FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = D.CODVENTA AND " &
                  "V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS " &
                  "DESCOMPROBANTEVENTA " &
                  "FROM DEVOLUCION D, CLIENTES CL, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VN, " &
                  "DEVOLUCIONDETALLE DD " &
                  "WHERE D.CODDEVOLUCION = " & codigo_de_busqueda & " AND D.CODCLIENTE = CL.CODCLIENTE  AND " &
                  "D.CODMONEDA = M.CODMONEDA AND D.CODCOMPROBANTE = TC.CODCOMPROBANTE AND " &
                  "D.CODSUCURSAL = S.CODSUCURSAL AND D.CODVENDEDOR = VN.CODVENDEDOR AND " &
                  "D.CODDEVOLUCION = DD.CODDEVOLUCION "


            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception


        Finally

            sqlc.Close()
            ser.Cerrar(sqlc)

        End Try

        Return dtDescripcion

    End Function
    '----------------------------------- FUNCION PARA RECORRER DESCRIPCION ---------------------------------------------------
    Public Function DsRecorrerDescripcionAnularReme(ByVal codigo_de_busqueda As Long) As DataTable

        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        Try

            sql = ""
            sql = "SELECT R.CODREMISIONCLIENTE, R.CODCLIENTE, R.CODMONEDA, R.CODCOMPROBANTE, R.CODSUCURSAL, " &
                  "CONVERT(VARCHAR(10), R.FECHADEVOLUCION, 103) AS FECHADEVOLUCION, RD.CODPRODUCTO AS CODPRODUCTO, " &
                  "R.TOTALEXENTA, R.TOTALGRAVADA, R.TOTALIVA, R.TOTALDESCUENTO, R.TOTALDEVOLUCION, " &
                  "R.COTIZACION1, R.COTIZACION2, R.NUMREMISIONCLIENTE, CONVERT(VARCHAR(10), R.FECGRA, 103) AS FECGRA, RTRIM(CL.NUMCLIENTE) AS NUMCLIENTE, " &
                  "(RTRIM(CL.APELLIDO)+', ' + RTRIM(CL.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
                  "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
                  "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
                  "RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(R.CODVENTA,0) AS CODVENTA, " &
                  "R.ESTADO, R.CODVENDEDOR, RTRIM(VN.NUMVENDEDOR) AS NUMVENDEDOR, RD.CANTIDADREMITIDA AS CANTIDAD, " &
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(V.NUMVENTA) AS NUMVENTA FROM VENTAS V" &
                  " WHERE V.CODVENTA = R.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " &
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.CODCOMPROBANTE) AS CODCOMPROBANTEVENTA FROM " &
                  "TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = R.CODVENTA AND " &
                  "V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS CODCOMPROBANTEVENTA, " &
                  "ISNULL(RTRIM(CAST((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTEVENTA FROM " &
                  "TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = R.CODVENTA AND " &
                  "V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS " &
                  "NUMCOMPROBANTEVENTA, ISNULL(RTRIM(CAST((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTEVENTA " &
                  "FROM TIPOCOMPROBANTE T, VENTAS V WHERE V.CODVENTA = R.CODVENTA AND " &
                  "V.CODCOMPROBANTE = T.CODCOMPROBANTE) AS VARCHAR(40))),'') AS " &
                  "DESCOMPROBANTEVENTA " &
                  "FROM REMISIONCLIENTE R, CLIENTES CL, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, VENDEDOR VN, " &
                  "REMISIONCLIENTEDETALLE RD " &
                  "WHERE R.CODREMISIONCLIENTE = " & codigo_de_busqueda & " AND R.CODCLIENTE = CL.CODCLIENTE  AND " &
                  "R.CODMONEDA = M.CODMONEDA AND R.CODCOMPROBANTE = TC.CODCOMPROBANTE AND " &
                  "R.CODSUCURSAL = S.CODSUCURSAL AND R.CODVENDEDOR = VN.CODVENDEDOR AND " &
                  "R.CODREMISIONCLIENTE = RD.CODREMISIONCLIENTE "


            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception


        Finally

            sqlc.Close()
            ser.Cerrar(sqlc)

        End Try

        Return dtDescripcion

    End Function


    Private cmd As New SqlClient.SqlCommand
    Private sqlc As New SqlClient.SqlConnection
End Class
