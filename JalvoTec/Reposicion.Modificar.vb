' Replaces an existing reposicion header and all its detail lines inside one transaction. It
' builds one SQL batch: delete the old details, update the header, then add one insert for each
' row of the passed DataTable, binding each row's values through parameters suffixed with the row
' index. The batch runs once and an audit movement is written through the same command before the
' commit. Any exception rolls back, shows a message and returns False, and the connection is
' closed on every path.
Imports System.Data.SqlClient

Partial Public Class Reposicion

    Function Modificar(ByVal cod_Reposicion As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                        ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, _
                        ByVal codigo_comprobante As Integer, ByVal numero_Reposicion As String, ByVal fecha_Reposicion As String, _
                        ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, _
                        ByVal detalles As DataTable, ByVal Observacion As String) As Boolean

        Dim detanterior As New DataTable("detanterior")
        ser.Abrir(sqlc)
        ' The named transaction is attached to the shared command, so both the batch and the audit
        ' call below run inside it.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadUncommitted, "ModificarReposicion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' The command object is shared, so parameters left over from an earlier call would
            ' clash with the names added here.
            cmd.Parameters.Clear()
            sql = ""
            ' Deleting every detail line first lets the loop re-insert the whole set, so lines
            ' dropped from the caller's table also disappear from the database.
            sql = "DELETE FROM REPOSICIONDETALLE WHERE CODREPOSICION = " & cod_Reposicion & " " & vbCrLf
            sql = sql & " UPDATE REPOSICION SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMREPOSICION = @NUMREPOSICION, FECHAREPOSICION = @FECHAREPOSICION, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, OBSERVACION = @OBSERVACION, FECGRA = GETDATE() WHERE CODREPOSICION = " & cod_Reposicion & " " & vbCrLf
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@NUMREPOSICION", If(numero_Reposicion, ""))
            cmd.Parameters.AddWithValue("@FECHAREPOSICION", If(fecha_Reposicion, ""))
            cmd.Parameters.AddWithValue("@OBSERVACION", If(Observacion, ""))

            Dim I As Integer
            Dim d1 As Date
            Dim dias, ano, mes As Integer
            Dim cod_producto As Long
            Dim detallevencimiento As String
            For I = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(I)("Cantidad")
                ' Values arrive with a dot as the thousands separator and a comma as the decimal
                ' mark: "1.234,5" becomes "1234,5" and then "1234.5". Swapping the two Replace
                ' calls would also strip the decimal point.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(I)("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costo_promedio = detalles.Rows(I)("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                ' A result of 1 selects the insert that carries lot and expiry columns. Any other
                ' result takes the shorter insert.
                cod_producto = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(I)("Codproducto"), codigo_empresa & " AND PRODUCTOACTIVO = 1")
                If cod_producto = 1 Then
                    d1 = detalles.Rows(I)("vencimiento")
                    ' The expiry is moved to the last day of its month. A vencimiento in April
                    ' gives dias = 30 and the text "30/4/" followed by the year.
                    mes = d1.Month
                    ano = d1.Year
                    dias = DateTime.DaysInMonth(ano, mes)
                    detallevencimiento = dias & "/" & mes & "/" & ano
                    sql = sql & " INSERT INTO REPOSICIONDETALLE(CODREPOSICION,CODPRODUCTO,CANTIDADREPOSICION,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO, lote, fechavcto) VALUES (" & cod_Reposicion & ", @CODPRODUCTO" & I & ", @CANTIDAD" & I & ", @COSTOPROMEDIO" & I & ", @COSTO" & I & "," & I & ", @LOTE" & I & ", '" & detallevencimiento & "' ) " & vbCrLf
                    cmd.Parameters.AddWithValue("@LOTE" & I, CStr(detalles.Rows(I)("lote")))
                Else
                    sql = sql & " INSERT INTO REPOSICIONDETALLE(CODREPOSICION,CODPRODUCTO,CANTIDADREPOSICION,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_Reposicion & ", @CODPRODUCTO" & I & ", @CANTIDAD" & I & ", @COSTOPROMEDIO" & I & ", @COSTO" & I & "," & I & ") " & vbCrLf
                End If
                ' These four parameters are bound in both branches because both insert forms use
                ' them.
                cmd.Parameters.AddWithValue("@CODPRODUCTO" & I, detalles.Rows(I)("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD" & I, cantidad)
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO" & I, costo_promedio)
                cmd.Parameters.AddWithValue("@COSTO" & I, costo)

            Next
            cmd.CommandText = sql
            ' The delete, the update and all the inserts run in one round trip, and a failure
            ' sends control to the rollback below.
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Passing cmd writes the audit entry inside the same transaction. It records the
            ' descriptions of the origin branch, voucher type, currency and destination branch,
            ' along with the detail row count.
            auditoria.InsertarMovimiento("Reposicion", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_Reposicion, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_Reposicion, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarReposicion")
            Catch ex2 As SqlException
                ' If the rollback fails while the connection remains, the method shows both
                ' messages and returns False.
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" & vbCrLf & ex.Message & vbCrLf & ex2.Message)
                    Return False
                End If
            End Try
            ' Control reaches this point when the rollback succeeds, or when it fails after the
            ' connection is gone.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ' Finally runs after both Return True and Return False, so the connection is closed in
            ' every case.
            ser.Cerrar(sqlc)
        End Try

    End Function


End Class
