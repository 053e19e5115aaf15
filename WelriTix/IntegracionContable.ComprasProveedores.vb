Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports BD
Imports Funcion.Cadenas
Imports Funcion.Funcion
Imports SentParametros.Parametros
Imports SentLibroVentas.LibroVentas
Imports SentLibroCompra.LibroCompra

Partial Public Class IntegracionContable

    Public Function ComprasProveedores(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal canDecimales As Integer, ByVal condicionesCompras As String) As String
        Dim objLibroCompra As New SentLibroCompra.LibroCompra

        sql = "SELECT C.CODCOMPRA AS CODCOMPRA, C.CODCOMPROBANTE AS CODCOMPROBANTE,  C.CODSUCURSAL AS CODSUCURSAL, C.CODMONEDA AS CODMONEDA, M.DECIMALES AS DECIMALES, C.CODUSUARIO AS CODUSUARIO,  C.CODEMPRESA AS CODEMPRESA, C.CODPROVEEDOR AS CODPROVEEDOR,  RTRIM(C.NUMCOMPRA) AS NUMCOMPROBANTE, C.FECHACOMPRA AS FECCOMPROBANTE,  C.TOTALEXENTA AS IMPORTEEXENTA,  ISNULL((SELECT SUM(P.IMPMONEDACOMPRA) FROM PAGORETENFACTURA P  WHERE P.CODCOMPRA = C.CODCOMPRA GROUP BY P.CODCOMPRA), 0) AS IMPORTERETENCION,  C.TOTALGRAVADA AS IMPORTEGRAVADA,  C.TOTALIVA AS IMPORTEIVA, C.COTIZACION1 AS COTIZACION1, C.COTIZACION2 AS COTIZACION2,  TG.CODPLANCUENTA AS CUENTADEBE,  PR.CODPLANCUENTA AS CUENTAHABER,  ISNULL(C.CODTIPOGASTODET, 0) AS CODTIPOGASTODET,  ISNULL(C.CODCENTRO, 0) AS CODCENTRO,  (SELECT COUNT(MI.CODCOMPRA) FROM MAGICIVA MI WHERE MI.CODCOMPRA = C.CODCOMPRA) AS MAGICIVA,  RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR  FROM COMPRAS C, SUCURSAL S, PROVEEDOR PR, TIPOGASTODET TG, MONEDA M, TIPOCOMPROBANTE T  WHERE C.CODPROVEEDOR = PR.CODPROVEEDOR  AND C.CODSUCURSAL = S.CODSUCURSAL  AND C.CODTIPOGASTODET = TG.CODTIPOGASTODET  AND C.CODMONEDA = M.CODMONEDA  AND C.CODCOMPROBANTE = T.CODCOMPROBANTE  AND C.ESTADO = 5  " & condicionesCompras & "  AND C.CODEMPRESA = " & codEmpresa & "  AND TG.CODPLANCUENTA IS NOT NULL  AND PR.CODPLANCUENTA IS NOT NULL  AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0 "

        Try
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            ser = New ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir()

            Dim codConCompra As Long = sentFuncion.MaximoMas1("CODCONCOMPRA", "CONCOMPRAS", cnn)
            Dim numCompra As Long = objLibroCompra.NuevaCompra(codEmpresa)

            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            sql = ""

            cuentaIva = CargarParametrosContables(codEmpresa, "CUENTAIVADEBE")

            While dr.Read()
                importeExenta = dr("IMPORTEEXENTA")
                importeExenta = importeExenta.Replace(".", "")
                importeExenta = importeExenta.Replace(",", ".")

                importeGravada = dr("IMPORTEGRAVADA")
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")

                importeBaseImponible = importeGravada

                importeIva = dr("IMPORTEIVA")
                importeIva = importeIva.Replace(".", "")
                importeIva = importeIva.Replace(",", ".")

                importeGravada = dr("IMPORTEGRAVADA") + dr("IMPORTEIVA")
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")

                importeRetencion = dr("IMPORTERETENCION")
                importeRetencion = importeRetencion.Replace(".", "")
                importeRetencion = importeRetencion.Replace(",", ".")

                cotizacion1 = dr("COTIZACION1")
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")

                cotizacion2 = dr("COTIZACION2")
                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")

                cuentaH = dr("CUENTAHABER")
                cuentaD = dr("CUENTADEBE")

                If Not dr("CODTIPOGASTODET") = 0 Then codTipoGastoDet = dr("CODTIPOGASTODET")
                If Not dr("CODCENTRO") = 0 Then cenCosto = dr("CODCENTRO") Else cenCosto = 0

                comentarioD = "Nº: " & AllTrim(dr("NUMCOMPROBANTE")) & " - " & dr("PROVEEDOR")
                comentarioH = "Nº: " & AllTrim(dr("NUMCOMPROBANTE")) & " - " & dr("PROVEEDOR")

                Dim largoH As Integer
                Dim largoD As Integer = comentarioD.Length
                largoH = comentarioH.Length
                If largoD > 80 Then comentarioD = comentarioD.Remove(80, largoD - 80)
                If largoH > 80 Then comentarioH = comentarioH.Remove(80, largoH - 80)

                Dim conLinea As Integer

                If dr("MAGICIVA") = 0 And dr("IMPORTEGRAVADA") <> 0 Then
                    sql = sql & "INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA,  IMPORTEBASEIMPO, COTIZACION1, COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET, CODIVA, PORCENTAJEIVA, COHEFICIENTE) VALUES( " & codConCompra & ", " &
                        dr("CODCOMPRA") & ", " & numCompra & ", " & dr("CODCOMPROBANTE") & ", " & dr("CODSUCURSAL") & ", " &
                        cenCosto & ", NULL, " & dr("CODMONEDA") & ", " & codUsuario & ", " & codEmpresa & ", " & dr("CODPROVEEDOR") & ", " &
                        cuentaH & ", " & cuentaD & ", " & cuentaIva & ", '" & comentarioD.Replace("'", "''") & "', '" & comentarioH.Replace("'", "''") & "', '" & CStr(dr("NUMCOMPROBANTE")).Replace("'", "''") & "', " &
                        "'" & dr("FECCOMPROBANTE") & "', " & tipoIva & ", " & importeExenta & ", " &
                        importeRetencion & ", " & importeGravada & ", " & importeIva & ", " & importeBaseImponible & ", " &
                        cotizacion1 & ", " & cotizacion2 & ", GETDATE(), 0, " & codTipoGastoDet & ", " &
                        codIva & ", " & porcentajeIva & ", " & coheficienteIva & ") " & vbCrLf
                Else
                    sql = sql & "INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA,  IMPORTEBASEIMPO, COTIZACION1, COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET) VALUES( " & codConCompra & ", " &
                        dr("CODCOMPRA") & ", " & numCompra & ", " & dr("CODCOMPROBANTE") & ", " & dr("CODSUCURSAL") & ", " &
                        cenCosto & ", NULL, " & dr("CODMONEDA") & ", " & codUsuario & ", " & codEmpresa & ", " & dr("CODPROVEEDOR") & ", " &
                        "NULL, NULL, NULL, '" & comentarioD.Replace("'", "''") & "', '" & comentarioH.Replace("'", "''") & "', '" & CStr(dr("NUMCOMPROBANTE")).Replace("'", "''") & "', " &
                        "'" & dr("FECCOMPROBANTE") & "', " & tipoIva & ", " & importeExenta & ", " &
                        importeRetencion & ", " & importeGravada & ", " & importeIva & ", " & importeBaseImponible & ", " &
                        cotizacion1 & ", " & cotizacion2 & ", GETDATE(), 0, " & codTipoGastoDet & ") " & vbCrLf

                    sql1 = ""
                    sql1 = "SELECT CODIVA AS CODIVA, IMPORTE AS IMPORTE, IMPUESTO AS IMPUESTO FROM MAGICIVA WHERE CODCOMPRA = " & dr("CODCOMPRA")

                    Try
                        cmd1.Connection = cnn1
                        cmd1.CommandText = sql1
                        dr1 = cmd1.ExecuteReader()

                        While dr1.Read()
                            importeIva = dr1("IMPORTE")
                            importeIva = importeIva.Replace(".", "")
                            importeIva = importeIva.Replace(",", ".")

                            If dr("DECIMALES") = 0 Then
                                impuesto = Math.Round(dr1("IMPUESTO"), 0)
                                impuesto = impuesto.Replace(".", "")
                                impuesto = impuesto.Replace(",", ".")
                            Else
                                impuesto = Math.Round(dr1("IMPUESTO"), canDecimales)
                                impuesto = impuesto.Replace(".", "")
                                impuesto = impuesto.Replace(",", ".")
                            End If

                            sql = sql & "INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) VALUES(" & dr1("CODIVA") & ", " & importeIva & ", " & codConCompra & ", " &
                                impuesto & ") " & vbCrLf
                        End While
                    Catch ex As Exception
                        Throw
                    Finally
                        dr1.Close()
                    End Try
                End If

                conLinea = 0
                conLinea = conLinea + 1
                sql = sql & " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONCOMPRASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)  INSERT INTO CONCOMPRASDETALLE  ( codconcompra, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario)  VALUES ( " & codConCompra & ", " & conLinea & ", " &
                    dr("CUENTADEBE") & ", " & importeExenta & " , " & importeBaseImponible & " , 0 , '" & comentarioD.Replace("'", "''") & "' )" & vbCrLf

                conLinea = conLinea + 1
                sql = sql & " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONCOMPRASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)  INSERT INTO CONCOMPRASDETALLE  ( codConCompra, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario)  VALUES ( " & codConCompra & ", " & conLinea & ", " &
                    dr("CUENTAHABER") & ", " & importeExenta & " , " & importeGravada & " , 1 , '" & comentarioH.Replace("'", "''") & "' )" & vbCrLf

                codConCompra = codConCompra + 1
                numCompra = numCompra + 1
            End While

            If sql = "" Then
                Return "No existen comprobantes para la integración!"
            End If
        Catch ex As Exception
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
            ser.Cerrar(cnn1)
        End Try

        Try
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprasProveedores")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.OkOnly)
            Try
                myTrans.Rollback("ComprasProveedores")
            Catch sqlEx As Exception
                If Not myTrans Is Nothing AndAlso Not myTrans.Connection Is Nothing Then
                    Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
                End If
            End Try
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
        End Try

        Return "El proceso de integración ha culminado satisfactoriamente!"
    End Function

End Class
