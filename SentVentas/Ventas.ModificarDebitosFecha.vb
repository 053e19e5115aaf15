' Reads one sale for editing, and moves a sale to a new date while registering the cheques
' received for it. DsRecorrerDescripcion_Mod loads the sale, joined to its descriptive data, into
' a DataSet. Modificar_Debitos_Fecha does its work in a single transaction: it updates the sale
' date, may switch the payment form and insert cheques, and writes an audit entry. Both methods
' share the class fields ser, cnn, sql and dtFormaCobro. Modificar_Debitos_Fecha opens its
' connection through ser without assigning it, so ser must already be set, for example by a prior
' DsRecorrerDescripcion_Mod call.
Option Strict Off
Imports System.Data.SqlClient
Imports Funcion
Imports SentAuditoria
Imports SentRangoComprobanteDetalle

Partial Public Class Ventas

    ''' <summary>
    ''' Returns a DataSet holding one table. That table is empty when no sale has that CODVENTA or
    ''' when the sale's ESTADO is 5.
    ''' </summary>
    Public Function DsRecorrerDescripcion_Mod(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' The inner joins drop the sale if any required reference (client, currency, seller,
        ' branch, voucher type, payment condition, list or user) has no matching row. City,
        ' collector branch, collector and order are left joins and may come back null, except
        ' CODPEDIDO, which ISNULL turns into 0. Style 103 formats FECHAVENTA as dd/mm/yyyy text.
        sql = "SELECT V.CODVENTA, V.CODCLIENTE, V.CODMONEDA, V.CODCOMPROBANTE, V.CODSUCURSAL, " & _
                "       CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.TOTALEXENTA, V.TOTALGRAVADA, " & _
                "       V.TOTALIVA, V.TOTALDESCUENTO, V.COTIZACION1, V.COTIZACION2, V.NUMVENTA, V.FECGRA, " & _
                "       V.TIPOVENTA, V.MODALIDADPAGO, V.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " & _
                "       RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
                "       RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, C.MAYORISTA, " & _
                "       RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                "       RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                "       RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
                "       V.PORCENTAJEDESCUENTO, V.ESTADO, V.TIPOPRECIO, V.DIRENVIO, RTRIM(CP.NUMCONDICION) AS NUMCONDICION, " & _
                "       V.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, RTRIM(TL.NUMLISTA) AS NUMLISTA, " & _
                "       V.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA, ISNULL(PD.CODPEDIDO, 0) AS CODPEDIDO, " & _
                "       V.ENTREGADO, V.CUOTAS, V.CODCOBRADOR, CB.NUMCOBRADOR, CB.DESCOBRADOR, C.RUC, C.BARRIO, C.CONDICIONVENTA, " & _
                " CD.CODCIUDAD, CD.DESCIUDAD, CD.NUMCIUDAD, V.HORARIO, V.LLAMAR, V.LLAMARDESDE, V.LLAMARHASTA, V.COBRARDESDE, V.COBRARHASTA, V.CODSUCCOBRADOR, SC.DESSUCURSALCOB, SC.NUMSUCURSALCOB, ISNULL(C.CLIENTEEXENTO,0) AS CLIENTEEXENTO, NROTIMBRADO FROM " & _
                "VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON V.CODMONEDA = M.CODMONEDA " & _
                "INNER JOIN VENDEDOR VD ON V.CODVENDEDOR = VD.CODVENDEDOR INNER JOIN SUCURSAL S ON V.CODSUCURSAL = S.CODSUCURSAL " & _
                "INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONDICIONPAGO CP ON V.CODCONDICION = CP.CODCONDICION " & _
                "INNER JOIN TIPOLISTA TL ON V.CODLISTA = TL.CODLISTA /*INNER JOIN CHOFERES CH ON V.CODCHOFER = CH.CODCHOFER INNER JOIN RUTAS R ON V.CODRUTA = R.CODRUTA */" & _
                "INNER JOIN USUARIO U ON U.CODUSUARIO = V.CODUSUARIO  " & _
                "LEFT OUTER JOIN CIUDAD CD ON C.CODCIUDAD = CD.CODCIUDAD " & _
                "LEFT OUTER JOIN SUCURSAL_COB SC ON V.CODSUCCOBRADOR = SC.CODSUCURSALCOB " & _
                "LEFT OUTER JOIN COBRADOR CB ON V.CODCOBRADOR = CB.CODCOBRADOR  LEFT OUTER JOIN PEDIDO PD ON PD.CODPEDIDO = V.CODPEDIDO LEFT OUTER JOIN TIPOCOMPROBANTE TCP ON TCP.CODCOMPROBANTE = PD.CODCOMPROBANTE WHERE V.CODVENTA = " & codigo_de_busqueda & " AND V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' The Finally block closes the connection even when Fill throws, and the exception still
        ' propagates to the caller.
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Returns True only after the commit succeeds. Any exception inside the Try causes a rollback
    ''' and a return of False instead of an exception.
    ''' </summary>
    Public Function Modificar_Debitos_Fecha(ByVal cod_venta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                                        ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, _
                                        ByVal numVenta As String, ByVal fechaVenta As Date, ByVal ModPago As String, ByVal INGRESO As String, _
                                        ByVal dtCheque As DataTable) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim trans As SqlTransaction

        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim codmoneda As String = "1"
        Dim moneda As String = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD", 1, 1)
        Dim montoF As String = 0
        Dim Linea, Linea_Chq As Integer
        Dim importe As String
        Dim Cotiz1, Cotiz2 As String
        ' The transaction is named so that the rollback below can refer to it by that same name.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = trans
        ' Stores the current time in the shared fields b and strFecha, parsed with the class's
        ' formato.
        b = Date.Parse(Now(), formato)
        strFecha = b
        Try
            sql = ""
            ' fechaVenta is converted to text by Visual Basic's default date-to-string conversion
            ' and embedded in the statement. How SQL Server reads it therefore depends on that
            ' text form.
            sql = "UPDATE VENTAS SET FECHAVENTA = '" & fechaVenta & "' " & _
                  "WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The cheque block runs only when dtFormaCobro has rows and ModPago does not evaluate
            ' to 1. For example, "1" skips it, while "2" or non-numeric text (Val gives 0) enters
            ' it. Because this uses And rather than AndAlso, both sides are always evaluated.
            If dtFormaCobro.Rows.Count > 0 And Val(ModPago) <> 1 Then
                montoF = montoF.Replace(".", "")
                montoF = montoF.Replace(",", ".")
                sql = ""
                If dtFormaCobro.Rows.Count > 0 Then
                    sql = ""
                    ' Turns every form-1 payment line of this income record into form 2 before the
                    ' cheques for it are inserted.
                    sql = "UPDATE CAJAFORMACOBRO SET CODFORCOBRO = 2 WHERE CODFORCOBRO = 1 AND CODINGRESO = @CODINGRESO"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODINGRESO", INGRESO)
                    cmd.ExecuteNonQuery()
                End If


                sql = ""
                ' Inserts one CAJACHEQUESRECIBIDOS row per dtCheque row. An empty dtCheque inserts
                ' nothing.
                For Linea_Chq = 0 To dtCheque.Rows.Count - 1
                    Linea = dtCheque.Rows(Linea_Chq).Item("Linea")
                    ' A Linea of 0 is stored as 1. The value becomes CODFORMACOBRO.
                    If Linea = 0 Then Linea = 1
                    ' The exchange rates and amount always come from the first dtFormaCobro row,
                    ' so every cheque inserted here gets the same IMPORTE and quotes.
                    Cotiz1 = dtFormaCobro.Rows(0).Item("Cotizacion1")
                    Cotiz2 = dtFormaCobro.Rows(0).Item("Cotizacion2")
                    importe = dtFormaCobro.Rows(0).Item("IMPORTE")

                    ' Converts locale-formatted numbers to dot-decimal text by dropping thousands
                    ' dots and then turning the comma into a dot. For example, "1.234,50" becomes
                    ' "1234,50" and then "1234.50".
                    Cotiz1 = Cotiz1.Replace(".", "")
                    Cotiz1 = Cotiz1.Replace(",", ".")
                    Cotiz2 = Cotiz2.Replace(".", "")
                    Cotiz2 = Cotiz2.Replace(",", ".")

                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    sql = "INSERT INTO CAJACHEQUESRECIBIDOS(CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, " & _
                          "                                 CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) " & _
                          "VALUES(" & Linea & ", @CODINGRESO, @CODBANCO, @NUMCHEQUE, " & _
                          "@CODMONEDA, " & codSucursal & ", @CODESTADO, " & codUsuario & ", " & codEmpresa & ", " & _
                          "@FECHAVCTO, @IMPORTE, @COTIZACION1, @COTIZACION2, GETDATE(), @LIBRADOR)"

                    cmd.CommandText = sql
                    ' The same command is reused for each statement, so the earlier parameters
                    ' must be removed before adding new ones.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODINGRESO", INGRESO)
                    cmd.Parameters.AddWithValue("@CODBANCO", dtCheque.Rows(Linea_Chq).Item("CodBanco"))
                    cmd.Parameters.AddWithValue("@NUMCHEQUE", dtCheque.Rows(Linea_Chq).Item("Numero"))
                    cmd.Parameters.AddWithValue("@CODMONEDA", dtFormaCobro.Rows(0).Item("CodMoneda"))
                    cmd.Parameters.AddWithValue("@CODESTADO", dtCheque.Rows(Linea_Chq).Item("CodEstado"))
                    cmd.Parameters.AddWithValue("@FECHAVCTO", dtCheque.Rows(Linea_Chq).Item("Vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTE", importe)
                    cmd.Parameters.AddWithValue("@COTIZACION1", Cotiz1)
                    cmd.Parameters.AddWithValue("@COTIZACION2", Cotiz2)
                    cmd.Parameters.AddWithValue("@LIBRADOR", dtCheque.Rows(Linea_Chq).Item("Librador"))
                    cmd.ExecuteNonQuery()
                Next
            End If

            ' The audit entry is written through this same command, so it commits or rolls back
            ' together with the date and cheque changes.
            cmd.Parameters.Clear()
            auditoria.InsertarMovimiento("Ventas", "001 - Central", "", numVenta & "(Modificar Fecha)", "GS", "1", "1", fechaVenta, Now.ToShortDateString, "Cliente : " & codCliente, 0, 0, 0, 1, 0, codUsuario, codEmpresa, cmd)

            trans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back to the named transaction. If the rollback itself fails with a
                ' SqlException, the method still returns False on every path.
                trans.Rollback("Comprobanteventas")
            Catch exrb As SqlException
                If trans.Connection Is Nothing Then
                Else
                    Return (False)
                End If
            End Try
            Return (False)
        Finally
            ' The connection is closed on success, on failure and after the rollback attempt.
            ser.Cerrar(cnn)
        End Try
    End Function
End Class
