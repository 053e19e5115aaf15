Imports System.Data.SqlClient

Partial Public Class IntegracionContable

    Public Function ComprasPrecioBruto(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal candecimalesimporte As Integer) As String


        Dim objTCambio As New SentLibroCompra.LibroCompra

        sql = "SELECT MAX(C.CODCOMPRA) AS CODCOMPRA, " &
              "MAX(C.CODCOMPROBANTE) AS CODCOMPROBANTE, " &
              "MAX(C.CODSUCURSAL) AS CODSUCURSAL, " &
              "MAX(C.CODMONEDA) AS CODMONEDA, " &
              "MAX(C.CODUSUARIO) AS CODUSUARIO, " &
              "MAX(C.CODEMPRESA) AS CODEMPRESA, " &
              "MAX(C.CODPROVEEDOR) AS CODPROVEEDOR, " &
              "MAX(RTRIM(C.NUMCOMPRA)) AS NUMCOMPROBANTE, " &
              "MAX(C.FECHACOMPRA) AS FECCOMPROBANTE, " &
              "MAX(C.MODALIDADPAGO) AS MODALIDADPAGO," &
              "ISNULL((SELECT SUM(COD.COSTOBRUTO * COD.CANTIDADCOMPRA) " &
              "FROM COMPRAS CO, " &
              "COMPRASDETALLE COD, " &
              "PRODUCTOS PR " &
              "WHERE CO.CODCOMPRA = COD.CODCOMPRA AND " &
              "COD.CODPRODUCTO = PR.CODPRODUCTO AND " &
              "COD.IVA = 0 AND CO.CODCOMPRA = MAX(C.CODCOMPRA) ), 0) AS IMPORTEEXENTA, " &
              "ISNULL((SELECT SUM(COD.COSTOBRUTO * COD.CANTIDADCOMPRA) " &
              "FROM COMPRAS CO, " &
              "COMPRASDETALLE COD, " &
              "PRODUCTOS PR " &
              "WHERE CO.CODCOMPRA = COD.CODCOMPRA AND " &
              "COD.CODPRODUCTO = PR.CODPRODUCTO AND " &
              "COD.IVA <> 0 AND CO.CODCOMPRA = MAX(C.CODCOMPRA) ), 0) AS IMPORTEGRAVADA, " &
              "ISNULL((SELECT SUM(P.IMPMONEDACOMPRA) FROM PAGORETENFACTURA P " &
              "WHERE P.CODCOMPRA = C.CODCOMPRA GROUP BY P.CODCOMPRA), 0) AS IMPORTERETENCION, " &
              "ISNULL((SELECT SUM(((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)  / I.COHEFICIENTE) * COD.IVA / 100) " &
              "FROM COMPRAS CO, " &
              "COMPRASDETALLE COD, " &
              "PRODUCTOS PR, " &
              "IVA I " &
              "WHERE CO.CODCOMPRA = COD.CODCOMPRA AND " &
              "COD.CODPRODUCTO = PR.CODPRODUCTO AND " &
              "PR.CODIVA = I.CODIVA AND " &
              "COD.IVA <> 0 AND CO.CODCOMPRA = MAX(C.CODCOMPRA)), 0) AS IMPORTEIVA, " &
              "ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA) / I.COHEFICIENTE) " &
              "FROM COMPRAS CO, COMPRASDETALLE COD, PRODUCTOS PR, IVA I " &
              "WHERE CO.CODCOMPRA = COD.CODCOMPRA AND " &
              "COD.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODIVA = I.CODIVA AND " &
              "CO.CODCOMPRA = MAX(C.CODCOMPRA) AND COD.IVA <> 0 ), 0) AS IMPORTEBASEIMPONIBLE, " &
              "MAX(C.COTIZACION1) AS COTIZACION1, " &
              "MAX(C.COTIZACION2) AS COTIZACION2, " &
              "MAX(P.CUENTAMERCADERIA) AS CUENTADEBE, " &
              "MAX(PR.CODPLANCUENTA) AS CUENTAHABERCREDITO, " &
              "MAX(T.CODPLANCUENTA) AS CUENTAHABERCONTADO, " &
              "ISNULL(MAX(C.CODTIPOGASTODET), 0) AS CODTIPOGASTODET, " &
              "ISNULL(MAX(C.CODCENTRO), 0) AS CODCENTRO " &
              "FROM COMPRAS C, " &
              "SUCURSAL S, " &
              "PROVEEDOR PR, " &
              "COMPRASDETALLE CD, " &
              "PRODUCTOS P, " &
              "TIPOCOMPROBANTE T " &
              "WHERE C.CODPROVEEDOR = PR.CODPROVEEDOR AND C.CODSUCURSAL = S.CODSUCURSAL AND " &
              "C.CODCOMPRA = CD.CODCOMPRA AND CD.CODPRODUCTO = P.CODPRODUCTO AND " &
              "C.ESTADO IS NULL AND C.CODEMPRESA = " & codEmpresa & " AND " &
              "S.NUMSUCURSAL " & sucursal & " AND " &
              "P.CUENTAMERCADERIA IS NOT NULL " &
              "AND PR.CODPLANCUENTA IS NOT NULL AND C.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.OTROS=0" &
              "AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0 " & condiciones &
              "GROUP BY C.CODCOMPRA ORDER BY FECCOMPROBANTE, CODCOMPROBANTE "


        Dim conCompra As Long
        Dim loteNuevo As Long
        Dim redondeo As Integer

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            ser = New BD.ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir

            conCompra = sentFuncion.MaximoMas1("CODCONCOMPRA", "CONCOMPRAS", cnn)
            loteNuevo = objTCambio.NuevaCompra(codEmpresa)

            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            sql = ""

            porcentajeIva = porcentajeIva.Replace(".", "")
            porcentajeIva = porcentajeIva.Replace(",", ".")

            coheficienteIva = coheficienteIva.Replace(".", "")
            coheficienteIva = coheficienteIva.Replace(",", ".")

            Dim importenetoI As Decimal
            Dim importeTotalI As Decimal
            Dim importeIvaI As Decimal
            Dim importeBaseImponibleI As Decimal
            Dim codCompraAux As Long = 0
            Dim numcomproAux As String = ""

            Do While dr.Read

                If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", dr("CODMONEDA"), codEmpresa) = 0 Then
                    redondeo = 0
                Else
                    redondeo = candecimalesimporte
                End If
                Dim importeExentaD As Decimal
                importeExentaD = Math.Round(dr("IMPORTEEXENTA"), redondeo)

                Dim importeGravadaD As Decimal
                importeGravadaD = Math.Round(dr("IMPORTEGRAVADA"), redondeo)

                Dim importeIvaD As Decimal
                importeIvaD = Math.Round(dr("IMPORTEIVA"), redondeo)

                importeBaseImponibleI = Math.Round(dr("IMPORTEBASEIMPONIBLE"), redondeo)

                importeExenta = importeExentaD
                importeExenta = importeExenta.Replace(".", "")
                importeExenta = importeExenta.Replace(",", ".")

                importeGravada = importeGravadaD
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")

                importeIva = importeIvaD
                importeIva = importeIva.Replace(".", "")
                importeIva = importeIva.Replace(",", ".")

                importeBaseImponible = importeBaseImponibleI
                importeBaseImponible = importeBaseImponible.Replace(".", "")
                importeBaseImponible = importeBaseImponible.Replace(",", ".")

                importeTotalI = importeGravadaD + importeExentaD
                importeIvaI = importeGravadaD
                importenetoI = importeExentaD

                importeRetencion = dr("IMPORTERETENCION")
                importeRetencion = importeRetencion.Replace(".", "")
                importeRetencion = importeRetencion.Replace(",", ".")

                cotizacion1 = dr("COTIZACION1")
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")

                cotizacion2 = dr("COTIZACION2")
                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")

                If Not dr("CODTIPOGASTODET") = 0 Then
                    codTipoGastoDet = dr("CODTIPOGASTODET")
                Else
                    codTipoGastoDet = 0
                End If

                If Not dr("CODCENTRO") = 0 Then
                    cenCosto = dr("CODCENTRO")
                Else
                    cenCosto = 0
                End If

                numcomproAux = dr("NUMCOMPROBANTE")
                codCompraAux = dr("CODCOMPRA")

                sql = sql &
                      "INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " &
                      "CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, " &
                      "CODPROVEEDOR, CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, " &
                      "TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " &
                      " IMPORTEBASEIMPO, COTIZACION1, COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET) VALUES( " & conCompra & ", " &
                      dr("CODCOMPRA") & ", " &
                      loteNuevo & ", " &
                      dr("CODCOMPROBANTE") & ", " &
                      dr("CODSUCURSAL") & ", " &
                      "" & cenCosto & ", NULL, " &
                      dr("CODMONEDA") & ", " &
                      codUsuario & ", " &
                      codEmpresa & ", " &
                      dr("CODPROVEEDOR") & ", " &
                      " NULL, NULL, NULL, '" & Replace(comentarioD, "'", "''") & "', '" & Replace(comentarioH, "'", "''") & "', '" & Replace(numcomproAux, "'", "''") & "', " & "'" & dr("FECCOMPROBANTE") & "', " &
                      tipoIva & ", " &
                      importeExenta & ", " &
                      "" & importeRetencion & ", " &
                      importeGravada & ", " &
                      importeIva & ", " &
                      importeBaseImponible & ", " &
                      "" & cotizacion1 & ", " &
                      cotizacion2 & ", GETDATE(), 0, " &
                      codTipoGastoDet & ") " & vbCrLf


                sql1 = ""
                sql1 = "SELECT MAX(P.CODIVA) AS CODIVA, " &
                        "SUM(CD.COSTOBRUTO * CD.CANTIDADCOMPRA) AS IMPORTE, " &
                        "SUM(((CD.COSTOBRUTO * CD.CANTIDADCOMPRA) / I.COHEFICIENTE) * CD.IVA / 100) AS IMPUESTO " &
                        "FROM COMPRAS C, " &
                        "COMPRASDETALLE CD, " &
                        "PRODUCTOS P, " &
                        "IVA I " &
                        "WHERE C.CODCOMPRA = CD.CODCOMPRA AND " &
                        "CD.CODPRODUCTO = P.CODPRODUCTO AND " &
                        "CD.IVA <> 0 AND " &
                        "C.CODCOMPRA = " & codCompraAux & " AND " &
                        "P.CODIVA = I.CODIVA " &
                        "GROUP BY C.CODCOMPRA, P.CUENTAMERCADERIA, CD.IVA "
                Try

                    cmd1.Connection = cnn1
                    cmd1.CommandText = sql1
                    dr1 = cmd1.ExecuteReader

                    Do While dr1.Read

                        importeGravadaD = Math.Round(dr1("IMPORTE"), redondeo)
                        importeIvaD = Math.Round(dr1("IMPUESTO"), redondeo)

                        importeIva = importeGravadaD
                        importeIva = importeIva.Replace(".", "")
                        importeIva = importeIva.Replace(",", ".")

                        impuesto = importeIvaD
                        impuesto = impuesto.Replace(".", "")
                        impuesto = impuesto.Replace(",", ".")

                        sql = sql & "INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) VALUES(" & dr1("CODIVA") & ", " & importeIva & ", " & conCompra & ", " & "" & impuesto & ") " & vbCrLf
                    Loop

                Catch exx As Exception
                    MsgBox(exx.ToString)
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"

                Finally
                    dr1.Close()
                End Try

                Dim coNumLinea As Integer = 0
                sql1 = ""
                sql1 = "SELECT MAX(P.CUENTAMERCADERIA) AS CUENTAMERCADERIA, " &
                        "ISNULL((SELECT SUM(COD.COSTOBRUTO * COD.CANTIDADCOMPRA) " &
                        "FROM COMPRAS CO, " &
                        "COMPRASDETALLE COD, " &
                        "PRODUCTOS PR " &
                        "WHERE CO.CODCOMPRA = COD.CODCOMPRA AND " &
                        "COD.CODPRODUCTO = PR.CODPRODUCTO AND " &
                        "COD.IVA = 0 AND CO.CODCOMPRA = MAX(C.CODCOMPRA) AND " &
                        "PR.CUENTAMERCADERIA = MAX(P.CUENTAMERCADERIA) ), 0) AS IMPORTEEXENTA, " &
                        "ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA) / I.COHEFICIENTE) " &
                        "FROM COMPRAS CO, " &
                        "COMPRASDETALLE COD, " &
                        "PRODUCTOS PR, " &
                        "IVA I " &
                        "WHERE CO.CODCOMPRA = COD.CODCOMPRA AND " &
                        "COD.CODPRODUCTO = PR.CODPRODUCTO AND " &
                        "COD.IVA <> 0 AND PR.CODIVA = I.CODIVA AND " &
                        "CO.CODCOMPRA = MAX(C.CODCOMPRA) AND " &
                        "PR.CUENTAMERCADERIA = MAX(P.CUENTAMERCADERIA) ), 0) AS IMPORTEGRAVADA " &
                        "FROM COMPRAS C, " &
                        "SUCURSAL S, " &
                        "PROVEEDOR PR, " &
                        "COMPRASDETALLE CD, " &
                        "PRODUCTOS P " &
                        "WHERE C.CODPROVEEDOR = PR.CODPROVEEDOR AND " &
                        "C.CODSUCURSAL = S.CODSUCURSAL AND " &
                        "C.CODCOMPRA = CD.CODCOMPRA AND " &
                        "CD.CODPRODUCTO = P.CODPRODUCTO AND " &
                        "C.ESTADO IS NULL AND " &
                        "C.CODEMPRESA = " & codEmpresa & " AND " &
                        "S.NUMSUCURSAL " & sucursal & " AND " &
                        "P.CUENTAMERCADERIA IS NOT NULL " &
                        "AND PR.CODPLANCUENTA IS NOT NULL AND " &
                        "C.CODCOMPRA = " & codCompraAux & " AND " &
                        "(SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0 " & condiciones &
                        "GROUP BY C.CODCOMPRA, P.CUENTAMERCADERIA "
                Try

                    cmd1.Connection = cnn1
                    cmd1.CommandText = sql1
                    dr1 = cmd1.ExecuteReader

                    Do While dr1.Read

                        coNumLinea += 1

                        importeExentaD = Math.Round(dr1("IMPORTEEXENTA"), redondeo)
                        importeGravadaD = Math.Round(dr1("IMPORTEGRAVADA"), redondeo)

                        importeExenta = importeExentaD
                        importeExenta = importeExenta.Replace(".", "")
                        importeExenta = importeExenta.Replace(",", ".")

                        importeGravada = importeGravadaD
                        importeGravada = importeGravada.Replace(".", "")
                        importeGravada = importeGravada.Replace(",", ".")

                        sql = sql & "INSERT INTO CONCOMPRASDETALLE  ( codconcompra, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " &
                                " VALUES ( " & conCompra & ", " & coNumLinea & ", " & dr1("CUENTAMERCADERIA") & ", " & importeExenta & " , " & importeGravada & " , 0 , '" & Replace(comentarioH, "'", "''") & "' )" & vbCrLf

                    Loop

                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"

                Finally
                    dr1.Close()
                End Try

                Dim cuenta As Long
                coNumLinea = coNumLinea + 1

                If dr("MODALIDADPAGO") = 0 Then
                    cuenta = dr("CUENTAHABERCONTADO")
                Else
                    cuenta = dr("CUENTAHABERCREDITO")
                End If
                sql = sql & "INSERT INTO CONCOMPRASDETALLE  ( codConCompra, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " &
                                " VALUES ( " & conCompra & ", " & coNumLinea & ", " & cuenta & ", " & importenetoI.ToString(System.Globalization.CultureInfo.InvariantCulture) & " , " & importeIvaI.ToString(System.Globalization.CultureInfo.InvariantCulture) & " , 1 , '" & Replace(comentarioH, "'", "''") & "' )" & vbCrLf

                conCompra = conCompra + 1
                loteNuevo = loteNuevo + 1
            Loop

            If sql = "" Then
                Return "No existen comprobantes para la integración!"
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
        End Try

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableCompras")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()

        Catch ex As Exception
            Try
                myTrans.Rollback("IntegracionContableCompras")
            Catch ex2 As Exception
                If Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            Finally
            End Try
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try

        Return "El proceso de integración ha culminado satisfactoriamente!"

    End Function

End Class
