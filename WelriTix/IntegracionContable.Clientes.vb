Imports Funcion.Cadenas
Imports Funcion.ConversionesString
Imports System
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Net.Mail

Partial Public Class IntegracionContable

    Public Function Clientes(ByVal codEmpresa As Long, _
                            ByVal codUsuario As Long) As String
        Dim librov As New SentLibroVentas.LibroVenta
        sql = ""

        sql = "SELECT V.CODVENTA AS CODVENTA, V.NUMVENTA AS NUMCOMPROBANTE, " & _
        "V.CODMONEDA AS CODMONEDA, V.CODSUCURSAL AS CODSUCURSAL, " & _
        "V.CODUSUARIO AS CODUSUARIO, V.CODEMPRESA AS CODEMPRESA, " & _
        "V.CODCLIENTE AS CODCLIENTE, V.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
        "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECCOMPROBANTE, " & _
        "CL.CODPLANCUENTA AS CUENTADEBE, " & _
        "TC.CODPLANCUENTA AS CUENTAHABER, " & _
        "TOTALEXENTA AS IMPORTEEXENTA,  " & _
        "TOTALGRAVADA IMPORTEGRAVADA, TOTALIVA AS IMPORTEIVA, " & _
        "0 AS IMPORTERETENCION, " & _
        "CASE WHEN V.ESTADO <> 1 THEN 0 ELSE 1 END AS ANULADO, " & _
        "V.COTIZACION1 AS COTIZACION1, " & _
        "V.COTIZACION2 AS COTIZACION2, " & _
        "ISNULL(V.TIPOVENTA, 0) AS TIPOIVA, " & _
        "ISNULL(V.MODALIDADPAGO, 1) AS MODALIDADPAGO, " & _
        "(SELECT COUNT(MI.CODVENTA) FROM MAGICIVA MI WHERE MI.CODVENTA = V.CODVENTA) AS MAGICIVA, " & _
        " RTRIM (CL.APELLIDO)+ ' ' + RTRIM(CL.NOMBRE) AS CLIENTE " & _
        "FROM VENTAS V, SUCURSAL S, CLIENTES CL, TIPOCOMPROBANTE TC " & _
        "WHERE V.CODCLIENTE = CL.CODCLIENTE " & _
        "AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "AND V.CODEMPRESA = " & codEmpresa & " " & _
        "AND S.NUMSUCURSAL " & sucursal & " AND TC.CODPLANCUENTA IS NOT NULL AND CL.CODPLANCUENTA IS NOT NULL " & _
        "AND TC.OTROS=0 AND V.ESTADO <> 0  AND (SELECT COUNT(CODVENTA) FROM VENTASDETALLE WHERE CODVENTA = V.CODVENTA ) = 0 " & _
        "AND (SELECT COUNT(CV.CODVENTA) FROM CONVENTAS CV WHERE CV.CODVENTA = V.CODVENTA) = 0 " & _
        " " & condiciones & "  ORDER BY FECCOMPROBANTE "

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir

            ser = New BD.ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir

            Dim codigo As Long
            Dim canConvetas As Long

            codigo = sentFuncion.MaximoMas1("CODCONVENTAS", "CONVENTAS", cnn)
            canConvetas = librov.NuevaVenta(codEmpresa)
            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            sql = ""

            porcentajeIva = porcentajeIva.Replace(".", "")
            porcentajeIva = porcentajeIva.Replace(",", ".")
            coheficienteIva = coheficienteIva.Replace(".", "")
            coheficienteIva = coheficienteIva.Replace(",", ".")

            Dim iva As String
            Dim numComentarioD As Integer
            Dim numComentarioH As Integer

            Dim cuentaVentaExenta As String
            Dim cuentaVentaGravada As String

            cuentaVentaExenta = CargarParametrosContables(codEmpresa, "CUENTAVENTAEXENTA")
            cuentaVentaGravada = CargarParametrosContables(codEmpresa, "CUENTAVENTAGRAVADA")

            If cuentaVentaExenta = "" Then
                cuentaVentaExenta = "NULL"
            End If
            If cuentaVentaGravada = "" Then
                cuentaVentaGravada = "NULL"
            End If


            sql1 = ""
            sql1 = "SELECT ISNULL(MAX(CUENTAHABER),0) AS CUENTAIVA FROM IVA WHERE CODIVA = " & codIva & " AND CODEMPRESA = " & codEmpresa & " "

            Try
                cmd1.Connection = cnn1
                cmd1.CommandText = sql1
                dr1 = cmd1.ExecuteReader
                While dr1.Read
                    cuentaIva = dr1!CUENTAIVA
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

                'SETEA VALORES BASICOS COMO CODIGO DE CONVENTA
                importeExenta = dr!IMPORTEEXENTA
                importeExenta = importeExenta.Replace(".", "") : importeExenta = importeExenta.Replace(",", ".")
                importeGravada = dr!IMPORTEGRAVADA
                importeGravada = importeGravada.Replace(".", "") : importeGravada = importeGravada.Replace(",", ".")
                importeBaseImponible = importeGravada
                iva = dr!IMPORTEIVA
                iva = iva.Replace(".", "") : iva = iva.Replace(",", ".")
                'agregado 12-04-2010
                'AGOSTO 2013  + IVA OBTENIDO EN VENTA 
                importeGravada = CStr(dr!IMPORTEGRAVADA + dr!IMPORTEIVA)
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")
                importeRetencion = "0"
                cotizacion1 = dr!COTIZACION1
                cotizacion1 = cotizacion1.Replace(".", "") : cotizacion1 = cotizacion1.Replace(",", ".")
                cotizacion2 = dr!COTIZACION2
                cotizacion2 = cotizacion2.Replace(".", "") : cotizacion2 = cotizacion2.Replace(",", ".")

                cuentaD = dr!CUENTADEBE
                cuentaH = dr!CUENTAHABER
                comentarioD = "Venta s/ Doc.Nº: " & AllTrim(dr!NUMCOMPROBANTE) & " del " & dr!FECCOMPROBANTE & " " & dr!CLIENTE
                comentarioH = "Venta s/ Doc.Nº: " & AllTrim(dr!NUMCOMPROBANTE) & " del " & dr!FECCOMPROBANTE & " " & dr!CLIENTE
                numComentarioD = comentarioD.Length
                numComentarioH = comentarioH.Length

                If numComentarioD > 80 Then
                    comentarioD = comentarioD.Remove(80, numComentarioD - 80)
                End If
                If numComentarioH > 80 Then
                    comentarioH = comentarioH.Remove(80, numComentarioH - 80)
                End If
                comentarioD = comentarioD.Replace("'", "''")
                comentarioH = comentarioH.Replace("'", "''")
                Dim numComprobante As String = Convert.ToString(dr!NUMCOMPROBANTE).Replace("'", "''")
                Dim fila As Integer
                If dr!MAGICIVA = 0 And dr!IMPORTEGRAVADA <> 0 Then
                    sql = sql & "INSERT INTO CONVENTAS" & _
                   "(CODCONVENTAS, CODVENTA, NUMVENTA, CODUSUARIO, CODEMPRESA, CODCOMPROBANTE, " & _
                   "CODSUCURSAL, CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, " & _
                   "COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, " & _
                   "IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, " & _
                   "IMPORTEBASEIMPO, CODCENTRO, DESDETICKET, HASTATICKET, CODIVA, PORCENTAJEIVA, COHEFICIENTE, ANULADO, ACCION) " & _
                   "VALUES(" & codigo & ", " & dr!CODVENTA & ", " & _
                   canConvetas & ", " & codUsuario & " , " & _
                   codEmpresa & ", " & "" & _
                   dr!CODCOMPROBANTE & ", " & dr!CODSUCURSAL & ",  " & _
                   dr!CODMONEDA & ",  " & "" & dr!CODCLIENTE & ", " & _
                   cuentaH & ", " & cuentaD & ", " & cuentaIva & ", '" & comentarioD & "', " & _
                   "'" & comentarioH & "', " & "'" & numComprobante & _
                   "', '" & dr!FECCOMPROBANTE & "', " & tipoIva & ", " & "" & _
                   importeExenta & ", " & importeRetencion & ", " & importeGravada & ", " & _
                   "" & iva & ", " & cotizacion1 & ", " & cotizacion2 & ", " & _
                   "GETDATE(), " & "" & importeBaseImponible & ", " & cenCosto & _
                   ", 0, 0, " & codIva & ", " & "" & porcentajeIva & ", " & coheficienteIva & ", " & _
                   dr!ANULADO & ", 0" & _
                   ")" & vbCrLf
                Else
                    sql = sql & "INSERT INTO CONVENTAS" & _
                   "(CODCONVENTAS, CODVENTA, NUMVENTA, CODUSUARIO, CODEMPRESA, CODCOMPROBANTE, " & _
                   "CODSUCURSAL, CODMONEDA, CODCLIENTE, CUENTAH, CUENTAD, COMENTARIOD, " & _
                   "COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, " & _
                   "IMPORTEGRABADA, IMPORTEIVA, COTIZACION1, COTIZACION2, FECGRA, " & _
                   "IMPORTEBASEIMPO, CODCENTRO, DESDETICKET, HASTATICKET, ANULADO, ACCION) " & _
                   "VALUES(" & codigo & ", " & dr!CODVENTA & ", " & _
                   canConvetas & ", " & codUsuario & " , " & _
                   codEmpresa & ", " & "" & _
                   dr!CODCOMPROBANTE & ", " & dr!CODSUCURSAL & ",  " & _
                   dr!CODMONEDA & ",  " & "" & dr!CODCLIENTE & ", " & _
                   cuentaH & ", " & cuentaD & ", '" & comentarioD & "', " & _
                   "'" & comentarioH & "', " & "'" & numComprobante & _
                   "', '" & dr!FECCOMPROBANTE & "', " & tipoIva & ", " & "" & _
                   importeExenta & ", " & importeRetencion & ", " & importeGravada & ", " & _
                   "" & iva & ", " & cotizacion1 & ", " & cotizacion2 & ", " & _
                   "GETDATE(), " & "" & importeBaseImponible & ", " & cenCosto & _
                   ", 0, 0, " & "" & dr!ANULADO & ", 0" & _
                   ")" & vbCrLf

                    sql1 = ""
                    sql1 = "SELECT CODIVA AS CODIVA, IMPORTE AS IMPORTE, IMPUESTO AS IMPUESTO FROM MAGICIVA WHERE CODVENTA = " & dr!CODVENTA & ""
                    Try
                        cmd1.Connection = cnn1
                        cmd1.CommandText = sql1
                        dr1 = cmd1.ExecuteReader
                        While dr1.Read
                            iva = dr1!IMPORTE
                            iva = iva.Replace(".", "")
                            iva = iva.Replace(",", ".")
                            impuesto = dr1!IMPUESTO
                            impuesto = impuesto.Replace(".", "")
                            impuesto = impuesto.Replace(",", ".")
                            sql = sql & "INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONVENTAS, IMPUESTO) VALUES(" & dr1!CODIVA & ", " & iva & ", " & _
                            codigo & ", " & "" & impuesto & ") " & vbCrLf
                        End While
                    Catch ex As Exception
                        Throw
                    Finally
                        dr1.Close()
                    End Try
                End If
                fila = 0
                fila = fila + 1
                sql = sql & _
                " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                " INSERT INTO CONVENTASDETALLE " & _
                " ( codconventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                " VALUES ( " & codigo & ", " & fila & ", " & dr!CUENTADEBE & "," _
                & importeExenta & " , " & importeGravada & " , 0 , '" & comentarioD & "' )" & vbCrLf
                If dr!IMPORTEEXENTA <> 0 Then
                    fila = fila + 1
                    sql = sql & _
                    " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                    " INSERT INTO CONVENTASDETALLE " & _
                    " ( codConventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                    " VALUES ( " & codigo & ", " & fila & ", " & cuentaVentaExenta & ", " & importeExenta & " , 0, 1 , '" & comentarioH & "' )" & vbCrLf
                End If
                If dr!IMPORTEGRAVADA <> 0 Then
                    fila = fila + 1
                    sql = sql & _
                    " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                    " INSERT INTO CONVENTASDETALLE " & _
                    " ( codConventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                    " VALUES ( " & codigo & ", " & fila & ", " & cuentaVentaGravada & ", 0 , " & importeBaseImponible & " , 1 , '" & comentarioH & "' )" & vbCrLf
                End If
                If dr!MAGICIVA = 0 And dr!IMPORTEGRAVADA <> 0 Then
                    comentarioH = ""
                    fila = fila + 1
                    sql = sql & _
                    " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[CONVENTASDETALLE]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                    " INSERT INTO CONVENTASDETALLE " & _
                    " ( codConventas, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                    " VALUES ( " & codigo & ", " & fila & ", " & cuentaIva & ", 0 , " & iva & " , 1 , '" & comentarioH & "' )" & vbCrLf
                End If
                codigo = codigo + 1
                canConvetas = canConvetas + 1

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


        myTrans = Nothing
        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir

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
                If Not (myTrans.Connection Is Nothing) Then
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
