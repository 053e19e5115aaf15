Imports System.Data.SqlClient


Partial Public Class IntegracionContable


    Public Function VentasPrecioBruto(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer) As String
        Dim libroVentas As New SentLibroVentas.LibroVenta
        Dim cuentaHaber As Long
        sql = ""
        sql = "SELECT MAX(V.CODVENTA) AS CODVENTA, MAX(V.NUMVENTA) AS NUMCOMPROBANTE, MAX(V.CODMONEDA) AS CODMONEDA, " & _
                                    " MAX(V.CODSUCURSAL) AS CODSUCURSAL, MAX(V.CODUSUARIO) AS CODUSUARIO, MAX(V.CODEMPRESA) AS CODEMPRESA," & _
                                    " MAX(V.CODCLIENTE) AS CODCLIENTE, MAX(V.CODCOMPROBANTE) AS CODCOMPROBANTE, MAX(V.FECHAVENTA) AS FECCOMPROBANTE," & _
                                    " MAX(CL.CODPLANCUENTA) AS CUENTADEBECREDITO, MAX(T.CODPLANCUENTA) AS CUENTADEBECONTADO," & _
                                    " MAX(P.CUENTAVENTA) AS CUENTAHABER, ISNULL((SELECT SUM((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) FROM" & _
                                    " VENTAS VE, VENTASDETALLE VED, PRODUCTOS PR WHERE VE.CODVENTA = VED.CODVENTA AND VED.CODPRODUCTO = PR.CODPRODUCTO" & _
                                    " AND VE.CODVENTA = MAX(V.CODVENTA) AND VED.IVA = 0 ), 0) AS IMPORTEEXENTA," & _
                                    " ISNULL((SELECT SUM((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) FROM" & _
                                    " VENTAS VE, VENTASDETALLE VED, PRODUCTOS PR, IVA I WHERE VE.CODVENTA = VED.CODVENTA AND VED.CODPRODUCTO = PR.CODPRODUCTO" & _
                                    " AND PR.CODIVA = I.CODIVA AND VE.CODVENTA = MAX(V.CODVENTA) AND VED.IVA <> 0 ), 0) AS IMPORTEGRAVADA," & _
                                    " ISNULL((SELECT SUM((((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) / I.COHEFICIENTE) * VED.IVA / 100) FROM" & _
                                    " VENTAS VE, VENTASDETALLE VED, PRODUCTOS PR, IVA I  WHERE VE.CODVENTA = VED.CODVENTA AND VED.CODPRODUCTO = PR.CODPRODUCTO" & _
                                    " AND PR.CODIVA = I.CODIVA AND VE.CODVENTA = MAX(V.CODVENTA) AND VED.IVA <> 0 ), 0) AS IMPORTEIVA," & _
                                    " ISNULL((SELECT SUM(((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) / I.COHEFICIENTE) FROM" & _
                                    " VENTAS VE, VENTASDETALLE VED, PRODUCTOS PR, IVA I WHERE VE.CODVENTA = VED.CODVENTA AND VED.CODPRODUCTO = PR.CODPRODUCTO" & _
                                    " AND PR.CODIVA = I.CODIVA AND VE.CODVENTA = MAX(V.CODVENTA) AND VED.IVA <> 0 ), 0) AS IMPORTEBASEIMPONIBLE," & _
                                    " 0 AS IMPORTERETENCION," & _
                                    " CASE WHEN MAX(V.ESTADO) <> 1 THEN 0 ELSE 1 END AS ANULADO, MAX(V.COTIZACION1) AS COTIZACION1," & _
                                    " MAX(V.COTIZACION2) AS COTIZACION2, ISNULL(MAX(V.TIPOVENTA), 0) AS TIPOIVA, MAX(V.MODALIDADPAGO) AS MODALIDADPAGO" & _
                                    " FROM VENTAS V, SUCURSAL S, CLIENTES CL, VENTASDETALLE VD, PRODUCTOS P, TIPOCOMPROBANTE T WHERE" & _
                                    " V.CODCLIENTE = CL.CODCLIENTE AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODVENTA = VD.CODVENTA AND" & _
                                    " V.CODCOMPROBANTE = T.CODCOMPROBANTE AND VD.CODPRODUCTO = P.CODPRODUCTO AND V.CODEMPRESA = " & codEmpresa & _
                                    " AND S.NUMSUCURSAL " & sucursal & " AND CL.CODPLANCUENTA IS NOT NULL AND P.CUENTAVENTA IS NOT NULL" & _
                                    " AND V.ESTADO = 0 AND T.OTROS=0" & _
                                    "AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0 " & condiciones & _
                                    "GROUP BY V.CODVENTA ORDER BY FECCOMPROBANTE, CODCOMPROBANTE "
        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            ser = New BD.ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir()

            Dim codigo As Long
            Dim codigoDetalle As Long
            codigo = sentFuncion.MaximoMas1("CODCONVENTAS", "CONVENTAS", cnn)
            codigoDetalle = libroVentas.NuevaVenta(codEmpresa)


            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            sql = ""
            Dim importeExentaImponibleD, importeGravadaD As Decimal
            Dim importeIvaD, importeImponibleD As Decimal

            porcentajeIva = porcentajeIva.Replace(".", "")
            porcentajeIva = porcentajeIva.Replace(",", ".")

            coheficienteIva = coheficienteIva.Replace(".", "")
            coheficienteIva = coheficienteIva.Replace(",", ".")

            Dim decimales As Integer
            cuentaIva = CargarParametrosContables(codEmpresa, "CUENTAIVAHABER")
            Dim codVenta As Long = 0

            Dim numComprobante As String = ""
            While (dr.Read())
                If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr("CODMONEDA"), codEmpresa) = 0 Then
                    decimales = 0
                Else
                    decimales = candecimalesimporte
                End If

                importeExentaImponibleD = Math.Round(dr("IMPORTEEXENTA"), decimales)
                importeGravadaD = Math.Round(dr("IMPORTEGRAVADA"), decimales)
                importeIvaD = Math.Round(dr("IMPORTEIVA"), decimales)
                importeImponibleD = Math.Round(dr("IMPORTEBASEIMPONIBLE"), decimales)

                importeExenta = importeExentaImponibleD
                importeExenta = importeExenta.Replace(".", "")
                importeExenta = importeExenta.Replace(",", ".")

                importeGravada = importeGravadaD
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")

                importeIva = importeIvaD
                importeIva = importeIva.Replace(".", "")
                importeIva = importeIva.Replace(",", ".")

                importeBaseImponible = importeImponibleD
                importeBaseImponible = importeBaseImponible.Replace(".", "")
                importeBaseImponible = importeBaseImponible.Replace(",", ".")

                Dim importeTotal As Decimal = importeGravadaD + importeExentaImponibleD
                Dim importeImponibleDD As Decimal = importeGravadaD
                Dim importeExentaImponibleDD As Decimal = importeExentaImponibleD
                tipoIva = dr("TIPOIVA")
                importeRetencion = "0"
                cotizacion1 = dr("COTIZACION1")
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")
                cotizacion2 = dr("COTIZACION2")
                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")
                numComprobante = dr("NUMCOMPROBANTE")

                codVenta = dr("CODVENTA")

                sql = sql & "INSERT INTO CONVENTAS(CODCONVENTAS, CODVENTA, NUMVENTA, CODUSUARIO, " & _
                            "CODEMPRESA, CODCOMPROBANTE, CODSUCURSAL, CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, " & _
                            "COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, " & _
                            "IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, " & _
                            "FECGRA, IMPORTEBASEIMPO, CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION) " & _
                            "VALUES(" & codigo & ", " & dr("CODVENTA") & ", " & codigoDetalle & ", " & _
                            codUsuario & " , " & codEmpresa & ", " & "" & dr("CODCOMPROBANTE") & ", " & dr("CODSUCURSAL") & ",  " & dr("CODMONEDA") & ",  " & _
                            "" & dr("CODCLIENTE") & ", NULL, NULL, '" & Replace(comentarioD, "'", "''") & "', '" & Replace(comentarioH, "'", "''") & "', " & "'" & Replace(numComprobante, "'", "''") & "', '" & dr("FECCOMPROBANTE") & "', " & _
                            tipoIva & ", " & "" & importeExenta & ", " & importeRetencion & ", " & importeGravada & ", " & _
                            "" & importeIva & ", " & cotizacion1 & ", " & cotizacion2 & ", GETDATE(), " & _
                            "" & importeBaseImponible & ", " & cenCosto & ", 0, 0, " & "" & dr("ANULADO") & ", 0)" & vbCrLf

                sql1 = ""
                sql1 = "SELECT MAX(P.CODIVA) AS CODIVA, SUM((VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA)-(VD.PRECIOVENTABRUTO *" & _
                       " VD.CANTIDADVENTA * VD.[DESC] / 100)) AS IMPORTE, " & _
                         "SUM((((VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA)-(VD.PRECIOVENTABRUTO * VD.CANTIDADVENTA *" & _
                         " VD.[DESC] / 100)) / I.COHEFICIENTE) * VD.IVA / 100) AS IMPUESTO " & _
                         "FROM VENTAS V, VENTASDETALLE VD, PRODUCTOS P, IVA I " & _
                         "WHERE V.CODVENTA = VD.CODVENTA AND " & _
                         "VD.CODPRODUCTO = P.CODPRODUCTO AND " & _
                         "VD.IVA <> 0 AND V.CODVENTA = " & codVenta & " AND P.CODIVA = I.CODIVA " & _
                         "GROUP BY V.CODVENTA, P.CUENTAMERCADERIA, VD.IVA "

                Try
                    cmd1.Connection = cnn1
                    cmd1.CommandText = sql1
                    dr1 = cmd1.ExecuteReader
                    While dr1.Read()

                        importeGravadaD = Math.Round(dr1("IMPORTE"), decimales)
                        importeIvaD = Math.Round(dr1("IMPUESTO"), decimales)

                        importeIva = importeGravadaD
                        importeIva = importeIva.Replace(".", "")
                        importeIva = importeIva.Replace(",", ".")
                        impuesto = importeIvaD
                        impuesto = impuesto.Replace(".", "")
                        impuesto = impuesto.Replace(",", ".")

                        sql = sql & "INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONVENTAS, IMPUESTO) " & _
                                    "VALUES(" & dr1("CODIVA") & ", " & importeIva & ", " & codigo & ", " & _
                                    "" & impuesto & ") " & vbCrLf

                    End While
                Catch ex As Exception
                    Throw
                Finally
                    dr1.Close()
                End Try

                Dim contadorDetalle As Integer = 0


                sql1 = ""
                sql1 = "SELECT MAX(P.CUENTAVENTA) AS CUENTAVENTA, ISNULL((SELECT SUM((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100)) FROM" & _
                       " VENTAS VE, VENTASDETALLE VED, PRODUCTOS PR WHERE VE.CODVENTA = VED.CODVENTA AND VED.CODPRODUCTO = PR.CODPRODUCTO" & _
                       " AND PR.CUENTAVENTA = MAX(P.CUENTAVENTA) AND PR.CODPRODUCTO = MAX(P.CODPRODUCTO) AND VE.CODVENTA = MAX(V.CODVENTA) AND VED.IVA = 0 ), 0) AS IMPORTEEXENTA, " & _
                         "ISNULL((SELECT SUM(((VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA)-(VED.PRECIOVENTABRUTO * VED.CANTIDADVENTA * VED.[DESC] / 100))  / I.COHEFICIENTE) FROM " & _
                         "VENTAS VE, VENTASDETALLE VED, PRODUCTOS PR, IVA I " & _
                         "WHERE VE.CODVENTA = VED.CODVENTA AND VED.CODPRODUCTO = PR.CODPRODUCTO AND PR.CUENTAVENTA = MAX(P.CUENTAVENTA) " & _
                         "AND PR.CODPRODUCTO = MAX(P.CODPRODUCTO) AND PR.CODIVA = I.CODIVA AND VE.CODVENTA = MAX(V.CODVENTA) AND VED.IVA <> 0 ), 0) AS IMPORTEGRAVADA " & _
                         "FROM VENTAS V, VENTASDETALLE VD, PRODUCTOS P, IVA I " & _
                         "WHERE V.CODVENTA = VD.CODVENTA AND VD.CODPRODUCTO = P.CODPRODUCTO AND V.CODVENTA = " & codVenta & " AND P.CODIVA = I.CODIVA " & _
                         "GROUP BY V.CODVENTA, P.CUENTAVENTA "
                Try
                    cmd1.Connection = cnn1
                    cmd1.CommandText = sql1
                    dr1 = cmd1.ExecuteReader
                    While dr1.Read()
                        contadorDetalle = contadorDetalle + 1
                        importeExentaImponibleD = Math.Round(dr1("IMPORTEEXENTA"), decimales)
                        importeGravadaD = Math.Round(dr1("IMPORTEGRAVADA"), decimales)

                        importeExenta = importeExentaImponibleD
                        importeExenta = importeExenta.Replace(".", "")
                        importeExenta = importeExenta.Replace(",", ".")
                        importeGravada = importeGravadaD
                        importeGravada = importeGravada.Replace(".", "")
                        importeGravada = importeGravada.Replace(",", ".")
                        sql = sql & "INSERT INTO CONVENTASDETALLE  ( codconventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                                " VALUES ( " & codigo & ", " & contadorDetalle & ", " & dr1("CUENTAVENTA") & ", " & importeExenta & " , " & importeGravada & " , 1 , '" & Replace(comentarioH, "'", "''") & "' )" & vbCrLf
                    End While
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                Finally
                    dr1.Close()
                End Try
                contadorDetalle = contadorDetalle + 1
                If dr("MODALIDADPAGO") = 0 Then
                    cuentaHaber = dr("CUENTADEBECONTADO")
                Else
                    cuentaHaber = dr("CUENTADEBECREDITO")
                End If

                sql += "INSERT INTO CONVENTASDETALLE  ( codconventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                        " VALUES ( " & codigo & ", " & contadorDetalle & ", " & cuentaHaber & ", " & Replace(Replace(CStr(importeExentaImponibleDD), ".", ""), ",", ".") & " , " & Replace(Replace(CStr(importeImponibleDD), ".", ""), ",", ".") & " , 0 , '" & Replace(comentarioH, "'", "''") & "' )" & vbCrLf

                codigo = codigo + 1
                codigoDetalle = codigoDetalle + 1
            End While
            If sql = "" Then
                Return "No existen comprobantes para la integración!"
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
            If cnn1 IsNot Nothing Then ser.Cerrar(cnn1)
        End Try

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()

            myTrans = cnn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "IntegracionContableVentas")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()

        Catch ex As Exception
            Try
                myTrans.Rollback("IntegracionContableVentas")
            Catch exSql As SqlClient.SqlException
                If Not (myTrans.Connection Is Nothing) Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"

                End If

            Catch exOtro As Exception
            End Try

            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try

        Return "El proceso de integración ha culminado satisfactoriamente!"

    End Function


End Class
