Imports BD
Imports System.Data.SqlClient
Imports Funcion
Imports SentLibroCompra
Imports SentLibroVentas
Imports SentParametros

Partial Public Class IntegracionContable

    Public Function VentasClientes(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal CodCentroCosto As Long, _
    ByVal condicionesVentas As String) As String
        Dim libroVentas As New SentLibroVentas.LibroVenta
        sql = ""
        '** Validamos que existan comprobantes a integrar 
  
        sql = "SELECT V.CODVENTA AS CODVENTA, V.NUMVENTA AS NUMCOMPROBANTE, V.CODMONEDA AS CODMONEDA, V.CODSUCURSAL AS CODSUCURSAL, V.CODUSUARIO AS CODUSUARIO, V.CODEMPRESA AS CODEMPRESA, V.CODCLIENTE AS CODCLIENTE, V.CODCOMPROBANTE AS CODCOMPROBANTE, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECCOMPROBANTE, CL.CODPLANCUENTA AS CUENTADEBE, TC.CODPLANCUENTA AS CUENTAHABER, TOTALEXENTA AS IMPORTEEXENTA,  TOTALGRAVADA IMPORTEGRAVADA, TOTALIVA AS IMPORTEIVA, 0 AS IMPORTERETENCION, CASE WHEN V.ESTADO <> 1 THEN 0 ELSE 1 END AS ANULADO, V.COTIZACION1 AS COTIZACION1, V.COTIZACION2 AS COTIZACION2, ISNULL(V.TIPOVENTA, 0) AS TIPOIVA, ISNULL(V.MODALIDADPAGO, 1) AS MODALIDADPAGO, (SELECT COUNT(MI.CODVENTA) FROM MAGICIVA MI WHERE MI.CODVENTA = V.CODVENTA) AS MAGICIVA,  RTRIM (CL.APELLIDO)+ ' ' + RTRIM(CL.NOMBRE) AS CLIENTE FROM VENTAS V, SUCURSAL S, CLIENTES CL, TIPOCOMPROBANTE TC WHERE V.CODCLIENTE = CL.CODCLIENTE AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND V.CODEMPRESA = " & codEmpresa & " AND TC.CODPLANCUENTA IS NOT NULL AND CL.CODPLANCUENTA IS NOT NULL AND V.ESTADO <> 0  AND (SELECT COUNT(CODVENTA) FROM VENTASDETALLE WHERE CODVENTA = V.CODVENTA ) = 0 AND (SELECT COUNT(CODCONPARAMETRO) FROM CONPARAMETRO WHERE CODEMPRESA = " & codEmpresa & "  AND CUENTAVENTAEXENTA IS NULL) = 0 AND (SELECT COUNT(CODCONPARAMETRO) FROM CONPARAMETRO WHERE CODEMPRESA = " & codEmpresa & " AND CUENTAVENTAGRAVADA IS NULL) = 0 AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0  " & condicionesVentas & "  ORDER BY FECCOMPROBANTE "
        Try
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            ser = New ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir()

            '*** Traemos el maximo de los cod
            Dim codVentasParcial As Long = sentFuncion.MaximoMas1("CODCONVENTAS", "CONVENTAS", cnn)
            Dim CodConVentas As Long = libroVentas.NuevaVenta(codEmpresa)

            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            sql = ""
            'integrar los detalles

            Dim vuelta As Integer
            Dim numComprobante As String

            Dim codigoExcento As String = Me.CargarParametrosContables(codEmpresa, "CUENTAVENTAEXENTA")
            Dim codigoGravado As String = Me.CargarParametrosContables(codEmpresa, "CUENTAVENTAGRAVADA")
            If codigoExcento = "" Then
                codigoExcento = "NULL"
            End If

            If codigoGravado = "" Then
                codigoGravado = "NULL"
            End If
            sql1 = ""

            sql1 = "SELECT ISNULL(MAX(CUENTAHABER),0) AS CUENTAIVA FROM IVA WHERE CODIVA = " & codIva & " AND CODEMPRESA = " & codEmpresa & " "

            Try
                cmd1.Connection = cnn1
                cmd1.CommandText = sql1
                dr1 = cmd1.ExecuteReader
                While dr1.Read
                    cuentaIva = dr1.Item("CUENTAIVA")
                End While
            Catch ex As Exception
                Throw
            Finally
                If Not (dr1 Is Nothing) Then dr1.Close()

            End Try

            If cuentaIva = "0" Then
                cuentaIva = "NULL"
            End If

            While dr.Read
                importeExenta = dr.Item("IMPORTEEXENTA")
                importeExenta = importeExenta.Replace(".", "")
                importeExenta = importeExenta.Replace(",", ".")



                importeGravada = dr.Item("IMPORTEGRAVADA")
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")

                importeBaseImponible = importeGravada

                numComprobante = dr.Item("IMPORTEIVA")
                numComprobante = numComprobante.Replace(".", "")
                numComprobante = numComprobante.Replace(",", ".")

                importeGravada = dr.Item("IMPORTEGRAVADA") + dr.Item("IMPORTEIVA")
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")


                importeRetencion = "0"

                cotizacion1 = dr.Item("COTIZACION1")
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")

                cotizacion2 = dr.Item("COTIZACION2")
                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")

                cuentaD = dr.Item("CUENTADEBE")
                cuentaH = dr.Item("CUENTAHABER")
                comentarioD = "FAC.Nº: " + Funcion.Cadenas.AllTrim(dr.Item("NUMCOMPROBANTE")) + " _ " & dr.Item("CLIENTE")
                comentarioH = "FAC.Nº: " + Funcion.Cadenas.AllTrim(dr.Item("NUMCOMPROBANTE")) + " _ " & dr.Item("CLIENTE")

                Dim largoC As Integer
                Dim largoF As Integer

                largoC = comentarioD.Length
                largoF = comentarioH.Length
                If largoC > 80 Then
                    comentarioD = comentarioD.Remove(80, largoC - 80)
                End If

                If largoF > 80 Then
                    comentarioH = comentarioH.Remove(80, largoF - 80)
                End If

                comentarioD = comentarioD.Replace("'", "''")
                comentarioH = comentarioH.Replace("'", "''")

                If dr.Item("MAGICIVA") = 0 And dr.Item("IMPORTEGRAVADA") <> 0 Then

                    sql = sql + "INSERT INTO CONVENTAS(" & _
                    "CODCONVENTAS, CODVENTA, NUMVENTA, " & _
                    "CODUSUARIO, CODEMPRESA, CODCOMPROBANTE, CODSUCURSAL, " & _
                    "CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, CUENTAI, " & _
                    "COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, " & _
                    "TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, IMPORTEBASEIMPO, CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION) " & _
                    "VALUES(" & codVentasParcial & ", " & _
                    dr.Item("CODVENTA") & ", " & _
                    CodConVentas & ", " & _
                    codUsuario & " , " & codEmpresa & ", " & "" & _
                    dr.Item("CODCOMPROBANTE") & ", " & _
                    dr.Item("CODSUCURSAL") & ",  " & _
                    dr.Item("CODMONEDA") & ",  " & "" & _
                    dr.Item("CODCLIENTE") & ", " & _
                    cuentaH & ", " & _
                    cuentaD & ", " & cuentaIva & ", '" & _
                    comentarioD & "', '" & comentarioH & "', " & "'" & _
                    Convert.ToString(dr.Item("NUMCOMPROBANTE")).Replace("'", "''") & "', '" & _
                    dr.Item("FECCOMPROBANTE") & "', " & tipoIva & ", " & "" & _
                    importeExenta & ", " & _
                    importeRetencion & ", " & _
                    importeGravada & ", " & "" & _
                    numComprobante & ", " & _
                    cotizacion1 & ", " & _
                    cotizacion2 & ", " & "GETDATE(), " & "" & importeBaseImponible & ", " & CodCentroCosto & ", 0, 0, " & "" & dr.Item("ANULADO") & ", 0)" & vbNewLine
                Else
                    sql = sql + "INSERT INTO CONVENTAS(" & _
                    "CODCONVENTAS, CODVENTA, NUMVENTA, " & _
                    "CODUSUARIO, CODEMPRESA, CODCOMPROBANTE, CODSUCURSAL, " & _
                    "CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, " & _
                    "COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, " & _
                    "TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, IMPORTEBASEIMPO, CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION) " & _
                    "VALUES(" & codVentasParcial & ", " & _
                    dr.Item("CODVENTA") & ", " & _
                    CodConVentas & ", " & _
                    codUsuario & " , " & codEmpresa & ", " & "" & _
                    dr.Item("CODCOMPROBANTE") & ", " & _
                    dr.Item("CODSUCURSAL") & ",  " & _
                    dr.Item("CODMONEDA") & ",  " & "" & _
                    dr.Item("CODCLIENTE") & ", " & _
                    cuentaH & ", " & _
                    cuentaD & ", '" & _
                    comentarioD & "', '" & comentarioH & "', " & "'" & _
                    Convert.ToString(dr.Item("NUMCOMPROBANTE")).Replace("'", "''") & "', '" & _
                    dr.Item("FECCOMPROBANTE") & "', " & tipoIva & ", " & "" & _
                    importeExenta & ", " & _
                    importeRetencion & ", " & _
                    importeGravada & ", " & "" & _
                    numComprobante & ", " & _
                    cotizacion1 & ", " & _
                    cotizacion2 & ", " & "GETDATE(), " & "" & importeBaseImponible & ", " & CodCentroCosto & ", 0, 0, " & "" & dr.Item("ANULADO") & ", 0)" & vbNewLine


                    sql1 = ""
                    sql1 = "SELECT CODIVA AS CODIVA, IMPORTE AS IMPORTE, IMPUESTO AS IMPUESTO FROM MAGICIVA WHERE CODVENTA = " & dr.Item("CODVENTA") & ""
                    '** Ejecutamos los comprobantes
                    Try
                        cmd1.Connection = cnn1
                        cmd1.CommandText = sql1
                        dr1 = cmd1.ExecuteReader
                        While dr1.Read
                            numComprobante = dr1.Item("IMPORTE")
                            numComprobante = numComprobante.Replace(".", "")
                            numComprobante = numComprobante.Replace(",", ".")

                            impuesto = dr1.Item("IMPUESTO")
                            impuesto = impuesto.Replace(".", "")
                            impuesto = impuesto.Replace(",", ".")

                            sql = sql + "INSERT INTO MAGICIVA(" & _
                            "CODIVA, IMPORTE, CODCONVENTAS, IMPUESTO) " & _
                            "VALUES(" & _
                            dr1.Item("CODIVA") & ", " & _
                            numComprobante & ", " & _
                            codVentasParcial & ", " & "" & _
                             impuesto & ") " & vbNewLine

                        End While
                    Catch ex As Exception
                        Throw
                    Finally
                        dr1.Close()

                    End Try
                End If

                vuelta = 0
                vuelta = vuelta + 1
                '** Cargamos los detalles 
                sql = sql + " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & "  INSERT INTO CONVENTASDETALLE " & _
                          " ( codconventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                          " VALUES ( " & codVentasParcial & ", " & vuelta & ", " & dr.Item("CUENTADEBE") & "," & importeExenta & " , " & importeGravada & " , 0 , '" & comentarioD & "' )" & vbNewLine


                If dr.Item("IMPORTEEXENTA") <> 0 Then
                    vuelta = vuelta + 1
                    sql = sql + " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & "  INSERT INTO CONVENTASDETALLE " & _
                          " ( codConventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                          " VALUES ( " & codVentasParcial & ", " & vuelta & ", " & codigoExcento & ", " & importeExenta & " , 0, 1 , '" & comentarioH & "' )" & vbNewLine
                End If
                If dr.Item("IMPORTEGRAVADA") <> 0 Then
                    vuelta = vuelta + 1
                    sql = sql + " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & "  INSERT INTO CONVENTASDETALLE " & _
                          " ( codConventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                          " VALUES ( " & codVentasParcial & ", " & vuelta & ", " & codigoGravado & ", 0 , " & importeBaseImponible & " , 1 , '" & comentarioH & "' )" & vbNewLine
                End If
                If dr.Item("MAGICIVA") = 0 And dr.Item("IMPORTEGRAVADA") <> 0 Then

                    comentarioH = ""
                    vuelta = vuelta + 1
                    sql = sql + " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & "  INSERT INTO CONVENTASDETALLE " & _
                          " ( codConventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                          " VALUES ( " & codVentasParcial & ", " & vuelta & ", " & cuentaIva & ", 0 , " & numComprobante & " , 1 , '" & comentarioH & "' )" & vbNewLine

                End If
                codVentasParcial = codVentasParcial + 1
                CodConVentas = CodConVentas + 1
            End While

            If sql = "" Then
                Return "No existen comprobantes para la integración!"
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return "Ha ocurrido un error al iniciar la integración. Verifique los parametros!"
        Finally
            ser.Cerrar(cnn)
            If Not (cnn1 Is Nothing) Then ser.Cerrar(cnn1)
        End Try

        '*** INTEGRAR
        myTrans = Nothing
        Try
            ser = New ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableClientes")
            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                If Not (myTrans Is Nothing) Then myTrans.Rollback("IntegracionContableClientes")
            Catch ex1 As SqlException
                If Not myTrans.Connection Is Nothing Then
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
