Imports System.Data.SqlClient

Partial Public Class TransferenciasProduccion

    'Cambio a SqlConnection

    Public Function Eliminar(ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, ByVal codtransferencias As Long, ByVal detalles As DataTable, _
 ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal CodLote As String, ByVal CodLoteOrigen As String, _
 ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
 ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String, Optional ByVal CodticketBal As String = "") As Boolean


        'cambio a ser.abrir
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        If CodLoteOrigen = "0" Then
            CodLoteOrigen = "NULL"
        End If

        If CodLote = "0" Then
            CodLote = "NULL"
        End If

        Try

            Dim i As Integer
            Dim CantidadDetalle As String

            Dim Cantidadtras As String
            Dim mensaje As String = ""
            Dim j As Integer
            Dim CodProducto As Long



            For i = 0 To detalles.Rows.Count - 1
                CantidadDetalle = detalles.Rows(i).Item("cantidad")
                CantidadDetalle = CantidadDetalle.Replace(".", "")
                CantidadDetalle = CantidadDetalle.Replace(",", ".")


                If CodLote <> "NULL" Then
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursalorigen & _
                    " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                    "AND CODSUCLOTE IS NULL "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    'Modificar reconstituyentes si existiera
                    If detalles.Rows(i).Item("CodProducto") = CODPOLLO Or detalles.Rows(i).Item("CodProducto") = CODPOLLITO Then
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursaldestino & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE = " & CodLote
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If


                Else
                    If CodLoteOrigen <> "NULL" Then
                        'Modificar reconstituyentes si existiera
                        If detalles.Rows(i).Item("CodProducto") = CODPOLLO Or detalles.Rows(i).Item("CodProducto") = CODPOLLITO Then
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursalorigen & _
                            " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                            "AND CODSUCLOTE= " & CodLoteOrigen
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursaldestino & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE IS NULL"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursalorigen & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE IS NULL"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()


                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursaldestino & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE IS NULL"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()


                        End If

                End If

            Next


            For j = 0 To dtEnvase.Rows.Count - 1
                Cantidadtras = dtEnvase.Rows(j).Item("cantidad")
                Cantidadtras = Cantidadtras.Replace(".", "")
                Cantidadtras = Cantidadtras.Replace(",", ".")

                CodProducto = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(j).Item("CODENVASE"))

                If CodProducto <> 0 Then

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & Cantidadtras & " WHERE CODSUCURSAL = " & sucursalorigen & _
                    " AND CODPRODUCTO = " & CodProducto & " " & _
                    "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Cantidadtras & " WHERE CODSUCURSAL = " & sucursaldestino & _
                    " AND CODPRODUCTO = " & CodProducto & " " & _
                    "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Else
                    If mensaje.IndexOf(dtEnvase.Rows(j).Item("NumEnvase").ToString.Trim) <= 0 Then
                        mensaje = mensaje & " " & dtEnvase.Rows(j).Item("NumEnvase").ToString.Trim & ","
                    End If
                End If
            Next

            sql = ""
            sql = "DELETE FROM TRANSFERENCIAENVASE " _
            & "WHERE CODTRANSFERENCIA = " & codtransferencias & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            If CodticketBal <> "" And CodticketBal <> "0" Then
                sql = ""
                sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = NULL  WHERE CODTRANSFERENCIA = " & codtransferencias & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 0  WHERE ESTADO <> 2 AND CODTICKETBAL = @CODTICKETBAL"
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@CODTICKETBAL", CodticketBal)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If

            auditoria.InsertarMovimiento("Transferencia-Produccion", _
 funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), _
 funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & _
 "  ", _
 numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, _
 fecha, Now.ToShortDateString, funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, codempresa) & _
 "   SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa) & _
 " LOTE ORIGEN = " & CodLoteOrigen & ", LOTE DESTINO= " & CodLote, importe, detalles.Rows.Count, _
 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("EliminarTransferencias")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            'cambio a ser.cerrar
            ser.Cerrar(sqlc)
        End Try
    End Function

    Public Function Anular(ByVal CODPOLLO As Long, ByVal CODPOLLITO As Long, ByVal codtransferencias As Long, ByVal dtCabecera As DataTable, ByVal detalles As DataTable, ByVal dtEnvase As DataTable, _
   ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal CodLote As String, ByVal CodLoteOrigen As String, _
   ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                                               ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String, Optional ByVal CodticketBal As String = "") As Boolean
        'cambio a ser.abrir
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Dim mensaje As String = ""
        If CodLoteOrigen = "0" Then
            CodLoteOrigen = "NULL"
        End If

        If CodLote = "0" Then
            CodLote = "NULL"
        End If

        Try

            Dim i As Integer
            Dim CantidadDetalle As String

            Dim Cantidadtras As String


            Dim j As Integer
            Dim CodProducto As Long

            For i = 0 To detalles.Rows.Count - 1
                CantidadDetalle = detalles.Rows(i).Item("cantidad")
                CantidadDetalle = CantidadDetalle.Replace(".", "")
                CantidadDetalle = CantidadDetalle.Replace(",", ".")


                If CodLote <> "NULL" Then

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursalorigen & _
                    " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                    "AND CODSUCLOTE IS NULL "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    'Modificar reconstituyentes si existiera
                    If detalles.Rows(i).Item("CodProducto") = CODPOLLO Or detalles.Rows(i).Item("CodProducto") = CODPOLLITO Then
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursaldestino & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE = " & CodLote
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If


                Else
                    If CodLoteOrigen <> "NULL" Then
                        'Modificar reconstituyentes si existiera
                        If detalles.Rows(i).Item("CodProducto") = CODPOLLO Or detalles.Rows(i).Item("CodProducto") = CODPOLLITO Then
                            sql = ""
                            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursalorigen & _
                            " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                            "AND CODSUCLOTE= " & CodLoteOrigen
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursaldestino & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE IS NULL"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursalorigen & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE IS NULL"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & CantidadDetalle & " WHERE CODSUCURSAL = " & sucursaldestino & _
                        " AND CODPRODUCTO = " & detalles.Rows(i).Item("CodProducto") & " " & _
                        "AND CODSUCLOTE IS NULL"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    End If

                End If

            Next

            For j = 0 To dtEnvase.Rows.Count - 1
                Cantidadtras = dtEnvase.Rows(j).Item("cantidad")
                Cantidadtras = Cantidadtras.Replace(".", "")
                Cantidadtras = Cantidadtras.Replace(",", ".")

                CodProducto = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(j).Item("CODENVASE"))

                If CodProducto <> 0 Then

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & Cantidadtras & " WHERE CODSUCURSAL = " & sucursalorigen & _
                    " AND CODPRODUCTO = " & CodProducto & " " & _
                    "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & Cantidadtras & " WHERE CODSUCURSAL = " & sucursaldestino & _
                    " AND CODPRODUCTO = " & CodProducto & " " & _
                    "AND CODSUCLOTE IS NULL"

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Else
                    If mensaje.IndexOf(dtEnvase.Rows(j).Item("NumEnvase").ToString.Trim) <= 0 Then
                        mensaje = mensaje & " " & dtEnvase.Rows(j).Item("NumEnvase").ToString.Trim & ","
                    End If
                End If
            Next

            If mensaje <> "" Then
                MsgBox("No se actualizará el stock de los envases:" & mensaje.Remove(mensaje.Length - 1) & vbCrLf & "Porque NO tienen relacionado ningun producto.", vbInformation, "Control de Stock de Envases")

            End If

            sql = ""
            sql = "DELETE FROM TRANSFERENCIAENVASE " _
            & "WHERE CODTRANSFERENCIA = " & codtransferencias & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If CodticketBal <> "" And CodticketBal <> "0" Then
                sql = ""
                sql = " UPDATE TRANFERENCIA SET CODTICKETBAL = NULL  WHERE CODTRANSFERENCIA = " & codtransferencias & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = " UPDATE TRANSFERENCIABALANCEADO SET ESTADO = 0  WHERE  CODTICKETBAL = @CODTICKETBAL"
                cmd.CommandText = sql
                cmd.Parameters.AddWithValue("@CODTICKETBAL", CodticketBal)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If

            sql = ""
            sql = String.Format("INSERT INTO COMPROBANTEANULADOSTOCK(CODCOMPROBANTE, CODCLIENTE, CODVENTA, CODVENDEDOR, CODPROVEEDOR,CODMONEDA,NUMCOMPROBANTE,IMPORTE,COTIZACION1,COTIZACION2,FECHACOMPROBANTE,FECHAANULADO,TIMBRADO,OBSERVACION,CODUSUARIO,CODEMPRESA,FECGRA,CODSUCURSAL)" & _
            "VALUES({0},{1},{2},{3},{4},{5},'{6}',{7},{8},{9},'{10}',GETDATE(),{11},'{12}',{13},{14},GETDATE(),{15})", dtCabecera.Rows(0)("CODCOMPROBANTE"), "NULL", "NULL", "NULL", "NULL", dtCabecera.Rows(0)("CODMONEDA"),
                     dtCabecera.Rows(0)("NUMTRANSFERENCIA"), importe.Replace(",", "."), dtCabecera.Rows(0)("COTIZACION1").ToString.Replace(",", "."), dtCabecera.Rows(0)("COTIZACION2").ToString.Replace(",", "."), dtCabecera.Rows(0)("FECHATRANSFERENCIA"), dtCabecera.Rows(0)("NROTIMBRADO"), "Anulacion de Transferencia por proceso - de la sucursal " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0)("codsucursal"), codempresa) & vbCrLf & _
                                      " a : " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0)("sucursaldestino"), codempresa) & vbCrLf & _
                                      ", LoteOrigen: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0)("CODSUCLOTEORIGEN"), codempresa) & vbCrLf & _
                                      " LoteDestino: " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", dtCabecera.Rows(0)("CODSUCLOTE"), codempresa) & " ", codusuario, codempresa, dtCabecera.Rows(0)("sucursaldestino"))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Anulacion Transferencia", _
 funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), _
 funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & _
 "  ", _
 numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, _
 fecha, Now.ToShortDateString, funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodLote, codempresa) & _
 "   SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa) & _
 " LOTE ORIGEN = " & CodLoteOrigen & ", LOTE DESTINO= " & CodLote, importe, detalles.Rows.Count, _
 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Try
                myTrans.Rollback("AnularTransferencias")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            'cambio a ser.cerrar
            ser.Cerrar(sqlc)
        End Try
    End Function


End Class
