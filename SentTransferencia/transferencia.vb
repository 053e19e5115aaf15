Option Strict Off
Imports System.Data.SqlClient
Imports BD
Imports Funcion.Funcion
Imports Funcion.Cadenas
Public Class transferencia
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim dt As DataTable
    Dim dtDetalle As DataTable
    Dim dtCodigo As New DataTable
    Dim da As SqlDataAdapter
    Dim da2 As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim auditoria As New SentAuditoria.Auditoria
    Dim strFecha As String
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date

    Dim cantidad As Decimal
    Dim costo As Decimal
    Dim costopromedio As Decimal
    Sub New()
        ser = New ABD
        dtCodigo = New DataTable("CODIGO")
        cmd = New SqlCommand
        cnn = New SqlConnection
    End Sub

    Function insertar2(ByVal codtransferencia As Long, _
                 ByVal codigo_moneda As Long, _
                 ByVal codigo_usuario As Long, _
                 ByVal codigo_empresa As Long, _
                 ByVal sucursalorigen As Integer, _
                 ByVal sucursaldestino As Integer, _
                 ByVal codigo_comprobante As Integer, _
                 ByVal numero_transferencia As String, _
                 ByVal fecha_transferencia As Date, _
                 ByVal cotizacion1 As String, _
                 ByVal cotizacion2 As String, _
                 ByVal totalcosto As String, _
                 ByVal detalles As DataTable, _
                 ByVal codigo_ip As String, _
                 ByVal codigo_sucursal As Integer, _
                 ByVal CodOrden As String, _
                 ByVal CODCHOFER As String) As Long
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        codtransferencia = max.MaximoMas1("CODtransferencia", "tranferencia", cnn)
        costo_promedio = 0
        If codtransferencia = 0 Then
            codtransferencia = 1
        End If
        b = Date.Parse(Now, formato)
        strFecha = b
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim cant As Integer
        Dim cantidadTexto As String
        Dim i As Integer
        Dim codV As String

        Try
            If CodOrden = "" Then : CodOrden = "NULL" : End If
            If CODCHOFER = "" Then : CODCHOFER = "NULL" : End If
            '**INSERTO LA CABECERA DE TRANFERENCIA
            sql = ""
            sql = "INSERT INTO " & _
                "tranferencia" & _
            "(" & _
                "CODtransferencia, " & _
                "CODMONEDA, " & _
                "CODUSUARIO, " & _
                "CODEMPRESA, " & _
                "CODSUCURSAL, " & _
                "SUCURSALDESTINO, " & _
                "CODCOMPROBANTE, " & _
                "NUMtransferencia, " & _
                "FECHAtransferencia, " & _
                "COTIZACION1, " & _
                "COTIZACION2, " & _
                "FECGRA, " & _
                "CODCHOFER" & _
            ")  " & _
            "VALUES (" & codtransferencia & ", " & _
                    "" & codigo_moneda & ", " & _
                    "" & codigo_usuario & ", " & _
                    "" & codigo_empresa & ", " & _
                    "" & sucursalorigen & ", " & _
                    "" & sucursaldestino & ", " & _
                    "" & codigo_comprobante & ", " & _
                    "@NUMTRANSFERENCIA, " & _
                    "'" & fecha_transferencia & "', " & _
                "@COTIZACION1, @COTIZACION2, '" & strFecha & "', @CODCHOFER) " & _
            "UPDATE DETPC SET ULTIMO = @NUMTRANSFERENCIA " & _
            "WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMTRANSFERENCIA", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorSql(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorSql(cotizacion2))
            cmd.Parameters.AddWithValue("@CODCHOFER", ValorSql(CODCHOFER))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            '************************************

            '**INSERTO EN EL DETALLE *********
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costo = detalles.Rows(i).Item("Costo")
                sql = ""

                sql = "INSERT INTO TRANSFERENCIASDETALLE" & _
                "(" & _
                    "CODPRODUCTO, " & _
                    "CODtransferencia, " & _
                    "CANTIDADTRANFERENCIA, " & _
                    "COSTOPROMEDIO, " & _
                    "COSTOULTIMO" & _
                ") " & _
                "VALUES (" & _
                detalles.Rows(i).Item("Codproducto") & ", " & _
                "" & codtransferencia & ", " & _
                "" & "'" & Reemplazar(cantidad, ",", ".") & "', " & _
                "" & "'" & Reemplazar(costopromedio, ",", ".") & "', " & _
                "" & "'" & Reemplazar(costo, ",", ".") & "') "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codV = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", " CODPRODUCTO IN (SELECT CODPRODUCTO FROM ORDENTRANSFERDETALLE WHERE CODORDENTRANSFER = " & CodOrden & ") AND CODPRODUCTO", detalles.Rows(i).Item("Codproducto"), codigo_empresa, True)
                If codV <> "" Then
                    If detalles.Rows(i).Item("Codproducto") = codV Then
                        sql = ""
                        sql = " INSERT INTO ORDENESTRANFERENCIAS(CODPRODUCTO, CODTRANSFERENCIA, CANTIDAD, " & _
                        " CODORDENTRANSFER) " & _
                        " VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codtransferencia & ", " & " '" & Reemplazar(cantidad, ",", ".") & "', " & " " & CodOrden & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                End If

            Next
            '*********************************

            For i = 0 To detalles.Rows.Count - 1
                '***CONSULTAMOS AL MENOS PARA SABER SI EXISTE EL REGISTRO*****
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursalorigen & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                cant = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        cant = 0
                    Else
                        cant = 1
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
                '**************************************************************
                'Modifica la cantidad en el stock de  PRODUCTOSUCURSAL  
                cantidadTexto = detalles.Rows(i).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                If cant = 0 Then
                    Dim SIGNO As String = "-"
                    sql = ""
                    sql = "INSERT INTO " & _
                        "PRODUCTOSUCURSAL" & _
                     "(" & _
                          "CODPRODUCTO, " & _
                          "CODSUCURSAL, " & _
                          "CANTIDAD, " & _
                          "STOCKINICIAL, " & _
                          "ULTIMOINVENTARIO, " & _
                          "FECGRA" & _
                        ") VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & sucursalorigen & "," & cantidadTexto & " *-1, 0,  " & _
                             "'" & fecha_transferencia & "', " & _
                                    "'" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadTexto & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '******************************************************************************************
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursaldestino & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                cant = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        cant = 0
                    Else
                        cant = 1
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
                cantidadTexto = detalles.Rows(i).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                If cant = 0 Then
                    sql = ""
                    sql = "INSERT INTO " & _
                        "PRODUCTOSUCURSAL" & _
                     "(" & _
                          "CODPRODUCTO, " & _
                          "CODSUCURSAL, " & _
                          "CANTIDAD, " & _
                          "STOCKINICIAL, " & _
                          "ULTIMOINVENTARIO, " & _
                          "FECGRA" & _
                        ") VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & sucursaldestino & "," & cantidadTexto & " , 0, '" & _
                        fecha_transferencia & "', " & _
                              "'" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadTexto & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '*************************************************************************
            Next

            '**EJECUTO LAS OPERACIONES A LAS TABLAS*****
            myTrans.Commit()
            Return codtransferencia
            '*******************************************
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobantetransferencia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Function GenerarRemisionElectronica(ByVal codTransferencia As Long,
                                    ByVal ipMakina2 As String,
                                    ByVal ptoExpedicion As String,
                                    ByVal establecimiento As String,
                                    ByVal codigo_comprobante As Integer,
                                    ByVal codigo_empresa As Integer,
                                    ByVal codigo_sucursal As Integer,
                                    ByVal codigo_usuario As Integer) As Long

        Dim myTrans As SqlTransaction = Nothing
        Dim cnn As SqlConnection = Nothing
        Try
            Dim ser As ABD = New ABD
            cnn = ser.Abrir()
            Dim cmd As SqlCommand = New SqlCommand
            myTrans = cnn.BeginTransaction("GenerarRemision")
            cmd.Transaction = myTrans
            cmd.Connection = cnn
            cmd.CommandText = "EXEC [exec_REMISIONDE] '" & codigo_sucursal &
                                            "' ,@IP,@PTOEXPEDICION," &
                                             codTransferencia & "," &
                                             codigo_usuario & " , '" &
                                             codigo_empresa & "',@ESTABLECIMIENTO, '" &
                                             codigo_comprobante & "'"
            cmd.Parameters.AddWithValue("@IP", If(ipMakina2, ""))
            cmd.Parameters.AddWithValue("@PTOEXPEDICION", If(ptoExpedicion, ""))
            cmd.Parameters.AddWithValue("@ESTABLECIMIENTO", If(establecimiento, ""))
            cmd.ExecuteNonQuery()
            cmd.Transaction.Commit()
            Return codTransferencia
        Catch ex As Exception
            Try
                myTrans.Rollback("GenerarRemision")
            Catch ex2 As Exception
            End Try
            MsgBox(ex.Message +
                " Datos:  " & vbNewLine &
                "codTransferencia =" & codTransferencia & "," & vbNewLine &
                "ptoExpedicion =" & ptoExpedicion & "," & vbNewLine &
                "establecimiento =" & establecimiento & "," & vbNewLine &
                "codigo_comprobante =" & codigo_comprobante & "," & vbNewLine &
                "codigo_sucursal =" & codigo_sucursal & "," & vbNewLine &
                "codigo_usuario =" & codigo_usuario & "," & vbNewLine &
                "codigo_empresa =" & codigo_empresa, vbInformation)
            Return 0
        Finally
            Try
                cnn.Close()
            Catch ex As Exception
            End Try
        End Try
    End Function

    Function insertar(ByVal codtransferencia As Long,
                 ByVal codigo_moneda As Long,
                 ByVal codigo_usuario As Long,
                 ByVal codigo_empresa As Long,
                 ByVal sucursalorigen As Integer,
                 ByVal sucursaldestino As Integer,
                 ByVal codigo_comprobante As Integer,
                 ByVal numero_transferencia As String,
                 ByVal fecha_transferencia As Date,
                 ByVal fecha_termino As Date,
                 ByVal cotizacion1 As String,
                 ByVal cotizacion2 As String,
                 ByVal totalcosto As String,
                 ByVal detalles As DataTable,
                 ByVal codigo_ip As String,
                 ByVal codigo_sucursal As Integer,
                 ByVal CodOrden As String,
                 ByVal CODCHOFER As String,
                 ByVal nroFactFlete As String,
                 ByVal kmsRecorridos As String,
                  ByVal precioFlete As String,
                 ByVal ivaFlete As String,
                 ByVal codVehiculo As String,
                 ByVal observacion As String) As Long
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        codtransferencia = max.MaximoMas1("CODtransferencia", "tranferencia", cnn)
        costo_promedio = 0
        If codtransferencia = 0 Then
            codtransferencia = 1
        End If
        b = Date.Parse(Now, formato)
        strFecha = b
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim cant As Integer
        Dim cantidadTexto As String
        Dim i As Integer
        Dim codV As String

        Try
            Dim version As String = sentFuncion.Descripcion_Tabla("VERSION", "SISTEMAS", "CODSISTEMAS", "2", codigo_empresa, True)

            If CodOrden = "" Then : CodOrden = "NULL" : End If
            If CODCHOFER = "" Then : CODCHOFER = "NULL" : End If
            If codVehiculo = "" Or codVehiculo = "0" Then : codVehiculo = "NULL" : End If
            If nroFactFlete = "" Or nroFactFlete = "0" Then : nroFactFlete = "NULL" : End If
            If kmsRecorridos = "" Or kmsRecorridos = "0" Then : kmsRecorridos = "NULL" : Else : kmsRecorridos = kmsRecorridos.Replace(",", ".") : End If
            If precioFlete = "" Or precioFlete = "0" Then : precioFlete = "NULL" : Else : precioFlete = precioFlete.Replace(",", ".") : End If
            If ivaFlete = "" Or ivaFlete = "0" Then : ivaFlete = "NULL" : Else : ivaFlete = ivaFlete.Replace(",", ".") : End If
            '**INSERTO LA CABECERA DE TRANFERENCIA
            sql = ""
            sql = "INSERT INTO " &
                "tranferencia" &
            "(" &
                "CODtransferencia, " &
                "CODMONEDA, " &
                "CODUSUARIO, " &
                "CODEMPRESA, " &
                "CODSUCURSAL, " &
                "SUCURSALDESTINO, " &
                "CODCOMPROBANTE, " &
                "NUMtransferencia, " &
                "FECHAtransferencia, " &
                "FECHATERMINO, " &
                "COTIZACION1, " &
                "COTIZACION2, " &
                "FECGRA, " &
                "CODCHOFER, " &
                "NROFACTFLETE, " &
                "KMSRECORRIDOS, " &
                "PRECIOFLETE, " &
                "IVAFLETE," &
                "CODVEHICULO," &
                "OBSERVACION, " &
                "VERSION" &
            ")  " &
            "VALUES (" & codtransferencia & ", " &
                    "" & codigo_moneda & ", " &
                    "" & codigo_usuario & ", " &
                    "" & codigo_empresa & ", " &
                    "" & sucursalorigen & ", " &
                    "" & sucursaldestino & ", " &
                    "" & codigo_comprobante & ", " &
                    "@NUMTRANSFERENCIA, " &
                    "'" & fecha_transferencia & "','" &
                    "" & fecha_termino & "', " &
                "@COTIZACION1, @COTIZACION2, '" & strFecha & "', @CODCHOFER, @NROFACTFLETE, @KMSRECORRIDOS, @PRECIOFLETE, @IVAFLETE, @CODVEHICULO, @OBSERVACION,'" & version & "') " &
            "UPDATE DETPC SET ULTIMO = @NUMTRANSFERENCIA " &
            "WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMTRANSFERENCIA", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", ValorSql(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ValorSql(cotizacion2))
            cmd.Parameters.AddWithValue("@CODCHOFER", ValorSql(CODCHOFER))
            cmd.Parameters.AddWithValue("@NROFACTFLETE", ValorSql(nroFactFlete))
            cmd.Parameters.AddWithValue("@KMSRECORRIDOS", ValorSql(kmsRecorridos))
            cmd.Parameters.AddWithValue("@PRECIOFLETE", ValorSql(precioFlete))
            cmd.Parameters.AddWithValue("@IVAFLETE", ValorSql(ivaFlete))
            cmd.Parameters.AddWithValue("@CODVEHICULO", ValorSql(codVehiculo))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            '************************************

            '**INSERTO EN EL DETALLE *********
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costo = detalles.Rows(i).Item("Costo")
                sql = ""

                sql = "INSERT INTO TRANSFERENCIASDETALLE" &
                "(" &
                    "CODPRODUCTO, " &
                    "CODtransferencia, " &
                    "CANTIDADTRANFERENCIA, " &
                    "COSTOPROMEDIO, " &
                    "COSTOULTIMO" &
                ") " &
                "VALUES (" &
                detalles.Rows(i).Item("Codproducto") & ", " &
                "" & codtransferencia & ", " &
                "" & "'" & Reemplazar(cantidad, ",", ".") & "', " &
                "" & "'" & Reemplazar(costopromedio, ",", ".") & "', " &
                "" & "'" & Reemplazar(costo, ",", ".") & "') "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codV = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", " CODPRODUCTO IN (SELECT CODPRODUCTO FROM ORDENTRANSFERDETALLE WHERE CODORDENTRANSFER = " & CodOrden & ") AND CODPRODUCTO", detalles.Rows(i).Item("Codproducto"), codigo_empresa, True)
                If codV <> "" Then
                    If detalles.Rows(i).Item("Codproducto") = codV Then
                        sql = ""
                        sql = " INSERT INTO ORDENESTRANFERENCIAS(CODPRODUCTO, CODTRANSFERENCIA, CANTIDAD, " & _
                        " CODORDENTRANSFER) " & _
                        " VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & codtransferencia & ", " & " '" & Reemplazar(cantidad, ",", ".") & "', " & " " & CodOrden & ") "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                End If

            Next
            '*********************************

            For i = 0 To detalles.Rows.Count - 1
                '***CONSULTAMOS AL MENOS PARA SABER SI EXISTE EL REGISTRO*****
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursalorigen & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                cant = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        cant = 0
                    Else
                        cant = 1
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
                '**************************************************************
                'Modifica la cantidad en el stock de  PRODUCTOSUCURSAL  
                cantidadTexto = detalles.Rows(i).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                If cant = 0 Then
                    Dim SIGNO As String = "-"
                    sql = ""
                    sql = "INSERT INTO " &
                        "PRODUCTOSUCURSAL" &
                     "(" &
                          "CODPRODUCTO, " &
                          "CODSUCURSAL, " &
                          "CANTIDAD, " &
                          "STOCKINICIAL, " &
                          "ULTIMOINVENTARIO, " &
                          "FECGRA" &
                        ") VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & sucursalorigen & "," & cantidadTexto & " *-1, 0,  " &
                             "'" & fecha_transferencia & "', " &
                                    "'" & strFecha & "')"
                Else
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadTexto & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '******************************************************************************************
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursaldestino & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                cant = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        cant = 0
                    Else
                        cant = 1
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
                cantidadTexto = detalles.Rows(i).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                If cant = 0 Then
                    sql = ""
                    sql = "INSERT INTO " &
                        "PRODUCTOSUCURSAL" &
                     "(" &
                          "CODPRODUCTO, " &
                          "CODSUCURSAL, " &
                          "CANTIDAD, " &
                          "STOCKINICIAL, " &
                          "ULTIMOINVENTARIO, " &
                          "FECGRA" &
                        ") VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & sucursaldestino & "," & cantidadTexto & " , 0, '" &
                        fecha_transferencia & "', " &
                              "'" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadTexto & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '*************************************************************************
            Next

            '**EJECUTO LAS OPERACIONES A LAS TABLAS*****
            myTrans.Commit()
            Return codtransferencia
            '*******************************************
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("Comprobantetransferencia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Public Function insertarCheckeo(ByVal codtransferencia As Long, _
                 ByVal codigo_moneda As Long, _
                 ByVal codigo_usuario As Long, _
                 ByVal codigo_empresa As Long, _
                 ByVal sucursalorigen As Integer, _
                 ByVal sucursaldestino As Integer, _
                 ByVal codigo_comprobante As Integer, _
                 ByVal numero_transferencia As String, _
                 ByVal fecha_transferencia As Date, _
                 ByVal fecha_termino As Date, _
                 ByVal cotizacion1 As String, _
                 ByVal cotizacion2 As String, _
                 ByVal totalcosto As String, _
                 ByVal detalles As DataTable, _
                 ByVal codigo_ip As String, _
                 ByVal codigo_sucursal As Integer, _
                 ByVal CodOrden As String, _
                 ByVal CODCHOFER As String, _
                 ByVal nroFactFlete As String, _
                 ByVal kmsRecorridos As String, _
                  ByVal precioFlete As String, _
                 ByVal ivaFlete As String, _
                 ByVal codVehiculo As String) As Long
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        codtransferencia = max.MaximoMas1("CODtransferencia", "tranferencia", cnn)
        costo_promedio = 0
        If codtransferencia = 0 Then
            codtransferencia = 1
        End If
        b = Date.Parse(Now, formato)
        strFecha = b
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim i As Integer
        Try

            '**INSERTO EN EL DETALLE *********
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costo = detalles.Rows(i).Item("Costo")
                sql = ""

                sql = "INSERT INTO TRANSFERENCIASDETALLE" &
                "(" &
                    "CODPRODUCTO, " &
                    "CODtransferencia, " &
                    "CANTIDADTRANFERENCIA, " &
                    "COSTOPROMEDIO, " &
                    "COSTOULTIMO" &
                ") " &
                "VALUES (" &
                detalles.Rows(i).Item("Codproducto") & ", " &
                "" & codtransferencia & ", " &
                "" & "'" & Reemplazar(cantidad, ",", ".") & "', " &
                "" & "'" & Reemplazar(costopromedio, ",", ".") & "', " &
                "" & "'" & Reemplazar(costo, ",", ".") & "') "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next
            '************************************

            '**EJECUTO LAS OPERACIONES A LAS TABLAS*****
            myTrans.Commit()
            Return codtransferencia
            '*******************************************
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("Comprobantetransferencia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Function eliminar(ByVal cod_transferencia As Long, ByVal codigo_sucursal As Long, ByVal sucursaldestino As Long, ByVal detalles As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            Dim i As Integer
            Dim cantidad As String
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                '**SE MODIFICA EL STOCK DE LOS PRODUCTOS**
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '**************************************************************************
            Next
            sql = ""
            sql = "DELETE FROM ORDENESTRANFERENCIAS WHERE CODtransferencia = " & cod_transferencia & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DECLARE @CODREMISION AS NUMERIC(18,0) = (SELECT CODREMISION FROM REMISION WHERE   CODtransferencia = " & cod_transferencia & ") " & vbNewLine &
            "DELETE FROM REMISIONDE WHERE CODREMISION = @CODREMISION ;" &
            "DELETE FROM REMISIONDETALLE WHERE CODREMISION = @CODREMISION ;" &
            " DELETE FROM REMISION WHERE CODREMISION = @CODREMISION "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '**ELIMINAMOS EL DETALLE
            sql = ""
            sql = "DELETE FROM transferenciasdetalle WHERE CODtransferencia = " & cod_transferencia & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '**ELIMINAMOS LA CABECERA
            sql = ""
            sql = "DELETE FROM tranferencia WHERE codtransferencia = " & cod_transferencia & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '*******************************************************************
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobantetransferencia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Function eliminarRemision(ByVal cod_transferencia As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteRemision")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            sql = "DECLARE @CODREMISION AS NUMERIC(18,0) = (SELECT CODREMISION FROM REMISION WHERE   CODtransferencia = " & cod_transferencia & ") " & vbNewLine &
            "DELETE FROM REMISIONDE WHERE CODREMISION = @CODREMISION ;" &
            "DELETE FROM REMISIONDETALLE WHERE CODREMISION = @CODREMISION ;" &
            " DELETE FROM REMISION WHERE CODREMISION = @CODREMISION "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ComprobanteRemision")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Function Modificar(ByVal cod_transferencia As Long, _
                  ByVal codigo_moneda As Long, _
                  ByVal codigo_usuario As Long, _
                  ByVal codigo_empresa As Long, _
                  ByVal sucursalorigen As Integer, _
                  ByVal sucursaldestino As Integer, _
                  ByVal codigo_comprobante As Integer, _
                  ByVal numero_transferencia As String, _
                  ByVal fecha_transferencia As Date, _
                  ByVal cotizacion1 As String, _
                  ByVal cotizacion2 As String, _
                  ByVal totalcosto As String, _
                  ByVal detalles As DataTable,
                  ByVal CODCHOFER As String,
                  ByVal nroFactFlete As String,
                 ByVal kmsRecorridos As String,
                  ByVal precioFlete As String,
                 ByVal ivaFlete As String,
                 ByVal codVehiculo As String,
                  ByVal observacion As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Date.Parse(Now, formato)
        strFecha = b
        If CODCHOFER = "" Then : CODCHOFER = "NULL" : End If
        Try
            Dim i As Integer
            Dim cantidadTexto As String
            '**SELECT PARA RETORNAR LOS DATOS DEL DETALLE ANTERIOR A LA MODIFICACION***
            sql = ""
            sql = "select AD.CODtransferencia, AD.CODPRODUCTO, AD.CANTIDADtranferencia, A.CODSUCURSAL, A.SUCURSALDESTINO from transferenciasdetalle AD, tranferencia A where AD.codtransferencia = " & cod_transferencia & " And AD.CODtransferencia = A.CODtransferencia"
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Dim detanterior As New DataTable("detanterior")
            Dim Lin1 As New DataColumn("Lin", GetType(Long))
            Dim codprod1 As New DataColumn("CodProducto", GetType(Long))
            Dim cant1 As New DataColumn("Cantidad", GetType(String))
            Dim sucurigen1 As New DataColumn("sucursalorigen", GetType(String))
            Dim sucuriden1 As New DataColumn("sucursaldestino", GetType(String))
            detanterior.Columns.Add(Lin1)
            detanterior.Columns.Add(cant1)
            detanterior.Columns.Add(codprod1)
            detanterior.Columns.Add(sucurigen1)
            detanterior.Columns.Add(sucuriden1)
            Dim Lin As Integer
            Dim NuevaLinea As System.Data.DataRow
            Do While dr.Read()
                Lin = detanterior.Rows.Count + 1
                NuevaLinea = detanterior.NewRow()
                NuevaLinea("Lin") = Lin
                detanterior.Rows.Add(NuevaLinea)
                detanterior.Rows(Lin - 1)("Codproducto") = dr("Codproducto")
                detanterior.Rows(Lin - 1)("Cantidad") = dr("Cantidadtranferencia")
                detanterior.Rows(Lin - 1)("sucursalorigen") = dr("codsucursal")
                detanterior.Rows(Lin - 1)("sucursaldestino") = dr("sucursaldestino")
            Loop
            dr.Close()
            Dim x As Integer
            For x = 0 To detanterior.Rows.Count - 1
                cantidadTexto = detanterior.Rows(x).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                '**SE MODIFICA EL STOCK DE LOS PRODUCTOS**
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadTexto & " WHERE CODSUCURSAL = " & detanterior.Rows(x).Item("sucursalorigen") & " And CODPRODUCTO = " & detanterior.Rows(x).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadTexto & " WHERE CODSUCURSAL = " & detanterior.Rows(x).Item("sucursaldestino") & " And CODPRODUCTO = " & detanterior.Rows(x).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '**************************************************************************
            Next
            '************************************************************************************************
            '***BORRAMOS EL DETALLE DE TRANSFERENCIA
            sql = ""
            sql = "DELETE FROM transferenciasdetalle WHERE codtransferencia = " & cod_transferencia & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '**************************************

            '***ACTUALIZAMOS LA CABECERA
            sql = ""
            sql = "UPDATE tranferencia" & _
                " SET CODMONEDA = " & codigo_moneda & _
                ", CODUSUARIO = " & codigo_usuario & _
                ", CODSUCURSAL = " & sucursalorigen & _
                ", SUCURSALDESTINO = " & sucursaldestino & _
                ", CODCOMPROBANTE = " & codigo_comprobante & _
                ", NUMtransferencia = @NUMTRANSFERENCIA" & _
                ", FECHAtransferencia = '" & fecha_transferencia & "'" & _
                ", COTIZACION1 = @COTIZACION1" & _
                ", COTIZACION2 = @COTIZACION2" & _
                ", NROFACTFLETE = @NROFACTFLETE" & _
                ", KMSRECORRIDOS= @KMSRECORRIDOS" & _
                ", PRECIOFLETE= @PRECIOFLETE" & _
                ", IVAFLETE = @IVAFLETE" & _
                ", CODVEHICULO = @CODVEHICULO" & _
                ", OBSERVACION = @OBSERVACION" & _
                ", FECGRA = '" & strFecha & "'" & _
                ", CODCHOFER = @CODCHOFER" & _
            " WHERE CODtransferencia = " & cod_transferencia & ""
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@NUMTRANSFERENCIA", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(Reemplazar(cotizacion1, ",", "."), ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(Reemplazar(cotizacion2, ",", "."), ""))
            cmd.Parameters.AddWithValue("@NROFACTFLETE", ValorSql(nroFactFlete))
            cmd.Parameters.AddWithValue("@KMSRECORRIDOS", ValorSql(kmsRecorridos))
            cmd.Parameters.AddWithValue("@PRECIOFLETE", ValorSql(precioFlete))
            cmd.Parameters.AddWithValue("@IVAFLETE", ValorSql(ivaFlete))
            cmd.Parameters.AddWithValue("@CODVEHICULO", ValorSql(codVehiculo))
            cmd.Parameters.AddWithValue("@CODCHOFER", ValorSql(CODCHOFER))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(observacion, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            '**********************************************

            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                costopromedio = detalles.Rows(i).Item("costopromedio")
                costo = detalles.Rows(i).Item("Costo")
                '****INSERTAMOS EL DETALLE DE TRANSFERENCIA MODIFICADO
                sql = ""
                sql = "INSERT INTO " & _
                    "transferenciasDETALLE" & _
                "(" & _
                    "CODPRODUCTO, " & _
                    "CODtransferencia, " & _
                    "CANTIDADtranferencia, " & _
                    "COSTOPROMEDIO, " & _
                    "COSTOULTIMO" & _
                ") " & _
                "VALUES (" & _
                    "" & detalles.Rows(i).Item("Codproducto") & ", " & _
                    "" & cod_transferencia & ", " & _
                    "" & "'" & Reemplazar(cantidad, ",", ".") & "', " & _
                    "" & "'" & Reemplazar(costopromedio, ",", ".") & "', " & _
                    "" & "'" & Reemplazar(costo, ",", ".") & "') "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            For i = 0 To detalles.Rows.Count - 1
                '***CONSULTAMOS AL MENOS PARA SABER SI EXISTE EL REGISTRO*****
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursalorigen & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Dim cant As Integer = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        cant = 0
                    Else
                        cant = 1
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
                '**************************************************************
                'Modifica la cantidad en el stock de  PRODUCTOSUCURSAL  
                cantidadTexto = detalles.Rows(i).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                If cant = 0 Then
                    Dim SIGNO As String = "-"
                    sql = ""
                    sql = "INSERT INTO " & _
                        "PRODUCTOSUCURSAL" & _
                     "(" & _
                          "CODPRODUCTO, " & _
                          "CODSUCURSAL, " & _
                          "CANTIDAD, " & _
                          "STOCKINICIAL, " & _
                          "ULTIMOINVENTARIO, " & _
                          "FECGRA" & _
                        ") VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & sucursalorigen & "," & cantidadTexto & " *-1, 0, " & _
                             "'" & fecha_transferencia & "', '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadTexto & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '******************************************************************************************
                sql = ""
                sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & sucursaldestino & " and codproducto = " & detalles.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                cant = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        cant = 0
                    Else
                        cant = 1
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
                cantidadTexto = detalles.Rows(i).Item("cantidad")
                cantidadTexto = cantidadTexto.Replace(".", "")
                cantidadTexto = cantidadTexto.Replace(",", ".")
                If cant = 0 Then
                    sql = ""
                    sql = "INSERT INTO " & _
                        "PRODUCTOSUCURSAL" & _
                     "(" & _
                          "CODPRODUCTO, " & _
                          "CODSUCURSAL, " & _
                          "CANTIDAD, " & _
                          "STOCKINICIAL, " & _
                          "ULTIMOINVENTARIO, " & _
                          "FECGRA" & _
                        ") VALUES (" & detalles.Rows(i).Item("Codproducto") & ", " & sucursaldestino & "," & cantidadTexto & ", 0, '" & fecha_transferencia & "', '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadTexto & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & ""
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '*************************************************************************
            Next
            '**********************************************************
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobantetransferencia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Function ModificarCheckeo(ByVal cod_transferencia As Long, _
                 ByVal codigo_moneda As Long, _
                 ByVal codigo_usuario As Long, _
                 ByVal codigo_empresa As Long, _
                 ByVal sucursalorigen As Integer, _
                 ByVal sucursaldestino As Integer, _
                 ByVal codigo_comprobante As Integer, _
                 ByVal numero_transferencia As String, _
                 ByVal fecha_transferencia As Date, _
                 ByVal cotizacion1 As String, _
                 ByVal cotizacion2 As String, _
                 ByVal totalcosto As String, _
                 ByVal detalles As DataTable,
                 ByVal CODCHOFER As String,
             ByVal nroFactFlete As String,
                ByVal kmsRecorridos As String,
                 ByVal precioFlete As String,
                ByVal ivaFlete As String,
                ByVal codVehiculo As String) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobantetransferencia")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                sql = ""
                If detalles.Rows(i).Item("Checkear") = True Then
                    If sentFuncion.Validar_NumCodigo("CODUSUARIOCHECK", "TRANSFERENCIASDETALLE",
                                 "CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto") & " " &
                                 "AND CODTRANSFERENCIA = " & cod_transferencia & " --AND CODEMPRESA = ", codigo_empresa) = False Then
                        sql = "UPDATE TRANSFERENCIASDETALLE " & vbCrLf &
                              " SET CODUSUARIOCHECK = " & codigo_usuario & ", FECHACHECK = GETDATE() " & vbCrLf &
                              " WHERE CODTRANSFERENCIA = " & cod_transferencia & vbCrLf &
                              " AND CODPRODUCTO = " & detalles.Rows(i).Item("Codproducto")
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                End If
            Next
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobantetransferencia")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal condicion As String) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "select codtransferencia from tranferencia where codempresa = " & codigo_empresa & " " & condicion & "   ORDER BY CODTRANSFERENCIA "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function


    Function DsRecorrerDescripcionORIGINAL(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = " select v.codtransferencia, v.codmoneda, " & vbCrLf &
"ISNULL(convert(varchar(10), V.FECHATERMINO, 103),'') as FECHATERMINO,  " & vbCrLf &
" RTRIM(isnull(V.NROFACTFLETE, ''))AS NROFACTFLETE,  " & vbCrLf &
" isnull(V.KMSRECORRIDOS,0)as KMSRECORRIDOS,  " & vbCrLf &
" isnull(V.PRECIOFLETE,0) as PRECIOFLETE, " & vbCrLf &
" ISNULL(V.IVAFLETE,0) AS IVAFLETE, " & vbCrLf &
" rtrim(isnull(VE.NUMVEHICULO, '')) as NUMVEHICULO,  " & vbCrLf &
" rtrim(isnull(VE.CODVEHICULO, 0)) as CODVEHICULO,  " & vbCrLf &
" v.codcomprobante, v.codsucursal, v.sucursaldestino, " & vbCrLf &
" convert(varchar(10), V.fechatransferencia, 103) as fechatransferencia, " & vbCrLf &
" v.cotizacion1, v.cotizacion2, v.numtransferencia, v.fecgra, " & vbCrLf &
" rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, " & vbCrLf &
" rtrim(s.numsucursal) as numsucursal, rtrim(s.dessucursal) as dessucursal, " & vbCrLf &
" rtrim(su.numsucursal) as numsucursaldes, rtrim(su.dessucursal) as dessucursaldes, " & vbCrLf &
" rtrim(tc.numtipocompro) as numtipocompro, rtrim(tc.descomprobante) as descomprobante, " & vbCrLf &
" rtrim(isnull(OT.CODORDENTRANSFER, 0)) as CODORDENTRANSFER, " & vbCrLf &
" rtrim(isnull(O.NUMORDEN, 0)) as NUMORDEN, rtrim(isnull(CHO.NUMCHOFER, '')) as NUMCHOFER, " & vbCrLf &
" rtrim(isnull(V.CODCHOFER, 0)) as CODCHOFER, rtrim(isnull(CHO.DESCHOFER, 0)) as DESCHOFER, " & vbCrLf &
" V.CODUSUARIO, rtrim(U.DESUSUARIO) as DESUSUARIO " & vbCrLf &
" from tranferencia v " & vbCrLf &
" inner join moneda m on v.codmoneda = m.codmoneda " & vbCrLf &
" inner join sucursal s on v.codsucursal = s.codsucursal " & vbCrLf &
" inner join sucursal su on v.sucursaldestino = su.codsucursal " & vbCrLf &
" inner join tipocomprobante tc on v.codcomprobante = tc.codcomprobante " & vbCrLf &
" left outer join ORDENESTRANFERENCIAS OT on V.CODTRANSFERENCIA = OT.CODTRANSFERENCIA " & vbCrLf &
" left outer join ORDENTRANSFERENCIA O on OT.CODORDENTRANSFER = O.CODORDENTRANSFER " & vbCrLf &
" left outer join CHOFERES CHO on V.CODCHOFER = CHO.CODCHOFER " & vbCrLf &
" left outer join VEHICULOS VE on  V.CODVEHICULO = VE.CODVEHICULO  " & vbCrLf &
" inner join USUARIO U on V.CODUSUARIO = U.CODUSUARIO " & vbCrLf &
" where v.codtransferencia = " & codigo_de_busqueda & vbCrLf &
" and v.codempresa = " & codigo_empresa & vbCrLf
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = " select v.codtransferencia, v.codmoneda, " & vbCrLf &
"ISNULL(convert(varchar(10), V.FECHATERMINO, 103),'') as FECHATERMINO,  " & vbCrLf &
" RTRIM(isnull(V.NROFACTFLETE, ''))AS NROFACTFLETE,  " & vbCrLf &
" RTRIM(isnull(V.OBSERVACION, ''))AS OBSERVACION,  " & vbCrLf &
" isnull(V.KMSRECORRIDOS,0)as KMSRECORRIDOS,  " & vbCrLf &
" isnull(V.PRECIOFLETE,0) as PRECIOFLETE, " & vbCrLf &
" ISNULL(V.IVAFLETE,0) AS IVAFLETE, " & vbCrLf &
" rtrim(isnull(VE.NUMVEHICULO, '')) as NUMVEHICULO,  " & vbCrLf &
" rtrim(isnull(VE.CODVEHICULO, 0)) as CODVEHICULO,  " & vbCrLf &
" v.codcomprobante, v.codsucursal, v.sucursaldestino, " & vbCrLf &
" convert(varchar(10), V.fechatransferencia, 103) as fechatransferencia, " & vbCrLf &
" v.cotizacion1, v.cotizacion2, v.numtransferencia, v.fecgra, " & vbCrLf &
" rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, " & vbCrLf &
" rtrim(s.numsucursal) as numsucursal, rtrim(s.dessucursal) as dessucursal, " & vbCrLf &
" rtrim(su.numsucursal) as numsucursaldes, rtrim(su.dessucursal) as dessucursaldes, " & vbCrLf &
" rtrim(tc.numtipocompro) as numtipocompro, rtrim(tc.descomprobante) as descomprobante, " & vbCrLf &
" rtrim(isnull(OT.CODORDENTRANSFER, 0)) as CODORDENTRANSFER, " & vbCrLf &
" rtrim(isnull(O.NUMORDEN, 0)) as NUMORDEN, rtrim(isnull(CHO.NUMCHOFER, '')) as NUMCHOFER, " & vbCrLf &
" rtrim(isnull(V.CODCHOFER, 0)) as CODCHOFER, rtrim(isnull(CHO.DESCHOFER, 0)) as DESCHOFER, " & vbCrLf &
" V.CODUSUARIO, rtrim(U.DESUSUARIO) as DESUSUARIO, CONVERT(VARCHAR(10),CAST(GETDATE()AS DATE),103) AS FECHASERVER,  " & vbCrLf &
" RTRIM(ISNULL(V.MOTTRASLADO, '')) AS mottraslado, RTRIM(ISNULL(V.FECHAEXPEDICION, '')) AS fechaexpedicion, " & vbCrLf &
" V.CODCIUDAD AS codciudad, RTRIM(ISNULL(CI.NUMCIUDAD, '')) AS numciudad, RTRIM(ISNULL(CI.DESCIUDAD, '')) AS desciudad, " & vbCrLf &
" V.CODDEPARTAMENTO AS coddepartamento, RTRIM(ISNULL(DP.NUMDEPARTAMENTO, '')) AS numdepartamento, RTRIM(ISNULL(DP.DESDEPARTAMENTO, '')) AS desdepartamento, " & vbCrLf &
" V.CODCIUDAD1 AS codciudad1, RTRIM(ISNULL(CI1.NUMCIUDAD, '')) AS numciudad1, RTRIM(ISNULL(CI1.DESCIUDAD, '')) AS desciudad1, " & vbCrLf &
" V.CODDEPARTAMENTO1 AS coddepartamento1, RTRIM(ISNULL(DP1.NUMDEPARTAMENTO, '')) AS numdepartamento1, RTRIM(ISNULL(DP1.DESDEPARTAMENTO, '')) AS desdepartamento1, " & vbCrLf &
" ISNULL(V.KILOMETRORECO, 0) AS KILOMETRORECO, RTRIM(ISNULL(VE.RUA, '')) AS RUA, RTRIM(ISNULL(VE.DESVEHICULO, '')) AS DESVEHICULO, " & vbCrLf &
" V.CODCLIENTE, RTRIM(ISNULL(CL.NUMCLIENTE, '')) AS NUMCLIENTE, RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS NOMBRECLIENTE, " & vbCrLf &
" ISNULL(tc.ELECTRONICO, 0) AS electronico " & vbCrLf &
" from tranferencia v " & vbCrLf &
" inner join moneda m on v.codmoneda = m.codmoneda " & vbCrLf &
" inner join sucursal s on v.codsucursal = s.codsucursal " & vbCrLf &
" inner join sucursal su on v.sucursaldestino = su.codsucursal " & vbCrLf &
" inner join tipocomprobante tc on v.codcomprobante = tc.codcomprobante " & vbCrLf &
" left outer join ORDENESTRANFERENCIAS OT on V.CODTRANSFERENCIA = OT.CODTRANSFERENCIA " & vbCrLf &
" left outer join ORDENTRANSFERENCIA O on OT.CODORDENTRANSFER = O.CODORDENTRANSFER " & vbCrLf &
" left outer join CHOFERES CHO on V.CODCHOFER = CHO.CODCHOFER " & vbCrLf &
" left outer join VEHICULOS VE on  V.CODVEHICULO = VE.CODVEHICULO  " & vbCrLf &
" left outer join CIUDAD CI on V.CODCIUDAD = CI.CODCIUDAD left outer join DEPARTAMENTO DP on V.CODDEPARTAMENTO = DP.CODDEPARTAMENTO " & vbCrLf &
" left outer join CIUDAD CI1 on V.CODCIUDAD1 = CI1.CODCIUDAD left outer join DEPARTAMENTO DP1 on V.CODDEPARTAMENTO1 = DP1.CODDEPARTAMENTO " & vbCrLf &
" left outer join CLIENTES CL on V.CODCLIENTE = CL.CODCLIENTE " & vbCrLf &
" inner join USUARIO U on V.CODUSUARIO = U.CODUSUARIO " & vbCrLf &
" where v.codtransferencia = " & codigo_de_busqueda & vbCrLf &
" and v.codempresa = " & codigo_empresa & vbCrLf
        Try

            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    Function drDetalleCheck(ByVal codigo_transferencia As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select v.codtransferencia, v.codproducto, v.cantidadtranferencia, isnull(v.costopromedio,0) as costopromedio, v.costoultimo, rtrim(p.codigobarra) as codigobarra, isnull(rtrim(p.desproducto),'') as desproducto, p.codmoneda, p.codiva, isnull(V.codusuariocheck, 0) as codusuariocheck, isnull(u.desusuario, '') as desusuariocheck from transferenciasdetalle v inner join productos p on v.codproducto = p.codproducto left outer join usuario u on u.codusuario = v.codusuariocheck where v.codtransferencia = " & codigo_transferencia & " order by V.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    Function drDetalle(ByVal codigo_transferencia As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "select v.codtransferencia, v.codproducto, v.cantidadtranferencia, isnull(v.costopromedio,0) as costopromedio, v.costoultimo, rtrim(p.codigobarra) as codigobarra, isnull(rtrim(p.desproducto),'') as desproducto, p.codmoneda, p.codiva, isnull(V.codusuariocheck, 0) as codusuariocheck from transferenciasdetalle v, productos p where v.codtransferencia = " & codigo_transferencia & " and v.codproducto = p.codproducto order by V.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function

    Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "DECLARE @empre numeric(9), @sucu numeric(9), @tipocli numeric(9), @monedaventa numeric(9) " & _
                "set @empre = " & codigo_empresa & " " & _
                 "set @sucu = " & codigo_sucursal & " " & _
                    "set @tipocli = " & codigo_tipocli & " " & _
                    "set @monedaventa = " & codigo_moneda & " " & _
              "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA," & _
            " P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA," & _
            " P.CODESTADOPRODUCTO, isnull(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , isnull(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
            "isnull(P.CUENTACOSTO,0) as CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR," & _
            " isnull(P.STOCKMINIMO,0) as STOCKMINIMO, isnull(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO," & _
            " ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, isnull(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO," & _
            " P.PRODUCTOACTIVO, " & _
            " ISNULL(P.COSTOPP,0) AS COSTOPP, isnull(rtrim(cast((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA," & _
            " isnull(rtrim(cast((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA," & _
            " isnull(rtrim(cast((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA," & _
            " isnull(rtrim(cast((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA," & _
            " isnull(rtrim(cast((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO," & _
            " isnull(rtrim(cast((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO," & _
            " isnull(rtrim(cast((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA," & _
            " isnull(rtrim(cast((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA," & _
            " isnull((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA," & _
            " isnull((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA," & _
            " isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA," & _
            " isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA," & _
            " isnull(rtrim(cast((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA," & _
            " isnull(rtrim(cast((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA," & _
            " isnull(rtrim(cast((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO," & _
            " isnull(rtrim(cast((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO," & _
            " isnull(rtrim(cast((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO," & _
            " isnull((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO," & _
            " isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAMER," & _
            " isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAMER," & _
            " isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAVTA," & _
            " isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAVTA," & _
            " isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTACOSTO," & _
            " isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTACOSTO,isnull((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @tipocli AND PR.CODMONEDA = @monedaventa),0) AS PRECIOVENTA" & _
            " FROM PRODUCTOS AS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigo_de_producto & " AND PS.CODSUCURSAL = " & codigo_sucursal & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try
    End Function


    Function drDetalleOrden(ByVal codigo_orden As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = " SELECT ISNULL(OD.CODORDENTRANSFER,0) AS CODORDENTRANSFER, " & _
            "ISNULL(OD.CODPRODUCTO,0) AS CODPRODUCTO, " & _
            "ISNULL((OD.CANTIDAD - ISNULL((SELECT MAX(CANTIDAD) FROM ORDENESTRANFERENCIAS WHERE CANTIDAD < OD.CANTIDAD AND (CODPRODUCTO = OD.CODPRODUCTO  AND CODORDENTRANSFER = OD.CODORDENTRANSFER)),0)),0)AS CANTIDAD, " & _
            "ISNULL(P.ULTIMOCOSTO,0) AS ULTIMOCOSTO, " & _
            "RTRIM(ISNULL(P.CODIGOBARRA,'')) AS CODIGOBARRA, P.COSTOPP," & _
            "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA " & _
            "FROM ORDENTRANSFERDETALLE OD, PRODUCTOS P " & _
            "WHERE OD.CODPRODUCTO = P.CODPRODUCTO AND (OD.CODPRODUCTO NOT IN (SELECT CODPRODUCTO FROM ORDENESTRANFERENCIAS WHERE CODORDENTRANSFER = OD.CODORDENTRANSFER)" & _
            " OR OD.CODPRODUCTO IN (SELECT CODPRODUCTO FROM ORDENESTRANFERENCIAS WHERE CANTIDAD < OD.CANTIDAD AND CODORDENTRANSFER = OD.CODORDENTRANSFER))" & _
            "AND OD.CODORDENTRANSFER = " & codigo_orden & " order by OD.LINEANUMERO "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Function

    Function drDetalleCheck2(ByVal codigo_transferencia As Long) As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "select v.codtransferencia,(SELECT NUMTRANSFERENCIA FROM TRANFERENCIA T WHERE T.CODTRANSFERENCIA = V.CODTRANSFERENCIA) AS NUMTRANSFERENCIA, v.codproducto, v.cantidadtranferencia, isnull(v.costopromedio,0) as costopromedio, v.costoultimo, v.lineanumero, rtrim(p.codigobarra) as codigobarra, isnull(rtrim(p.desproducto),'') as desproducto, p.codmoneda, p.codiva,v.FECHACHECK, isnull(V.codusuariocheck, 0) as codusuariocheck, isnull(u.desusuario, '') as desusuariocheck from transferenciasdetalle v inner join productos p on v.codproducto = p.codproducto left outer join usuario u on u.codusuario = v.codusuariocheck where v.codtransferencia = " & codigo_transferencia & " order by V.LINEANUMERO "
        Try
            cmd.CommandText = sql
            cmd.Connection = cnn
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dtCodigo)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtCodigo
    End Function

    Function Anular(ByVal cod_trans As Long, ByVal codigo_sucursal_origen As Long, ByVal codigo_sucursal_destino As Long, ByVal detalles As DataTable, _
                           ByVal codcomprobante As Long, _
             ByVal codempresa As Long, _
               ByVal numero As String, _
               ByVal codmoneda As Long, _
               ByVal cotizacion1 As String, _
               ByVal cotizacion2 As String, _
               ByVal fecha As String, _
               ByVal importes As String, _
               ByVal cant_total As String, _
               ByVal codusuario As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "AnularTrans")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Dim DCNUMERO As Long
        Try
            'anula la transferencia

            sql = ""
            sql = "DECLARE @CODTRANSANULADOS NUMERIC(9)  " & _
                "SET @CODTRANSANULADOS = (SELECT ISNULL(MAX(CODTRANSANULADOS),0)+1 FROM TRANFERENCIAANULADOS)  " & _
                "insert into TRANFERENCIAANULADOS (CODTRANSANULADOS, CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA,CODSUCURSAL,NUMTRANSFERENCIA,FECHATRANSFERENCIA,SUCURSALDESTINO,COTIZACION1,COTIZACION2, FECGRA,CODCOMPROBANTE,CODMONEDA,CODCHOFER,NROFACTFLETE,KMSRECORRIDOS,PRECIOFLETE,IVAFLETE,CODVEHICULO,FECHATERMINO, NROTIMBRADO) " & _
                "select @CODTRANSANULADOS, CODTRANSFERENCIA, CODUSUARIO, CODEMPRESA,CODSUCURSAL,NUMTRANSFERENCIA,FECHATRANSFERENCIA,SUCURSALDESTINO,COTIZACION1,COTIZACION2,  getdate(),CODCOMPROBANTE,CODMONEDA,CODCHOFER,NROFACTFLETE,KMSRECORRIDOS,PRECIOFLETE,IVAFLETE,CODVEHICULO,FECHATERMINO,NROTIMBRADO  " & _
                "from TRANFERENCIA where CODTRANSFERENCIA = " & cod_trans & " " & _
                "SELECT @CODTRANSANULADOS AS CODIGO "
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                DCNUMERO = dr("CODIGO")
                dr.Close()
            End If

            'anula detalle 
            Dim cantidad As String
            Dim costo As String
            Dim costoU As String
            Dim i As Integer
            For i = 0 To detalles.Rows.Count - 1
                Dim codtrans As Integer = detalles.Rows(i).Item("codtransferencia")
                Dim codprod As Integer = detalles.Rows(i).Item("codproducto")
                Dim lineanumero As Integer = detalles.Rows(i).Item("lineanumero")
                Dim numBd As String = detalles.Rows(i).Item("NUMTRANSFERENCIA")
                cantidad = detalles.Rows(i).Item("cantidadtranferencia")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costopromedio")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costoU = detalles.Rows(i).Item("costoultimo")
                costoU = costoU.Replace(".", "")
                costoU = costoU.Replace(",", ".")
                'insertar en el detalle de anulados
                sql = ""
                sql = "insert into TRANSFERENCIASDETALLEANULADOS ( CODTRANSANULADOS,CODTRANSFERENCIA, CODPRODUCTO, CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) " & _
                       "values ( " & DCNUMERO & "," & cod_trans & " ," & detalles.Rows(i).Item("Codproducto") & " , " & cantidad & " , " & vbNewLine & _
                             "" & costo & " ," & costoU & " ," & detalles.Rows(i).Item("lineanumero") & " )" & vbNewLine
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next
            auditoria.InsertarMovimiento("Transferencia", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal_origen, codempresa, True), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa, True) & "  " & "ANULACIÓN DE TRANSFERENCIA. ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa, True), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "Sucursal destino = " & sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal_destino, codempresa, True), "Importe Total = " & importes & ", Cant. Total = " & cant_total & " ", detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("AnularTrans")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    Private Function ValorSql(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor = "" OrElse valor = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

End Class
