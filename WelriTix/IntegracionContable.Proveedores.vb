Option Strict Off
Imports System.Data.SqlClient

Partial Public Class IntegracionContable

    Public Function Proveedores(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal canDecimales As Integer) As String
        Dim l As New SentLibroCompra.LibroCompra

        Dim codigoEncabezado, codigoCuerpo As Long

        sql = "SELECT C.CODCOMPRA AS CODCOMPRA, C.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
              " C.CODSUCURSAL AS CODSUCURSAL, C.CODMONEDA AS CODMONEDA, M.DECIMALES AS DECIMALES, C.CODUSUARIO AS CODUSUARIO, " & _
              " C.CODEMPRESA AS CODEMPRESA, C.CODPROVEEDOR AS CODPROVEEDOR, " & _
              " RTRIM(C.NUMCOMPRA) AS NUMCOMPROBANTE, C.FECHACOMPRA AS FECCOMPROBANTE, " & _
              " C.TOTALEXENTA AS IMPORTEEXENTA, " & _
              " ISNULL((SELECT SUM(P.IMPMONEDACOMPRA) FROM PAGORETENFACTURA P " & _
              " WHERE P.CODCOMPRA = C.CODCOMPRA GROUP BY P.CODCOMPRA), 0) AS IMPORTERETENCION, " & _
              " C.TOTALGRAVADA AS IMPORTEGRAVADA, " & _
              " C.TOTALIVA AS IMPORTEIVA, C.COTIZACION1 AS COTIZACION1, C.COTIZACION2 AS COTIZACION2, " & _
              " TG.CODPLANCUENTA AS CUENTADEBE, " & _
              " PR.CODPLANCUENTA AS CUENTAHABER, " & _
              " ISNULL(C.CODTIPOGASTODET, 0) AS CODTIPOGASTODET, " & _
              " ISNULL(C.CODCENTRO, 0) AS CODCENTRO, " & _
              " (SELECT COUNT(MI.CODCOMPRA) FROM MAGICIVA MI WHERE MI.CODCOMPRA = C.CODCOMPRA) AS MAGICIVA, " & _
              " RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR " & _
              " FROM COMPRAS C, SUCURSAL S, PROVEEDOR PR, TIPOGASTODET TG, MONEDA M, TIPOCOMPROBANTE T " & _
              " WHERE C.CODPROVEEDOR = PR.CODPROVEEDOR " & _
              " AND C.CODSUCURSAL = S.CODSUCURSAL " & _
              " AND C.CODTIPOGASTODET = TG.CODTIPOGASTODET " & _
              " AND C.CODMONEDA = M.CODMONEDA " & _
              " AND C.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              " AND C.ESTADO = 5 AND T.OTROS=0 " & _
              " AND C.CODEMPRESA = " & codEmpresa & _
              " AND S.NUMSUCURSAL " & sucursal & _
              " AND TG.CODPLANCUENTA IS NOT NULL " & _
              " AND PR.CODPLANCUENTA IS NOT NULL " & _
              " AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0 " & condiciones

        Try
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()

            ser = New BD.ABD
            cnn1 = New SqlConnection
            cnn1 = ser.Abrir()

            codigoEncabezado = sentFuncion.MaximoMas1("CODCONCOMPRA", "CONCOMPRAS", cnn)
            codigoCuerpo = l.NuevaCompra(codEmpresa)

            cmd.Connection = cnn
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            sql = ""

            cuentaIva = Me.CargarParametrosContables(codEmpresa, "CUENTAIVADEBE")

            While dr.Read = True

                importeExenta = dr("IMPORTEEXENTA") : importeExenta = importeExenta.Replace(".", "") : importeExenta = importeExenta.Replace(",", ".")
                importeGravada = dr("IMPORTEGRAVADA") : importeGravada = importeGravada.Replace(".", "") : importeGravada = importeGravada.Replace(",", ".")
                importeBaseImponible = importeGravada

                importeIva = dr("IMPORTEIVA") : importeIva = importeIva.Replace(".", "") : importeIva = importeIva.Replace(",", ".")

                importeGravada = dr("IMPORTEGRAVADA") + dr("IMPORTEIVA")
                importeGravada = importeGravada.Replace(".", "")
                importeGravada = importeGravada.Replace(",", ".")

                importeRetencion = dr("IMPORTERETENCION") : importeRetencion = importeRetencion.Replace(".", "") : importeRetencion = importeRetencion.Replace(",", ".")

                cotizacion1 = dr("COTIZACION1") : cotizacion1 = cotizacion1.Replace(".", "") : cotizacion1 = cotizacion1.Replace(",", ".")
                cotizacion2 = dr("COTIZACION2") : cotizacion2 = cotizacion2.Replace(".", "") : cotizacion2 = cotizacion2.Replace(",", ".")

                cuentaH = dr("CUENTAHABER")
                cuentaD = dr("CUENTADEBE")

                If Not dr("CODTIPOGASTODET") = 0 Then
                    codTipoGastoDet = dr("CODTIPOGASTODET")
                End If

                If Not dr("CODCENTRO") = 0 Then
                    cenCosto = dr("CODCENTRO")
                Else
                    cenCosto = 0
                End If

                comentarioD = "Compra s/ Doc.Nº: " & Funcion.Cadenas.AllTrim(dr("NUMCOMPROBANTE")) & " del " & dr("FECCOMPROBANTE") & " " & dr("PROVEEDOR")
                comentarioH = "Compra s/ Doc.Nº: " & Funcion.Cadenas.AllTrim(dr("NUMCOMPROBANTE")) & " del " & dr("FECCOMPROBANTE") & " " & dr("PROVEEDOR")

                Dim largoD, largoH As Integer
                largoD = comentarioD.Length
                largoH = comentarioH.Length

                If largoD > 80 Then
                    comentarioD = comentarioD.Remove(80, largoD - 80)
                End If

                If largoH > 80 Then
                    comentarioH = comentarioH.Remove(80, largoH - 80)
                End If

                Dim comentarioDSql As String = comentarioD.Replace("'", "''")
                Dim comentarioHSql As String = comentarioH.Replace("'", "''")
                Dim numComprobanteSql As String = CStr(dr("NUMCOMPROBANTE")).Replace("'", "''")

                Dim lineaContable As Integer

                If dr("MAGICIVA") = 0 And dr("IMPORTEGRAVADA") <> 0 Then
                    sql = sql & "INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODCENTRO, " & _
                                "CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, CUENTAH, CUENTAD, CUENTAI, " & _
                                 "COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, " & _
                                 "IMPORTEGRABADA, IMPORTEIVA,  IMPORTEBASEIMPO, COTIZACION1, COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET, CODIVA, PORCENTAJEIVA, COHEFICIENTE) " & _
                                 "VALUES( " & codigoEncabezado & ", " & dr("CODCOMPRA") & ", " & codigoCuerpo & ", " & dr("CODCOMPROBANTE") & ", " & dr("CODSUCURSAL") & ", " & "" & cenCosto & ", NULL, " & dr("CODMONEDA") & ", " & codUsuario & ", " & codEmpresa & ", " & dr("CODPROVEEDOR") & ", " & "" & cuentaH & ", " & cuentaD & ", " & cuentaIva & ", '" & _
                                 comentarioDSql & "', '" & comentarioHSql & "', '" & numComprobanteSql & "', " & "'" & dr("FECCOMPROBANTE") & "', " & tipoIva & ", " & importeExenta & ", " & "" & importeRetencion & ", " & importeGravada & ", " & importeIva & ", " & importeBaseImponible & ", " & "" & cotizacion1 & ", " & cotizacion2 & ", GETDATE(), 0, " & codTipoGastoDet & ", " & "" & codIva & ", " & porcentajeIva & ", " & coheficienteIva & ") " & vbNewLine
                Else
                    sql = sql & "INSERT INTO CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, CODCENTRO, " & _
                                "CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, CUENTAH, CUENTAD, CUENTAI, " & _
                                 "COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA, IMPORTERETENCION, " & _
                                 "IMPORTEGRABADA, IMPORTEIVA,  IMPORTEBASEIMPO, COTIZACION1, COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET) " & _
                                 "VALUES( " & codigoEncabezado & ", " & dr("CODCOMPRA") & ", " & codigoCuerpo & ", " & dr("CODCOMPROBANTE") & ", " & dr("CODSUCURSAL") & ", " & "" & cenCosto & ", NULL, " & dr("CODMONEDA") & ", " & codUsuario & ", " & codEmpresa & ", " & dr("CODPROVEEDOR") & ", " & "NULL, NULL, NULL, '" & _
                                 comentarioDSql & "', '" & comentarioHSql & "', '" & numComprobanteSql & "', " & "'" & dr("FECCOMPROBANTE") & "', " & tipoIva & ", " & importeExenta & ", " & "" & importeRetencion & ", " & importeGravada & ", " & importeIva & ", " & importeBaseImponible & ", " & "" & cotizacion1 & ", " & cotizacion2 & ", GETDATE(), 0, " & codTipoGastoDet & ") " & vbNewLine

                    'Obtengo los datos de IVA para detectar el porcentaje.
                    sql1 = "" : sql1 = "SELECT CODIVA AS CODIVA, IMPORTE AS IMPORTE, " & _
                                       "IMPUESTO AS IMPUESTO FROM MAGICIVA WHERE CODCOMPRA = " & dr("CODCOMPRA") & ""
                    Try
                        cmd1.Connection = cnn1
                        cmd1.CommandText = sql1
                        dr1 = cmd1.ExecuteReader
                        While dr1.Read = True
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

                            sql = sql & "INSERT INTO MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & _
                                  "VALUES(" & dr1("CODIVA") & ", " & importeIva & ", " & codigoEncabezado & ", " & "" & impuesto & ") " & vbNewLine
                        End While
                    Catch ex As Exception
                        Throw
                    Finally
                        dr1.Close()
                    End Try
                End If

                lineaContable = 0
                lineaContable = lineaContable + 1
                sql = sql & " if exists " & _
                             "(select * from dbo.sysobjects " & _
                             "where id = object_id(N'[dbo].[CONCOMPRASDETALLE]') " & _
                             "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                            " INSERT INTO CONCOMPRASDETALLE " & _
                            " ( codconcompra, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                            " VALUES ( " & codigoEncabezado & ", " & lineaContable & ", " & dr("CUENTADEBE") & ", " & importeExenta & " , " & importeBaseImponible & " , 0 , '" & comentarioDSql & "' )" & vbNewLine

                lineaContable = lineaContable + 1
                sql = sql & " if exists " & _
                            "(select * from dbo.sysobjects " & _
                            "where id = object_id(N'[dbo].[CONCOMPRASDETALLE]') " & _
                            "and OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                            " INSERT INTO CONCOMPRASDETALLE " & _
                            " ( codConCompra, conlinea, codplancuenta,importeexento,importenetogravado, tipomovimiento, comentario) " & _
                            " VALUES ( " & codigoEncabezado & ", " & lineaContable & ", " & dr("CUENTAHABER") & ", " & importeExenta & " , " & importeGravada & " , 1 , '" & comentarioHSql & "' )" & vbNewLine
                codigoEncabezado = codigoEncabezado + 1
                codigoCuerpo = codigoCuerpo + 1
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
            ser = New BD.ABD
            cnn = New SqlConnection
            cnn = ser.Abrir()
            myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "IntegracionContableProveedores")

            cmd.Connection = cnn
            cmd.Transaction = myTrans
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("IntegracionContableProveedores")
            Catch ex1 As Exception
                If myTrans IsNot Nothing AndAlso Not myTrans.Connection Is Nothing Then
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
