' Saves customer sales in VENTAS, together with their instalment rows in FACTURACOBRAR and their
' IVA detail rows in MAGICIVA, and reads them back. Insertar, Modificar, Eliminar and Eliminar1
' each take a connection from ser.Abrir, run all their statements on one command inside a
' ReadCommitted transaction named Comprobanteventas, and close the connection in Finally. Insertar
' and Modificar hand that same command and transaction to InsertardetalleMIVA, so the IVA rows
' commit or roll back with the sale. Instalment and IVA amounts arrive as text with dot thousands
' and a comma decimal, and are rewritten with a dot decimal before they are sent. The query
' methods fill a DataSet or return a reader, and all methods share the instance fields sql, cnn,
' da, ds, cmd and dr.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.DataRow
Imports System.Globalization

Public Class DebitosCliente

    ''' <summary>
    ''' Holds the statement text last built by any method; each method overwrites it, so one
    ''' instance handles one call at a time.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim ser As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Culture that Insertar and Modificar use to parse the current time before it is written into
    ''' FECGRA.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As Date

    ''' <summary>
    ''' Inserts one sale, its instalments and its IVA detail in one transaction, and returns the new
    ''' CODVENTA (converted to String), or 0 after showing an error box; the codventas argument is
    ''' ignored because it is overwritten by the computed key.
    ''' </summary>
    Public Function Insertar(ByVal codventas As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_cliente As Long, ByVal codigo_comprobante As Integer, ByVal numero_venta As String, ByVal fecha_venta As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal Total_Gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal detcobranza As DataTable, ByVal detalle_tabla_iva As DataTable, ByVal SqlAcepta As String) As String
        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' This local command shadows the cmd field; every statement below, including those run
        ' inside InsertardetalleMIVA, goes through it.
        Dim cmd As SqlCommand = cnn.CreateCommand
        costo_promedio = 0

        'TRAER EL ULTIMO CODIGO
        codventas = max.MaximoMas1("CODVENTA", "VENTAS", cnn)
        ' A result of 0 is replaced by 1, so the first sale gets key 1.
        If codventas = 0 Then
            codventas = 1
        End If

        'OBTENER FECHAS.
        b = Date.Parse(Now, formato)
        strFecha = b

        Dim myTrans As SqlTransaction
        ' The transaction is named so that Rollback("Comprobanteventas") in the handler targets
        ' it; it must be assigned to cmd before any ExecuteNonQuery.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' MODALIDADPAGO is always written as 1 here; numeric codes are joined into the text,
            ' and the string values go in as parameters.
            SqlAcepta = "INSERT INTO VENTAS(CODVENTA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, NUMventa, FECHAventa, CODVENDEDOR, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, MODALIDADPAGO)  VALUES (" & codventas & ", " & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & codigo_sucursal & ", " & codigo_cliente & ", " & codigo_comprobante & ", @NUMVENTA , @FECHAVENTA, " & codvendedor & ", @COTIZACION1, @COTIZACION2, @TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, @TOTALDESCUENTO, " & estado & ", '" & strFecha & "', 1)"
            cmd.CommandText = SqlAcepta
            ' A Nothing sale number or date is sent as an empty string rather than as a missing
            ' parameter value.
            cmd.Parameters.AddWithValue("@NUMVENTA", If(numero_venta, ""))
            cmd.Parameters.AddWithValue("@FECHAVENTA", If(fecha_venta, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", Total_Gravada)
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmd.ExecuteNonQuery()

            Dim i As Int32
            Dim vari_varchar_cuota As String

            ' One FACTURACOBRAR row per grid row; an empty table inserts no instalments and still
            ' reaches the IVA step.
            For i = 0 To detcobranza.Rows.Count - 1
                ' Converts the grid's text amount to dot-decimal form; for example "1.234.567,50"
                ' loses its dots to become "1234567,50" and then "1234567.50". Dots must be
                ' removed before the comma is replaced, or the decimal point would be stripped
                ' too.
                vari_varchar_cuota = detcobranza.Rows(i)("importe")
                vari_varchar_cuota = vari_varchar_cuota.Replace(".", "")
                vari_varchar_cuota = vari_varchar_cuota.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO," _
                    & " CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA)" _
                        & " VALUES (" & codventas & ", @CUOTA," _
                        & " " & codigo_usuario & ", " & codigo_empresa & ", @VENCIMIENTO" _
                        & ", @IMPORTECUOTA, @SALDOCUOTA, '" & strFecha & "')"
                cmd.CommandText = sql
                ' Clearing here drops the VENTAS parameters left from the first insert and those
                ' of the previous instalment, so only the four placeholders of this statement are
                ' bound.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CUOTA", detcobranza.Rows(i)("cuota"))
                cmd.Parameters.AddWithValue("@VENCIMIENTO", Convert.ToString(detcobranza.Rows(i)("vencimiento")))
                ' Each new instalment starts with its balance equal to its full amount, which
                ' ComparaSaldo later sums.
                cmd.Parameters.AddWithValue("@IMPORTECUOTA", vari_varchar_cuota)
                cmd.Parameters.AddWithValue("@SALDOCUOTA", vari_varchar_cuota)
                cmd.ExecuteNonQuery()
            Next 'FIN DE LA INSERCION DEL DETALLE COBRANZA

            'AGREGADO PRA INSERTAR EL IVA RELIEVADO AL ACTUALIZAR ********************
            If Me.InsertardetalleMIVA(detalle_tabla_iva, myTrans, cnn, cmd, , , codventas) = True Then
                myTrans.Commit()
            Else
                myTrans.Rollback("ComprobanteCompras")
            End If

            Return codventas
        Catch ex As Exception
            ' If rolling back itself raises a SqlException while the transaction still has a
            ' connection, that message is shown and 0 is returned; otherwise the original error is
            ' shown.
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch es As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" + vbCrLf + es.Message)
                    Return 0
                End If
            End Try
            MsgBox("Error" + vbCrLf + ex.Message)
            Return 0
        Finally
            ' Runs on success and on every error path, after the Return value has been chosen.
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes a sale with its instalment and IVA rows in one transaction and returns True on
    ''' commit. Instalments are deleted only when detcobranza has rows, so a Nothing table throws
    ''' and the method returns False.
    ''' </summary>
    Public Function Eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detcobranza As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            ' The dependent rows keyed by CODVENTA are removed before the VENTAS row itself, so
            ' the sale is deleted last.
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            sql = ""
            sql = "DELETE FROM MAGICIVA WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' A failure in any delete undoes all three; the caller only sees False, with a message
            ' box only if the rollback fails.
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch es As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" + vbCrLf + es.Message)
                    Return False
                End If
            End Try
            Return False

        Finally
            cnn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Same cascade as Eliminar, but FACTURACOBRAR rows are always deleted, whatever the caller's
    ''' grid holds.
    ''' </summary>
    Public Function Eliminar1(ByVal cod_venta As Long) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try

            sql = ""
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM MAGICIVA WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("Comprobanteventas")
            Catch es As SqlException
                If myTrans.Connection IsNot Nothing Then
                    MsgBox("Error" + vbCrLf + es.Message)
                    Return False
                End If
            End Try
            Return False
        Finally
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing sale: it updates the VENTAS row, replaces its instalments and replaces
    ''' its IVA rows, all in one transaction. There is no Catch, so a database error reaches the
    ''' caller after Finally closes the connection.
    ''' </summary>
    Public Function Modificar(ByVal cod_venta As Long, ByVal codigo_moneda As Long,
                              ByVal codigo_usuario As Long, ByVal codigo_empresa As Long,
                              ByVal codigo_sucursal As Integer, ByVal codigo_cliente As Long,
                              ByVal CodVendedor As Integer,
                              ByVal codigo_comprobante As Integer,
                              ByVal numero_venta As String, ByVal fecha_venta As Date,
                              ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                              ByVal total_exenta As String, ByVal total_gravada As String,
                              ByVal total_iva As String,
                              ByVal total_descuento As String, ByVal estado As String,
                              ByVal detcobranza As DataTable,
                              ByVal detalle_tabla_iva As DataTable) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim myTrans As SqlTransaction
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
        'OBTENER FECHAS.
        b = Date.Parse(Now, formato)
        ' FECGRA is reset to the time of modification, in the same form Insertar uses.
        strFecha = b

        sql = ""
        ' CODEMPRESA is not part of the SET list, so a sale keeps its company; the sale date is
        ' embedded as text from the Date value.
        sql = "UPDATE VENTAS SET CODMONEDA = " & codigo_moneda & ", " _
            & "CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & codigo_sucursal & ", " _
            & "CODCLIENTE = " & codigo_cliente & ", " _
            & "CODVENDEDOR = " & CodVendedor & ", " _
            & "CODCOMPROBANTE = " & codigo_comprobante & ", " _
            & "NUMVENTA = @NUMVENTA, " _
            & "FECHAVENTA = '" & fecha_venta & "', COTIZACION1 = @COTIZACION1," _
            & " COTIZACION2 = @COTIZACION2, ESTADO = @ESTADO, TOTALEXENTA = @TOTALEXENTA," _
            & " TOTALGRAVADA = @TOTALGRAVADA, TOTALIVA = @TOTALIVA, TOTALDESCUENTO = @TOTALDESCUENTO," _
            & " FECGRA = '" & strFecha & "'" _
            & " WHERE CODVENTA = " & cod_venta & " "
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@NUMVENTA", If(numero_venta, ""))
        ' The two exchange rates go through Funcion.Cadenas.Reemplazar with "," and "." before
        ' binding, while the totals are sent as received.
        cmd.Parameters.AddWithValue("@COTIZACION1", Funcion.Cadenas.Reemplazar(cotizacion1, ",", "."))
        cmd.Parameters.AddWithValue("@COTIZACION2", Funcion.Cadenas.Reemplazar(cotizacion2, ",", "."))
        cmd.Parameters.AddWithValue("@ESTADO", estado)
        cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
        cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
        cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
        cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
        cmd.ExecuteNonQuery()


        sql = ""
        ' All existing instalments are dropped first, so the loop below rebuilds the full set
        ' rather than merging.
        sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        Dim i As Int32
        Dim vari_varchar_cuota As String

        ' When estado is "1", no instalments are inserted, so after the delete above the sale is
        ' left with no FACTURACOBRAR rows.
        If estado <> "1" Then
            For i = 0 To detcobranza.Rows.Count - 1
                ' Same conversion as in Insertar: "12.500,75" becomes "12500.75".
                vari_varchar_cuota = detcobranza.Rows(i)("importe")
                vari_varchar_cuota = vari_varchar_cuota.Replace(".", "")
                vari_varchar_cuota = vari_varchar_cuota.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO," _
                    & " CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA)" _
                        & " VALUES (" & cod_venta & ", @CUOTA," _
                        & " " & codigo_usuario & ", " & codigo_empresa & ", @VENCIMIENTO" _
                        & ", @IMPORTECUOTA, @SALDOCUOTA, '" & strFecha & "')"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CUOTA", detcobranza.Rows(i)("cuota"))
                cmd.Parameters.AddWithValue("@VENCIMIENTO", Convert.ToString(detcobranza.Rows(i)("vencimiento")))
                cmd.Parameters.AddWithValue("@IMPORTECUOTA", vari_varchar_cuota)
                cmd.Parameters.AddWithValue("@SALDOCUOTA", vari_varchar_cuota)
                cmd.ExecuteNonQuery()
            Next 'FIN DE LA INSERCION DEL DETALLE COBRANZA
        End If

        sql = ""
        ' Old IVA rows are cleared before InsertardetalleMIVA adds the new ones, so repeated edits
        ' do not pile up duplicates.
        sql = "DELETE FROM MAGICIVA WHERE CODVENTA = " & cod_venta & ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        'AGREGADO PRA INSERTAR EL IVA RELIEVADO AL ACTUALIZAR ********************
        If Me.InsertardetalleMIVA(detalle_tabla_iva, myTrans, cnn, cmd, , , cod_venta) = True Then
            myTrans.Commit()
        Else
            myTrans.Rollback("Comprobanteventas")
        End If

        Return True
        Finally
            cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists each CODVENTA of the given company that has at least one instalment row; DISTINCT
    ''' collapses a sale's several instalments into one row.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT DISTINCT FC.CODVENTA FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA WHERE (V.CODEMPRESA = " & codigo_empresa & ")"

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Loads one sale of a company with the codes and trimmed descriptions of its client, currency,
    ''' branch, voucher type and seller.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        ' Style 103 formats FECHAVENTA as dd/mm/yyyy, and nombrecliente is built as "apellido,
        ' nombre".
        sql = "select v.codventa, v.codcliente, v.codmoneda, v.codcomprobante, v.codsucursal," _
            & " convert(varchar(10),v.fechaventa,103)as FECHAVENTA, v.totalexenta, v.totalgravada, v.totaliva, v.totaldescuento," _
            & " v.cotizacion1, v.cotizacion2, v.numventa, v.fecgra, v.codvendedor, rtrim(vd.numvendedor) as numvendedor, rtrim(vd.desvendedor) as desvendedor," _
            & " rtrim(c.numcliente) as numcliente, (rtrim(c.apellido)+', ' + rtrim(c.nombre)) as nombrecliente," _
            & " rtrim(m.nummoneda) as nummoneda, rtrim(m.desmoneda) as desmoneda, rtrim(s.numsucursal) as numsucursal," _
            & " rtrim(s.dessucursal) as dessucursal, rtrim(tc.numtipocompro) as numtipocompro, rtrim(tc.descomprobante) as descomprobante," _
            & " V.ESTADO" _
            & " from ventas v, clientes c, moneda m, sucursal s, tipocomprobante tc, vendedor vd" _
            & " where(v.codventa = " & codigo_de_busqueda & " And v.codempresa = " & codigo_empresa & " And v.CODCLIENTE = c.CODCLIENTE)" _
            & " and v.codmoneda = m.codmoneda and v.codcomprobante = tc.codcomprobante" _
            & " and v.codsucursal = s.codsucursal" _
            & " and v.codvendedor = vd.codvendedor "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns an open reader on the company's VENTASCONFIG row, or Nothing after a message box.
    ''' The caller must close the reader: CloseConnection then closes the connection as well.
    ''' </summary>
    Public Function BuscarConfiguracion(ByVal Codigo_Empresa As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        ' ISNULL turns a missing setting into 0, so readers of these five flags never see DBNull.
        sql = "SELECT V.CODCONFIG, V.CODEMPRESA, isnull(V.VENCIMIENTOFACTURA, 0) as VENCIMIENTOFACTURA, " _
            & " isnull(V.PORCIENTODESCUENTO, 0) as PORCIENTODESCUENTO, " _
            & " isnull(V.CONTROLLIMITE, 0) as CONTROLLIMITE, " _
            & " isnull(V.MODIFICAPRECIO, 0) as MODIFICAPRECIO, " _
            & " isnull(V.STOCKNEGATIVO, 0) as STOCKNEGATIVO " _
            & " FROM VENTASCONFIG V WHERE V.CODEMPRESA = " & Codigo_Empresa & ""
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.Message)
            cnn.Close()
            Return Nothing
        End Try
    End Function

    'FUNCION PARA DETERMINAR LA CONFIGURACION DE VALORES INICIALES
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        ' Column and table names are pasted into the text, so they must be plain identifiers of an
        ' existing table that has CODEMPRESA and ORDEN columns; each trimmed column keeps its own
        ' name as alias.
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function

    ' PRUEBA FUNCION SALDO DE FACTURACOBRAR PARA SABER SI ESTA COMPLETAMENTE PAGADO
    Public Function ComparaSaldo(ByVal codventa As Long, ByVal factotal As Decimal, ByVal codempresa As Long) As Boolean
        ser = New BD.ABD
        cnn = ser.Abrir

        sql = ""
        ' SUM always yields one row; for a sale with no instalments it is NULL, which makes the
        ' Decimal conversion below throw, so the method shows the exception and returns False.
        sql = "SELECT SUM(SALDOCUOTA)AS SALDO FROM FACTURACOBRAR WHERE CODEMPRESA = " & codempresa & " AND CODVENTA = " & codventa & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            dr.Read()
            Dim saldo As Decimal
            saldo = dr("SALDO")
            If saldo = factotal Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally
            dr.Close()
            cnn.Close()
        End Try
    End Function

    ''''''''''''''....... DETALLE DE IVA (ESTA FUNCION, ES PARA INSERTAR EL DETALLE DE IVA ''''''''''''''''''''''''
    Private Function InsertardetalleMIVA(ByVal detalleMIVA As DataTable, ByVal myTrans As SqlTransaction, ByVal cnn As SqlConnection, ByVal cmd As SqlCommand, Optional ByVal Codigo_ConCompras As String = "", Optional ByVal Codigo_ConVentas As String = "", Optional ByVal Codigo_Ventas As String = "") As Boolean
        Try
            Dim i As Integer
            Dim linea_String, linea_importe_varchar, linea_impuesto_varchar As String
            Dim linea_codigo As String = ""
            For i = 0 To detalleMIVA.Rows.Count - 1
                ' Importe and Impuesto are converted like instalment amounts; for example
                ' "1.050,00" becomes "1050.00".
                linea_importe_varchar = detalleMIVA.Rows(i)("Importe")
                linea_importe_varchar = linea_importe_varchar.Replace(".", "")
                linea_importe_varchar = linea_importe_varchar.Replace(",", ".")
                linea_impuesto_varchar = detalleMIVA.Rows(i)("Impuesto")
                linea_impuesto_varchar = linea_impuesto_varchar.Replace(".", "")
                linea_impuesto_varchar = linea_impuesto_varchar.Replace(",", ".")
                sql = ""
                ' Each non-empty code picks which MAGICIVA key column is filled; if several are
                ' given, the later test wins, so Codigo_Ventas overrides the other two. The
                ' callers in this class pass only the sale code.
                If Not Codigo_ConCompras = "" Then
                    linea_String = "INSERT INTO MAGICIVA (codiva, importe, impuesto, codconcompra) VALUES ( @CODIVA, @IMPORTE, @IMPUESTO, @CODIGO)"
                    sql = linea_String
                    linea_codigo = Codigo_ConCompras
                End If

                If Not Codigo_ConVentas = "" Then
                    linea_String = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codconventas) VALUES ( @CODIVA, @IMPORTE, @IMPUESTO, @CODIGO)"
                    sql = linea_String
                    linea_codigo = Codigo_ConVentas
                End If

                If Not Codigo_Ventas = "" Then
                    linea_String = "INSERT INTO MAGICIVA ( codiva, importe, impuesto, codventa) VALUES ( @CODIVA, @IMPORTE, @IMPUESTO, @CODIGO)"
                    sql = linea_String
                    linea_codigo = Codigo_Ventas
                End If

                ' With no code given, sql stays empty, the execute fails and the method returns
                ' False.
                cmd.CommandText = sql
                ' Clears the parameters of whatever statement the caller last ran on this command,
                ' since it is shared.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODIVA", detalleMIVA.Rows(i)("Codigo"))
                cmd.Parameters.AddWithValue("@IMPORTE", linea_importe_varchar)
                cmd.Parameters.AddWithValue("@IMPUESTO", linea_impuesto_varchar)
                cmd.Parameters.AddWithValue("@CODIGO", linea_codigo)
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Loads the IVA rows of one purchase, sales entry or sale, joined to their IVA rate and to the
    ''' debit and credit accounts of that rate.
    ''' </summary>
    Public Function DsRecorrerDescripcionMIVA(Optional ByVal Codigo_ConCompras As String = "", Optional ByVal Codigo_ConVentas As String = "", Optional ByVal Codigo_Ventas As String = "") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        If Not Codigo_ConCompras = "" Then
            ' The columns with suffix D are looked up in PLANCUENTAS through IVA.CUENTADEBE, and
            ' those with suffix H through IVA.CUENTAHABER; each scalar subquery returns NULL when
            ' the account is not found.
            sql = sql & " SELECT" _
                & " MagicIVA.codmagiciva," _
                & " MagicIVA.codiva," _
                & " RTRIM(IVA.NUMIVA) AS NUMIVA," _
                & " RTRIM(IVA.DESIVA) AS DESIVA," _
                & " IVA.PORCENTAJEIVA," _
                & " IVA.COHEFICIENTE," _
                & "" _
                & " IVA.CUENTADEBE," _
                & "" _
                & " (SELECT PLANCUENTAS.CODPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS CODPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.NUMPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS NUMPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.DESPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS DESPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.SUBCUENTA     FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS SUBCUENTAD," _
                & " (SELECT PLANCUENTAS.DESSUBCUENTA  FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS DESSUBCUENTAD," _
                & "" _
                & " IVA.CUENTAHABER," _
                & "" _
                & " (SELECT PLANCUENTAS.CODPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS CODPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.NUMPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS NUMPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.DESPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS DESPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.SUBCUENTA     FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS SUBCUENTAH," _
                & " (SELECT PLANCUENTAS.DESSUBCUENTA  FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS DESSUBCUENTAH," _
                & "" _
                & " MagicIVA.importe," _
                & " MagicIVA.codconcompra, MagicIVA.codconventas, MagicIVA.IMPUESTO" _
                & " FROM MagicIVA, IVA" _
                & " WHERE MagicIVA.codiva = IVA.CODIVA AND " _
                & " MagicIVA.CODCONCOMPRA = @CODCONCOMPRA "
        End If

        ' If more than one code is given, the SELECTs are appended into one batch, and Fill
        ' creates a separate table for each result set, in the order compras, conventas, ventas.
        If Not Codigo_ConVentas = "" Then
            sql = sql & " SELECT" _
                & " MagicIVA.codmagiciva," _
                & " MagicIVA.codiva," _
                & " RTRIM(IVA.NUMIVA) AS NUMIVA," _
                & " RTRIM(IVA.DESIVA) AS DESIVA," _
                & " IVA.PORCENTAJEIVA," _
                & " IVA.COHEFICIENTE," _
                & "" _
                & " IVA.CUENTADEBE," _
                & "" _
                & " (SELECT PLANCUENTAS.CODPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS CODPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.NUMPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS NUMPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.DESPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS DESPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.SUBCUENTA     FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS SUBCUENTAD," _
                & " (SELECT PLANCUENTAS.DESSUBCUENTA  FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS DESSUBCUENTAD," _
                & "" _
                & " IVA.CUENTAHABER," _
                & "" _
                & " (SELECT PLANCUENTAS.CODPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS CODPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.NUMPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS NUMPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.DESPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS DESPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.SUBCUENTA     FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS SUBCUENTAH," _
                & " (SELECT PLANCUENTAS.DESSUBCUENTA  FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS DESSUBCUENTAH," _
                & "" _
                & " MagicIVA.importe," _
                & " MagicIVA.codconcompra, MagicIVA.codconventas, MagicIVA.IMPUESTO" _
                & " FROM MagicIVA, IVA" _
                & " WHERE MagicIVA.codiva = IVA.CODIVA AND " _
                & " MagicIVA.CODCONVENTAS = @CODCONVENTAS "
        End If

        If Not Codigo_Ventas = "" Then
            ' Unlike the other two queries, this one also returns MagicIVA.codcompra, so its table
            ' has one more column.
            sql = sql & " SELECT " _
                & " MagicIVA.codmagiciva," _
                & " MagicIVA.codiva," _
                & " RTRIM(IVA.NUMIVA) AS NUMIVA," _
                & " RTRIM(IVA.DESIVA) AS DESIVA," _
                & " IVA.PORCENTAJEIVA," _
                & " IVA.COHEFICIENTE," _
                & "" _
                & " IVA.CUENTADEBE," _
                & "" _
                & " (SELECT PLANCUENTAS.CODPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS CODPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.NUMPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS NUMPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.DESPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS DESPLANCUENTAD," _
                & " (SELECT PLANCUENTAS.SUBCUENTA     FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS SUBCUENTAD," _
                & " (SELECT PLANCUENTAS.DESSUBCUENTA  FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTADEBE) AS DESSUBCUENTAD," _
                & "" _
                & " IVA.CUENTAHABER," _
                & "" _
                & " (SELECT PLANCUENTAS.CODPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS CODPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.NUMPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS NUMPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.DESPLANCUENTA FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS DESPLANCUENTAH," _
                & " (SELECT PLANCUENTAS.SUBCUENTA     FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS SUBCUENTAH," _
                & " (SELECT PLANCUENTAS.DESSUBCUENTA  FROM PLANCUENTAS WHERE PLANCUENTAS.CODPLANCUENTA = IVA.CUENTAHABER) AS DESSUBCUENTAH," _
                & "" _
                & " MagicIVA.importe," _
                & " MagicIVA.codconcompra, MagicIVA.codconventas, MagicIVA.codcompra, MagicIVA.IMPUESTO" _
                & " FROM MagicIVA, IVA" _
                & " WHERE MagicIVA.codiva = IVA.CODIVA AND " _
                & " MagicIVA.CODVENTA = @CODVENTA "
        End If

        da = New SqlDataAdapter(sql, cnn)
        ' Only the placeholder of each SELECT that was appended gets bound, so every parameter in
        ' the text has a value.
        If Not Codigo_ConCompras = "" Then
            da.SelectCommand.Parameters.AddWithValue("@CODCONCOMPRA", Codigo_ConCompras)
        End If
        If Not Codigo_ConVentas = "" Then
            da.SelectCommand.Parameters.AddWithValue("@CODCONVENTAS", Codigo_ConVentas)
        End If
        If Not Codigo_Ventas = "" Then
            da.SelectCommand.Parameters.AddWithValue("@CODVENTA", Codigo_Ventas)
        End If
        ' A new DataSet is built on every call, so tables from an earlier call are not carried
        ' over.
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
        End Try
        Return ds
    End Function
End Class
