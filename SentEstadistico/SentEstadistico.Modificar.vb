Imports System.data.OleDb
Imports System.data.SqlClient
Imports System.math


Partial Public Class SentEstadistico

#Region "Transferencias"

    Public Function Modificar(ByVal cod_transferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String, ByVal fecha_transferencia As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal detalles As DataTable, ByVal Observacion As String) As Boolean
        Dim tablasetecto As New DataTable("detanterior")
        Dim fechagra As String
        Dim cantidadbd As String

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        fechagra = Now()
        Try
            sql = ""
            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO, AD.lote AS lote, AD.fechavcto AS vencimiento FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(tablasetecto)
            cmd.Parameters.Clear()

            sql = ""
            For i As Integer = 0 To tablasetecto.Rows.Count - 1
                cantidadbd = tablasetecto.Rows(i).Item("CANTIDAD")
                cantidadbd = cantidadbd.Replace(".", "")
                cantidadbd = cantidadbd.Replace(",", ".")
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadbd & " WHERE CODSUCURSAL = " & tablasetecto.Rows(i).Item("SUCURSALORIGEN") & " AND CODPRODUCTO = " & tablasetecto.Rows(i).Item("CODPRODUCTO") & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadbd & " WHERE CODSUCURSAL = " & tablasetecto.Rows(i).Item("SUCURSALDESTINO") & " AND CODPRODUCTO = " & tablasetecto.Rows(i).Item("CODPRODUCTO") & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD + " & cantidadbd & " WHERE CODSUCURSAL = " & tablasetecto.Rows(i).Item("SUCURSALORIGEN") & " AND CODPRODUCTO = " & tablasetecto.Rows(i).Item("CODPRODUCTO") & " and lote = @LOTEANT" & i & " and fechavcto = @VENCANT" & i & " " & vbCrLf
                sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD - " & cantidadbd & " WHERE CODSUCURSAL = " & tablasetecto.Rows(i).Item("SUCURSALDESTINO") & " AND CODPRODUCTO = " & tablasetecto.Rows(i).Item("CODPRODUCTO") & " and lote = @LOTEANT" & i & " and fechavcto = @VENCANT" & i & " " & vbCrLf
                cmd.Parameters.Add(New SqlParameter("@LOTEANT" & i, tablasetecto.Rows(i).Item("lote") & ""))
                cmd.Parameters.Add(New SqlParameter("@VENCANT" & i, tablasetecto.Rows(i).Item("vencimiento") & ""))
            Next

            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbCrLf
            sql = sql & " UPDATE TRANFERENCIA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMTRANSFERENCIA = @NUMTRANSFERENCIA, FECHATRANSFERENCIA = @FECHATRANSFERENCIA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, OBSERVACION = @OBSERVACION, FECGRA = GETDATE() WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbCrLf

            For i As Integer = 0 To detalles.Rows.Count() - 1
                cantidad = detalles.Rows(i).Item("Cantidad")
                cantidadbd = detalles.Rows(i).Item("Cantidad")
                cantidadbd = cantidadbd.Replace(".", "")
                cantidadbd = cantidadbd.Replace(",", ".")
                costo = detalles.Rows(i).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                cmd.Parameters.Add(New SqlParameter("@COSTOPROMEDIO" & i, costo_promedio))
                cmd.Parameters.Add(New SqlParameter("@COSTOULTIMO" & i, costo))
                cmd.Parameters.Add(New SqlParameter("@LOTE" & i, detalles.Rows(i).Item("lote") & ""))
                Dim lotefiltro As String = (detalles.Rows(i).Item("lote") & "").Replace("'", "''")
                Dim vencimiento As Date
                Dim mesint As Integer
                Dim anoint As Integer
                Dim cantdiasint As Integer
                Dim venc As String = ""
                Dim manejavenc As Long = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", _
                                            detalles.Rows(i).Item("Codproducto"), codigo_empresa & " AND PRODUCTOACTIVO = 1")
                If manejavenc = 1 Then
                    vencimiento = detalles.Rows(i).Item("vencimiento")
                    mesint = vencimiento.Month
                    anoint = vencimiento.Year
                    cantdiasint = DateTime.DaysInMonth(anoint, mesint)
                    venc = cantdiasint & "/" & mesint & "/" & anoint
                    sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO, lote, fechavcto) VALUES (" & cod_transferencia & "," & detalles.Rows(i).Item("Codproducto") & ", " & cantidadbd & ", @COSTOPROMEDIO" & i & ", @COSTOULTIMO" & i & "," & i & ", @LOTE" & i & ", '" & venc & "' ) " & vbCrLf
                Else
                    sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_transferencia & "," & detalles.Rows(i).Item("Codproducto") & ", " & cantidadbd & ", @COSTOPROMEDIO" & i & ", @COSTOULTIMO" & i & "," & i & ") " & vbCrLf
                End If


                Dim control As Integer = 0
                control = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen _
                                                     & "' AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " ---", codigo_empresa)

                manejavenc = 0
                Dim controlvenc As Integer = 0
                controlvenc = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSALvencimiento", "CODSUCURSAL", sucursalorigen _
                                                     & "' AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") _
                                                     & " AND VENCIMIENTO = '" & venc & "' AND LOTE = '" & lotefiltro & "' ---", codigo_empresa)
                cantidadbd = detalles.Rows(i).Item("Cantidad")
                cantidadbd = cantidadbd.Replace(".", "")
                cantidadbd = cantidadbd.Replace(",", ".")
                If control = 0 Then
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(i).Item("CodProducto") & ", " & sucursalorigen & ",-" & cantidadbd & ", 0, " & " @FECHATRANSFERENCIA,'" & fechagra & "') " & vbCrLf
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidadbd & " WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & vbCrLf
                End If
                If venc <> "" Then
                    If controlvenc = 0 Then
                        sql = sql & " INSERT INTO PRODUCTOSUCURSALvencimiento(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, vencimiento, lote) VALUES (" & detalles.Rows(i).Item("CodProducto") & ", " & sucursalorigen & ",-" & cantidadbd & ", 0, " & " @FECHATRANSFERENCIA,'" & fechagra & "', '" & venc & "', @LOTE" & i & " ) " & vbCrLf
                    Else
                        sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD - " & cantidadbd & "  WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " and vencimiento = '" & venc & "' AND LOTE = @LOTE" & i & " " & vbCrLf
                    End If
                End If
                control = 0
                control = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino _
                                                    & "' AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " ---", codigo_empresa)
                controlvenc = 0
                controlvenc = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSALvencimiento", "CODSUCURSAL", sucursaldestino _
                                                    & "' AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") _
                                                    & " AND VENCIMIENTO = '" & venc & "' AND LOTE = '" & lotefiltro & "' ---", codigo_empresa)
                If control = 0 Then
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (" & detalles.Rows(i).Item("CodProducto") & ", " & sucursaldestino & "," & cantidadbd & " , 0, @FECHATRANSFERENCIA, '" & fechagra & "') " & vbCrLf
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidadbd & " WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & vbCrLf
                End If
                If venc <> "" Then
                    If controlvenc = 0 Then
                        sql = sql & " INSERT INTO PRODUCTOSUCURSALvencimiento(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA, vencimiento, lote) VALUES (" & detalles.Rows(i).Item("CodProducto") & ", " & sucursaldestino & "," & cantidadbd & ", 0,  @FECHATRANSFERENCIA,'" & fechagra & "', '" & venc & "', @LOTE" & i & " ) " & vbCrLf
                    Else
                        sql = sql & " UPDATE PRODUCTOSUCURSALvencimiento SET CANTIDAD = CANTIDAD + " & cantidadbd & "  WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " and vencimiento = '" & venc & "' AND LOTE = @LOTE" & i & " " & vbCrLf
                    End If
                End If

            Next

            cmd.CommandText = sql
            cmd.Parameters.Add(New SqlParameter("@COTIZACION1", cotizacion1 & ""))
            cmd.Parameters.Add(New SqlParameter("@COTIZACION2", cotizacion2 & ""))
            cmd.Parameters.Add(New SqlParameter("@NUMTRANSFERENCIA", numero_transferencia & ""))
            cmd.Parameters.Add(New SqlParameter("@FECHATRANSFERENCIA", fecha_transferencia & ""))
            cmd.Parameters.Add(New SqlParameter("@OBSERVACION", Observacion & ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_transferencia, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_transferencia, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count(), 0, 1, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTransferencias")
            Catch exs As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region

End Class
