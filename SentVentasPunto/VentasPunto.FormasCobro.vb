' Reads and rewrites sale receipt data for the point-of-sale class. DsRecorrerCheque,
' DsRecorrerTarjeta, DsRecorrerNotaCredito, Producto_Sucursal and TraeDatosCliente return a live
' SqlDataReader whose connection stays open in the class field cnn, so the caller must read it and
' close it. DtVentasTarjeta and dtNROTIMBRADONOTADECREDITO return filled DataTables.
' ModificaNroFactura renumbers one or two sales inside a transaction and writes an audit entry in
' that same transaction. Most methods write class fields such as sql, cnn, cmd, dr and da instead
' of locals, so overlapping calls on one instance would overwrite each other's state.
Imports System.Data.SqlClient
Imports BD
Imports System.Globalization
Imports Funcion
Imports System.Math
Partial Public Class VentasPunto 

#Region "EDITA COMPROBANTE VENTA TICKET"

    ''' <summary>
    ''' Returns the cheques recorded for one cash income, each with its bank number and name. The
    ''' reader keeps its connection open in cnn until the caller closes it. On error it shows the
    ''' message, closes cnn and returns Nothing.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As SqlDataReader

        Dim cmd As New SqlCommand
        sql = ""
        ' Style 103 formats FECHAVCTO as dd/mm/yyyy. Ordering by CODFORMACOBRO lets the caller
        ' walk the cheques in payment-line order.
        sql = "SELECT C.CODFORMACOBRO AS CODFORMACOBRO, C.CODBANCO AS CODBANCO, " & _
        "RTRIM(B.NUMBANCO) AS NUMBANCO, RTRIM(B.DESBANCO)AS DESBANCO, RTRIM(C.NUMCHEQUE) AS NUMCHEQUE, C.CODESTADO AS CODESTADO, " & _
        "RTRIM(C.LIBRADOR) AS LIBRADOR,CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO " & _
        "FROM CAJACHEQUESRECIBIDOS C INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
        "WHERE C.CODINGRESO = @CODINGRESO ORDER BY CODFORMACOBRO"
        Try
            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODINGRESO", CodigoIngreso)
            Dim dr = cmd.ExecuteReader
            DsRecorrerCheque = dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same pattern as DsRecorrerCheque, but for the card payments of one income, joined to their
    ''' card type description. The caller closes the returned reader.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As SqlDataReader

        Dim cmd As New SqlCommand
        sql = ""
        sql = "SELECT CT.CODFORMACOBRO AS CODFORMACOBRO, CT.CODTARJETA AS CODTARJETA, RTRIM(T.DESTARJETA) AS DESTARJETA, " & _
        "RTRIM(CT.NUMTARJETA) AS NUMTARJETA FROM CAJATARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
        "WHERE CT.CODINGRESO = @CODINGRESO ORDER BY CODFORMACOBRO"
        Try
            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODINGRESO", CodigoIngreso)
            Dim dr = cmd.ExecuteReader
            DsRecorrerTarjeta = dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same pattern for the credit notes used as payment in one income. There is no join, so
    ''' NUMNOTACREDITO comes back untrimmed.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As SqlDataReader

        Dim cmd As New SqlCommand
        sql = ""
        sql = "SELECT NC.CODFORMACOBRO, NC.NUMNOTACREDITO FROM CAJANOTACREDITO NC WHERE CODINGRESO = @CODINGRESO " & _
        "ORDER BY CODFORMACOBRO"
        Try
            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            cmd.Parameters.AddWithValue("@CODINGRESO", CodigoIngreso)
            Dim dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' On error it shows a message, closes the connection and returns Nothing. No rows means the
    ''' product has no stock row in that branch.
    ''' </summary>
    Public Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader

        ser = New BD.ABD
        ' The connection is opened before the Try, so a failure to open is not caught here and
        ' reaches the caller.
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = @CODPRODUCTO AND PS.CODSUCURSAL = @CODSUCURSAL "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODPRODUCTO", codigo_de_producto)
            cmd.Parameters.AddWithValue("@CODSUCURSAL", codigo_sucursal)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' On error it shows a message, closes the connection and returns Nothing. The caller closes
    ''' the reader it receives.
    ''' NOMBRE is built as surname, a space, then first name.
    ''' </summary>
    Public Function TraeDatosCliente(ByVal codigo_de_cliente As Long) As SqlDataReader

        ser = New BD.ABD
        ' As in Producto_Sucursal, opening happens outside the Try, so only query errors are
        ' caught.
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT RTRIM(NUMCLIENTE) AS NUMCLIENTE, RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE) AS NOMBRE, RTRIM(RUC) AS RUC, RTRIM(TELEFONO) AS TELEFONO, RTRIM(DIRECCION) AS DIRECCION FROM CLIENTES CL WHERE CL.CODCLIENTE = @CODCLIENTE "
        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCLIENTE", codigo_de_cliente)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function

    'ESTADO 5 -> COBRADO CON TARJETA
    Public Function DtVentasTarjeta(ByVal numerocomprobante As String, ByVal cnn1 As SqlConnection) As DataTable
        Dim dt As DataTable
        dt = New DataTable("COBRANZA")
        sql = ""
        ' The comparison matches the sale number as a prefix and keeps only rows with ESTADO 5.
        sql = "SELECT CODVENTA FROM VENTAS WHERE NUMVENTA LIKE @NUMVENTA AND ESTADO = 5"
        Try
            cmd = New SqlCommand(sql, cnn1)
            ' Appending "%" turns the number into a prefix pattern. For example, "001-001-"
            ' matches "001-001-0000123".
            cmd.Parameters.AddWithValue("@NUMVENTA", numerocomprobante & "%")
            da = New SqlDataAdapter(cmd)
            ' There is no Catch, so fill errors reach the caller. cnn1 belongs to the caller,
            ' which opens and closes it.
            da.Fill(dt)
            Return dt
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Changes the number of an existing sale and, when BndCambio is 1, of a second sale as well.
    ''' Both updates and the audit entry run in one transaction. It returns codVenta on success and
    ''' 0 on any error.
    ''' </summary>
    Public Function ModificaNroFactura(ByVal codMoneda As Long, _
                                        ByVal codUsuario As Long, _
                                        ByVal codEmpresa As Long, _
                                        ByVal codSucursal As Integer, _
                                        ByVal codCliente As Long, _
                                        ByVal codComprobante As Integer, _
                                        ByVal NumeradorComprobante As String, _
                                        ByVal numVenta As String, _
                                        ByVal fechaVenta As Date, _
                                        ByVal cotizacion1 As String, _
                                        ByVal cotizacion2 As String, _
                                        ByVal total_exenta As String, _
                                        ByVal total_gravada As String, _
                                        ByVal total_iva As String, _
                                        ByVal total_descuento As String, _
                                        ByVal porcendescuento As String, _
                                        ByVal codvendedor As Integer, _
                                        ByVal estado As Integer, _
                                        ByVal tipoVenta As String, _
                                        ByVal detalles As DataTable, _
                                        ByVal detcobranza As DataTable, _
                                        ByVal modalidad As String, _
                                        ByVal DirEnvio As String, _
                                        ByVal codigo_ip As String, _
                                        ByVal numCaja As Long, _
                                        ByVal vuelto As String, _
                                        ByRef dtFormaCobro As DataTable, _
                                        ByRef dtCheque As DataTable, _
                                        ByVal dtTarjeta As DataTable, _
                                        ByVal dtNotaCredito As DataTable, _
                                        ByVal tipoprecio As Integer, _
                                        ByVal gentileza As String, _
                                        ByVal CodEncargado As String, _
                                        ByVal PorEncargado As String, _
                                        ByVal PorVendedor As String, _
                                        ByVal IpMaquinasuc As String, _
                                        ByVal IpMaquina As String, _
                                        ByVal TotalVenta As String, _
                                        ByVal NuevaFactura As String, _
                                        ByVal cod_venta As String, _
                                        ByVal BndCambio As String, _
                                        ByVal FactNueva As String, _
                                        ByVal CodVentas1 As String) As Long

        Dim cmd As New SqlCommand
        Dim tran As SqlTransaction
        Dim cod As Long
        Dim codVenta As Long
        Dim codCobro As Long
        Dim codIngreso As Long
        Dim numComprobante As String

        ' Converts a decimal-comma value to dot form by removing thousands dots first and then
        ' turning the comma into a dot. For example, "1.234,5" becomes "1234.5". Reversing the
        ' order would drop the decimal point.
        gentileza = gentileza.Replace(".", "")
        gentileza = gentileza.Replace(",", ".")

        PorEncargado = PorEncargado.Replace(".", "")
        PorEncargado = PorEncargado.Replace(",", ".")

        PorVendedor = PorVendedor.Replace(".", "")
        PorVendedor = PorVendedor.Replace(",", ".")

        porcendescuento = porcendescuento.Replace(".", "")
        porcendescuento = porcendescuento.Replace(",", ".")

        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' Both values come from MaximoMas1 on the open connection, before the transaction starts.
        ' A 0 result for codVenta is raised to 1.
        codVenta = max.MaximoMas1("CODVENTA", "VENTAS", cnn)

        codIngreso = max.MaximoMas1("CODINGRESO", "CAJAINGRESOS", cnn)

        costo_promedio = 0

        If codVenta = 0 Then
            codVenta = 1
        End If

        ' codCobro is not assigned before this check, so it always ends up as 1.
        If codCobro = 0 Then
            codCobro = 1
        End If

        ' Now is converted to text and parsed back with formato. The result is kept in the fields
        ' b and strFecha.
        b = DateTime.Parse(Now, formato)
        strFecha = b

        ' The transaction is named so that the Rollback in the Catch can refer to it by the same
        ' name.
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas1")
        cmd.Connection = cnn
        cmd.Transaction = tran

        Try

            Dim codgrupo As Integer

            sql = ""

            ' Sets the new number on the sale whose CODVENTA is cod_venta. A Nothing NuevaFactura
            ' is sent as an empty string.
            sql = "UPDATE VENTAS SET NUMVENTA = @NUEVAFACTURA WHERE CODVENTA = @CODVENTA "
            cmd.Parameters.AddWithValue("@NUEVAFACTURA", If(NuevaFactura, ""))
            cmd.Parameters.AddWithValue("@CODVENTA", cod_venta)

            ' BndCambio is a String compared with a number, so VB converts it. "1" passes and any
            ' other numeric text does not.
            If BndCambio = 1 Then
                ' This appends a second UPDATE to the same batch, separated by the trailing space
                ' of the first. Under the transaction, both numbers change or neither does, which
                ' suits swapping numbers between two sales.
                sql = sql + "UPDATE VENTAS SET NUMVENTA = @FACTNUEVA WHERE CODVENTA = @CODVENTAS1"
                cmd.Parameters.AddWithValue("@FACTNUEVA", If(FactNueva, ""))
                cmd.Parameters.AddWithValue("@CODVENTAS1", CodVentas1)

            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            numComprobante = NuevaFactura

            ' The audit call receives cmd, so its insert belongs to the same transaction and is
            ' undone on rollback. detalles must not be Nothing because its row count is logged.
            ' Branch, receipt type, currency and client names are looked up by code for the entry.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numComprobante, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "" & "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), TotalVenta, CStr(detalles.Rows.Count), 0, 1, 0, codUsuario, codEmpresa, cmd)

            tran.Commit()

            ' The success result is codVenta from MaximoMas1, not the cod_venta that was updated.
            cod = codVenta

        Catch e As Exception
            Try
                ' If the rollback itself fails with a SqlException while the transaction still has
                ' a connection, that error is shown and 0 is returned. Otherwise the original
                ' error is shown below.
                tran.Rollback("Comprobanteventas1")
            Catch ex As SqlException
                If tran.Connection IsNot Nothing Then
                    MsgBox("Error" & vbNewLine & ex.Message)
                    Return 0

                End If
            End Try
            MsgBox("Error" & vbNewLine & e.Message)
            Return 0

        Finally
            ' The Finally runs on every path, including the early Return 0 statements, so the
            ' connection is always closed here.
            ser.Cerrar(cnn)

        End Try
        Return cod

    End Function


#End Region

    ''' <summary>
    ''' Returns the receipt type, stamp number and return number for the return records matching the
    ''' number, branch and company, ordered by coddevolucion.
    ''' </summary>
    Public Function dtNROTIMBRADONOTADECREDITO(ByVal NUMDEVOLUCION As String, ByVal CODSUCURSAL As Long, ByVal codemp As Long) As DataTable
        Dim dt As DataTable
        dt = New DataTable("DETALLE")
        ser = New BD.ABD
        da = New SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        ' ISNULL makes a missing NROTIMBRADO come back as an empty string rather than DBNull.
        sql = "SELECT CODCOMPROBANTE, ISNULL(NROTIMBRADO,'') AS NROTIMBRADO, NUMDEVOLUCION FROM DEVOLUCION WHERE NUMDEVOLUCION = @NUMDEVOLUCION and  codsucursal = @CODSUCURSAL and codempresa = @CODEMPRESA order by coddevolucion"

        Try
            da = New SqlDataAdapter(sql, cnn)
            ' A Nothing NUMDEVOLUCION is sent as an empty string.
            da.SelectCommand.Parameters.AddWithValue("@NUMDEVOLUCION", If(NUMDEVOLUCION, ""))
            da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", CODSUCURSAL)
            da.SelectCommand.Parameters.AddWithValue("@CODEMPRESA", codemp)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Fill reads every row before returning, so the connection can be closed here, unlike
            ' in the reader functions. On error the message is shown and the function returns
            ' Nothing.
            ser.Cerrar(cnn)
        End Try

    End Function

End Class
