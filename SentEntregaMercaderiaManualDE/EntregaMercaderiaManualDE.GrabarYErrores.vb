' Records and reads deliveries of goods against sales and transfers, using SQL Server through
' ADO.NET. Write methods open a connection with ser.Abrir, run their statements and close it with
' ser.Cerrar; insertar03052018 and Modificar run their work inside one transaction. Read methods
' fill a DataSet or DataTable with products, sold or transferred quantities, delivered totals and
' recorded deposit errors for one voucher. Connection, adapter, data set, SQL text, command and
' reader live in shared class fields that each method overwrites, so calls on one instance must
' not overlap. Quantities arrive as comma-decimal strings and are changed to dot-decimal before
' they are bound.
Imports System.Data
Imports System.Data.SqlClient

Imports System
Imports Funcion
Imports BD
Imports System.Text.RegularExpressions

Partial Public Class EntregaMercaderiaManualDE

#Region "INSERT DE PAGO"
    ''' <summary>
    ''' Writes one VENTASENTREGA row per qualifying detail row and advances the matching DETPC
    ''' counter, all in one transaction. A row qualifies when CantidadEntregada is positive and,
    ''' added to TotalEntrega, does not exceed CantidadVentas. With 10 sold and 7 already delivered,
    ''' 3 qualifies (10 &gt;= 10) and 4 is skipped without error. The first failing row rolls back
    ''' every earlier insert and returns False. When NuevaEntrega is False, the empty transaction is
    ''' committed and the function returns True.
    ''' </summary>
    Public Function insertar03052018(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal CodComprobante As Integer,
                                     ByVal codUsuario As Long, ByVal fechaEntrega As Date, ByVal detalles As DataTable,
                                     ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean) As Boolean
        Dim cmd As New SqlCommand
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim tran As SqlTransaction
        ' Both cmd and the reader use this transaction, so the rollback in the Catch undoes the
        ' rows written for earlier detail rows.
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = tran

        ' Refreshes the shared date fields. The insert takes FECHAENTREGA from fechaEntrega and
        ' FECGRA from GETDATE instead.
        fecha = Format(Now, "dd/MM/yyyy")
        fecha = DateTime.Parse(Now, formato)
        strFecha = fecha

        Dim codEntrega As String
        If NuevaEntrega = True Then

            ' This is only a starting value. Each executed batch replaces it with the code it
            ' actually used.
            codEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1

            For i As Integer = 0 To detalles.Rows.Count - 1 Step 1
                Dim CodProducto As Long = detalles.Rows(i).Item("CodProducto")

                ' Both values come from the same column. The decimal drives the range check and
                ' the string becomes the @CANTIDAD parameter.
                Dim cantidadVendida As Decimal = detalles.Rows(i).Item("CantidadEntregada")
                Dim cantidadEntregada As String = detalles.Rows(i).Item("CantidadEntregada")
                Dim TotalEntrega As Decimal = detalles.Rows(i).Item("TotalEntrega")
                Dim cantVentas As Decimal = detalles.Rows(i).Item("CantidadVentas")
                Dim CodSucursal As Integer = detalles.Rows(i).Item("Sucursal")

                ' The new quantity plus what was already delivered must stay within the sold
                ' quantity. Rows that fail this check are skipped silently.
                If cantVentas >= (cantidadVendida + TotalEntrega) Then

                    If cantidadVendida > 0 Then
                        ' Removes thousands dots before turning the decimal comma into a dot, so
                        ' "1.234,5" becomes "1234,5" and then "1234.5". In the opposite order the
                        ' new decimal point would be removed as well.
                        cantidadEntregada = cantidadEntregada.Replace(".", "")
                        cantidadEntregada = cantidadEntregada.Replace(",", ".")
                        sql = ""

                        ' The batch computes the next CODENTREGA as MAX+1 inside the transaction,
                        ' so each qualifying row gets a fresh code. @NUMERO is DETPC.ULTIMO+1, or
                        ' 1 when ULTIMO is NULL, and is written back by the UPDATE. The final
                        ' SELECT returns the code as a one-row result.
                        sql = "DECLARE @NUMERO NUMERIC(9), @codEntrega NUMERIC(9) " &
                                "SET @codEntrega = (SELECT ISNULL(MAX(codEntrega),0)+1 FROM VENTASENTREGA) " &
                                "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa &
                                " AND D.CODSUCURSAL = " & CodSucursal & " AND D.IP = @CODIGOIP" &
                                " AND D.CODCOMPROBANTE = " & CodComprobante & " ) " &
                                "INSERT INTO VENTASENTREGA (CODENTREGA, CODVENTA, CODPRODUCTO,CANTIDAD, CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, FECGRA) " &
                                " VALUES (@codEntrega, " & codVenta & "," & CodProducto & ", @CANTIDAD, " & CodSucursal & ", ' " & fechaEntrega & " ',  " & codUsuario & ", " & codEmpresa & ", GETDATE())" &
                                " UPDATE DETPC SET ULTIMO =  @numero WHERE IP = @CODIGOIP AND CODEMPRESA = " & codEmpresa & " AND CODSUCURSAL = " & CodSucursal & " AND CODCOMPROBANTE = " & CodComprobante &
                                " SELECT @codEntrega AS CODIGO "
                        Try
                            cmd.CommandText = sql
                            cmd.Parameters.Clear()
                            ' A Nothing IP is bound as an empty string, so the parameter always
                            ' has a value.
                            cmd.Parameters.AddWithValue("@CODIGOIP", If(codigo_ip, ""))
                            cmd.Parameters.AddWithValue("@CANTIDAD", cantidadEntregada)
                            ' The reader has to be closed before the next row's command can run on
                            ' the same connection, so it is closed right after CODIGO is read.
                            dr = cmd.ExecuteReader
                            If dr.HasRows = True Then
                                dr.Read()
                                codEntrega = dr("CODIGO")
                                dr.Close()
                            End If

                        Catch ex As Exception
                            MsgBox(ex.ToString)
                            ' Closes an open reader first, because the connection cannot run the
                            ' rollback while a reader is still open on it.
                            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                            tran.Rollback()
                            ser.Cerrar(cnn)
                            Return False
                        End Try
                    End If

                End If
            Next
        End If

        tran.Commit()
        ser.Cerrar(cnn)
        Return True
    End Function
    ''' <summary>
    ''' Deletes remission data for CodEntrega: the two detail tables first, then the REMISION
    ''' header, which must also match CodVenta and codEmpresa. There is no transaction, so each
    ''' DELETE takes effect as it runs. Any exception returns False, and the Finally closes the
    ''' connection either way.
    ''' </summary>
    Public Function Eliminar(ByVal CodVenta As String, ByVal detalles As DataTable, ByVal codSucursal As Long, ByVal TIPO As Integer,
                             ByVal codEmpresa As Long, ByVal CodEntrega As Long, ByVal ESTADO As Long) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try


            sql = ""
            ' The detail tables are keyed only by CODREMISION. The header delete comes last and is
            ' the only one narrowed by sale and company.
            sql = " DELETE FROM REMISIONDE  WHERE CODREMISION = " & CodEntrega & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " DELETE FROM REMISIONDETALLE  WHERE CODREMISION = " & CodEntrega & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.ExecuteNonQuery()

            sql = ""
            sql = " DELETE FROM REMISION  WHERE CODREMISION = " & CodEntrega & " AND CODVENTA = @CODVENTA AND CODEMPRESA = " & codEmpresa & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODVENTA", CodVenta)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True


    End Function

    ''' <summary>
    ''' Marks the remission as annulled by setting ESTADO to 1 instead of deleting it, so its rows
    ''' stay available. Returns False on any exception.
    ''' </summary>
    Public Function Anular(ByVal CodEntrega As Long, ByVal detalles As DataTable, ByVal codSucursal As Long, ByVal codEmpresa As Long) As Boolean
        cnn = ser.Abrir
        sql = ""
        Try


            sql = ""
            sql = " UPDATE  REMISION SET ESTADO=1  WHERE CODREMISION = " & CodEntrega & " AND CODEMPRESA = " & codEmpresa & " "
            cmd = New SqlCommand(sql, cnn)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

        Return True


    End Function

    ''' <summary>
    ''' Handles each detail row by its CodEntrega. "0" means a new code comes from MaximoMas1 and
    ''' one row is inserted into VENTASENTREGAS. Any other value updates CANTIDAD in VENTASENTREGA
    ''' for every row of the table, matched by product under that code. All statements share one
    ''' transaction. On error it rolls back and rethrows, so the caller receives the exception
    ''' instead of a False result.
    ''' </summary>
    Public Function Modificar(ByVal cod_entrega As Long, ByVal detalles As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir

        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim tran As SqlTransaction
        Dim CodigoVenta As Long
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntragaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = tran

        fecha = DateTime.Parse(Now, formato)
        strFecha = fecha

        Try
        For i As Integer = 0 To detalles.Rows.Count - 1 Step 1
            Dim codigo As String = detalles.Rows(i).Item("Codigo")
            Dim CodVenta As String = detalles.Rows(i).Item("CodEntrega")
            If CodVenta = "0" Then

                ' MaximoMas1 receives the already open connection and returns the next entrega
                ' code.
                CodVenta = max.MaximoMas1("CODENTREGA", "VENTASENTREGA", cnn)
                ' The range is i to i, so the body runs exactly once, for the current row.
                For j As Integer = i To i Step 1

                    ' Uses the same comma-to-dot conversion as the insert: "1.250,75" becomes
                    ' "1250.75".
                    Dim Cantidad As String = detalles.Rows(j).Item("cantidad")
                    Cantidad = Cantidad.Replace(".", "")
                    Cantidad = Cantidad.Replace(",", ".")

                    sql = ""
                    sql = "INSERT INTO VENTASENTREGAS (CODPRODUCTO, CODENTREGA, CANTIDAD) " &
                        "VALUES (@CODPRODUCTO" &
                        ", " & CodVenta &
                        ", @CANTIDAD) "
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(j).Item("Codproducto"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
                    cmd.ExecuteNonQuery()
                Next

            Else
                ' The inner loop walks the whole table. Every product in it gets its quantity set
                ' under the code of the current outer row.
                For j As Integer = 0 To detalles.Rows.Count - 1 Step 1

                    Dim Cantidad As String = detalles.Rows(j).Item("CantidadEntregada")
                    Cantidad = Cantidad.Replace(".", "")
                    Cantidad = Cantidad.Replace(",", ".")

                    sql = ""
                    sql = "UPDATE VENTASENTREGA SET CANTIDAD = @CANTIDAD" &
                    " WHERE CODENTREGA = " & CodVenta &
                     " AND CODPRODUCTO = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(j).Item("Codproducto"))
                    cmd.ExecuteNonQuery()
                Next
            End If

        Next
            tran.Commit()
            ser.Cerrar(cnn)
            Return True
        Catch ex As Exception
            ' Undoes every insert and update from this call before rethrowing. Throw keeps the
            ' original stack trace.
            tran.Rollback()
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

#End Region

#Region "Funciones DataSet"


    ''' <summary>
    ''' Returns the codventa of every sale of one company. The numero_comprobante condition sits
    ''' after "--" inside the SQL text, so the server treats it as a comment and only the company
    ''' filter applies.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Dim numero_comprobante As String
        sql = "select codventa " &
              "from ventas V " &
              "where V.codempresa = " & codigo_empresa & " " &
              "--and  V.numcomprobante = " & numero_comprobante & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Builds the deposit error list for one sale as the UNION of two sets. The first holds
    ''' products on the invoice that are not yet marked delivered by the deposit. Their CANTIDAD is
    ''' the highest recorded quantity among error rows with TIPOERROR 0 or NULL, or, when none
    ''' exists, the sold quantity negated, so 5 sold with no error row gives -5. The second holds
    ''' products from those error rows, with their own quantity and ENFACTURA flag. Exceptions are
    ''' shown in a message box and swallowed, so the table may come back empty.
    ''' </summary>
    Public Function DsRecorrerErrores(codigo_comprobante As String) As DataTable
        Dim dt As New DataTable("dtErrores")
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Try

            sql = "DECLARE @CODVENTA NUMERIC(18,0)
/*LOS PRODUCTOS QUE SE ENCUENTRAN EN LA FACTURA*/ 
SET @CODVENTA = @CODIGO_COMPROBANTE 
SELECT P.CODPRODUCTO, LTRIM(RTRIM(P.CODIGOBARRA))CODIGOBARRA,  
LTRIM(RTRIM(P.CODIGOORIGINAL))CODIGOORIGINAL, LTRIM(RTRIM(P.DESPRODUCTO))DESPRODUCTO, 
CAST(ISNULL((SELECT (CASE COUNT(*) WHEN 0 THEN NULL ELSE MAX(CANTIDAD) END) FROM DEPOSITOERRORDETALLE DE JOIN 
DEPOSITOERROR D ON D.CODDEPOSITOERROR = DE.CODDEPOSITOERROR 
WHERE D.CODVENTA = V.CODVENTA AND ISNULL(TIPOERROR,0)= 0 AND DE.CODPRODUCTO = P.CODPRODUCTO) , VD.CANTIDADVENTA*(-1))AS FLOAT) 
CANTIDAD , 1 AS ENFACTURA
FROM VENTAS V  
JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA 
JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO 
WHERE V.CODVENTA = @CODVENTA 
AND ISNULL(DEPOSITO_ENTREGADO,0) = 0 AND 
(SELECT COUNT(*)FROM VENTASDETALLE WHERE CODVENTA = @CODVENTA AND CODPRODUCTO = P.CODPRODUCTO) > 0  
UNION 
/*LOS PRODUCTOS QUE NO SE ENCUENTRAN EN LA FACTURA*/ 
SELECT DISTINCT P.CODPRODUCTO, LTRIM(RTRIM(P.CODIGOBARRA))CODIGOBARRA,  
LTRIM(RTRIM(P.CODIGOORIGINAL))CODIGOORIGINAL, RTRIM(P.DESPRODUCTO)DESPRODUCTO, 
CAST(DED.CANTIDAD AS FLOAT) AS CANTIDAD, ISNULL(ENFACTURA,0)ENFACTURA 
FROM DEPOSITOERROR DE 
JOIN DEPOSITOERRORDETALLE DED ON DED.CODDEPOSITOERROR = DE.CODDEPOSITOERROR 
JOIN PRODUCTOS P ON P.CODPRODUCTO = DED.CODPRODUCTO 
WHERE CODVENTA = @CODVENTA 
AND ISNULL(TIPOERROR,0)= 0-- AND (SELECT COUNT(*)FROM VENTASDETALLE WHERE CODVENTA = @CODVENTA AND CODPRODUCTO = P.CODPRODUCTO) = 0
ORDER BY CODIGOBARRA ASC"
            da = New SqlDataAdapter(sql, cnn)
            ' The code is bound as a string and converted when it is assigned to the NUMERIC
            ' variable. A non-numeric value fails there and is handled by the Catch.
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_COMPROBANTE", codigo_comprobante)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Transfer version of DsRecorrerErrores, reading the TRANSFERENCIAERROR tables. Its first set
    ''' groups the transfer detail lines per product and sums them. A product listed twice with 2
    ''' and 3 and no error row therefore yields CANTIDAD -5 instead of one row per line.
    ''' </summary>
    Public Function DsRecorrerErroresTransferencia(codigo_comprobante As String) As DataTable
        Dim dt As New DataTable("dtErrores")
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Try
            sql = "DECLARE @CODTRANSFERENCIA NUMERIC(18,0)
/*LOS PRODUCTOS QUE SE ENCUENTRAN EN LA TRANSFERENCIA*/ 
SET @CODTRANSFERENCIA = @CODIGO_COMPROBANTE 
SELECT P.CODPRODUCTO, LTRIM(RTRIM(P.CODIGOBARRA))CODIGOBARRA,   
LTRIM(RTRIM(P.CODIGOORIGINAL))CODIGOORIGINAL, LTRIM(RTRIM(P.DESPRODUCTO))DESPRODUCTO,  
CAST(ISNULL((SELECT (CASE COUNT(*) WHEN 0 THEN NULL ELSE MAX(CAST(CANTIDAD AS FLOAT)) END) FROM TRANSFERENCIAERRORDETALLE  DE JOIN  
TRANSFERENCIAERROR D ON D.CODTRANSFERENCIAERROR = DE.CODTRANSFERENCIAERROR  
WHERE D.CODTRANSFERENCIA = V.CODTRANSFERENCIA AND ISNULL(TIPOERROR,0)= 0 AND DE.CODPRODUCTO = P.CODPRODUCTO) , SUM(VD.CANTIDADTRANFERENCIA)*(-1))AS FLOAT)  
CANTIDAD , 1 AS ENFACTURA 
FROM TRANFERENCIA V   
JOIN TRANSFERENCIASDETALLE VD ON VD.CODTRANSFERENCIA = V.CODTRANSFERENCIA  
JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO  
WHERE V.CODTRANSFERENCIA = @CODTRANSFERENCIA  
AND ISNULL(DEPOSITO_ENTREGADO,0) = 0 AND  
(SELECT COUNT(*)FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = @CODTRANSFERENCIA AND CODPRODUCTO = P.CODPRODUCTO) > 0   
GROUP BY P.CODPRODUCTO, P.CODIGOBARRA, P.CODIGOORIGINAL, P.DESPRODUCTO, V.CODTRANSFERENCIA 
UNION  
/*LOS PRODUCTOS QUE NO SE ENCUENTRAN EN LA FACTURA*/  
SELECT DISTINCT P.CODPRODUCTO, LTRIM(RTRIM(P.CODIGOBARRA))CODIGOBARRA,   
LTRIM(RTRIM(P.CODIGOORIGINAL))CODIGOORIGINAL, RTRIM(P.DESPRODUCTO)DESPRODUCTO,  
CAST(DED.CANTIDAD AS FLOAT) AS CANTIDAD, ISNULL(ENFACTURA,0)ENFACTURA  
FROM TRANSFERENCIAERROR DE  
JOIN TRANSFERENCIAERRORDETALLE  DED ON DED.CODTRANSFERENCIAERROR = DE.CODTRANSFERENCIAERROR  
JOIN PRODUCTOS P ON P.CODPRODUCTO = DED.CODPRODUCTO  
WHERE CODTRANSFERENCIA = @CODTRANSFERENCIA  
AND ISNULL(TIPOERROR,0)= 0-- AND (SELECT COUNT(*)FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = @CODTRANSFERENCIA AND CODPRODUCTO = P.CODPRODUCTO) = 0 
ORDER BY CODIGOBARRA ASC "
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_COMPROBANTE", codigo_comprobante)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Returns only error rows with TIPOERROR 1 for the sale, with their trimmed description.
    ''' ENFACTURA is 1 when the product appears in VENTASDETALLE for that sale and 0 otherwise, so
    ''' extra products show as 0.
    ''' </summary>
    Public Function DsRecorrerErroresControlador(codigo_comprobante As String) As DataTable
        Dim dt As New DataTable("dtErrores")
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Try

            sql = "DECLARE @CODVENTA NUMERIC(18,0)
SET @CODVENTA = @CODIGO_COMPROBANTE 
SELECT P.CODPRODUCTO, RTRIM(LTRIM(P.CODIGOBARRA))CODIGOBARRA, 
RTRIM(LTRIM(DESPRODUCTO))DESPRODUCTO,DED.CANTIDAD, 
RTRIM(LTRIM(ISNULL(DED.DESCRIPCION,'')))DESCRIPCION, 
(SELECT CASE WHEN COUNT(*)>0 THEN 1 ELSE 0 END FROM VENTASDETALLE WHERE CODVENTA= V.CODVENTA AND CODPRODUCTO = P.CODPRODUCTO)ENFACTURA
FROM DEPOSITOERROR DE 
JOIN VENTAS V ON DE.CODVENTA = V.CODVENTA 
JOIN DEPOSITOERRORDETALLE DED ON DED.CODDEPOSITOERROR = DE.CODDEPOSITOERROR 
JOIN PRODUCTOS P ON P.CODPRODUCTO = DED.CODPRODUCTO
WHERE TIPOERROR = 1 AND V.CODVENTA = @CODVENTA"
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_COMPROBANTE", codigo_comprobante)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Transfer version of DsRecorrerErroresControlador. ENFACTURA is checked against
    ''' TRANSFERENCIASDETALLE, and only error rows with TIPOERROR 1 are returned.
    ''' </summary>
    Public Function DsRecorrerErroresControlador2(codigo_comprobante As String) As DataTable
        Dim dt As New DataTable("dtErrores")
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Try

            sql = "DECLARE @CODTRANSFERENCIA NUMERIC(18,0)
SET @CODTRANSFERENCIA = @CODIGO_COMPROBANTE 
SELECT P.CODPRODUCTO, RTRIM(LTRIM(P.CODIGOBARRA))CODIGOBARRA, 
RTRIM(LTRIM(DESPRODUCTO))DESPRODUCTO,DED.CANTIDAD, 
RTRIM(LTRIM(ISNULL(DED.DESCRIPCION,'')))DESCRIPCION, 
(SELECT CASE WHEN COUNT(*)>0 THEN 1 ELSE 0 END FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA= V.CODTRANSFERENCIA AND CODPRODUCTO = P.CODPRODUCTO)ENFACTURA
FROM TRANSFERENCIAERROR DE 
JOIN TRANFERENCIA V ON DE.CODTRANSFERENCIA = V.CODTRANSFERENCIA 
JOIN TRANSFERENCIAERRORDETALLE DED ON DED.CODTRANSFERENCIAERROR = DE.CODTRANSFERENCIAERROR 
JOIN PRODUCTOS P ON P.CODPRODUCTO = DED.CODPRODUCTO
WHERE TIPOERROR = 1 AND V.CODTRANSFERENCIA = @CODTRANSFERENCIA"
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_COMPROBANTE", codigo_comprobante)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Returns one row per barcode with the sold quantity and the total delivered so far from
    ''' VENTASENTREGA. The LEFT JOIN keeps products that have no deliveries, which get a
    ''' CANT_ENTREGADA of 0. ENTREGADO is 1 once the delivered sum reaches the sold quantity: 10
    ''' sold with deliveries of 4 and 6 gives 10 and 1.
    ''' </summary>
    Public Function DsRecorrerFactura(ByVal codigo_comprobante As String) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Try

            sql = "SELECT MAX(LTRIM(RTRIM(P.CODIGOBARRA))) AS CODIGOBARRA, 
MAX(LTRIM(RTRIM(P.CODPRODUCTO))) AS CODPRODUCTO, 
MAX(LTRIM(RTRIM(P.CODIGOORIGINAL))) AS CODIGOORIGINAL,  
MAX(RTRIM(P.DESPRODUCTO)) AS PRODUCTO, 
MAX(CAST(VD.CANTIDADVENTA AS FLOAT)) AS CANTIDAD, 
 CASE WHEN MAX(VD.CANTIDADVENTA) <= SUM(ISNULL(VE.CANTIDAD, 0)) THEN 1 ELSE 0 END AS ENTREGADO,  
 CAST(SUM(ISNULL(VE.CANTIDAD, 0)) AS FLOAT) AS CANT_ENTREGADA  
 FROM VENTASDETALLE VD  
 LEFT OUTER JOIN VENTASENTREGA VE ON VE.CODVENTA = VD.CODVENTA AND VE.CODPRODUCTO = VD.CODPRODUCTO  
 JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO  
 WHERE VD.CODVENTA = @CODIGO_COMPROBANTE GROUP BY P.CODIGOBARRA ORDER BY P.CODIGOBARRA ASC"
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_COMPROBANTE", codigo_comprobante)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Transfer version of DsRecorrerFactura. It compares CANTIDADTRANFERENCIA with the sum of
    ''' TRANSFERENCIAENTREGA quantities for each barcode.
    ''' </summary>
    Public Function DsRecorrerTransferencia(ByVal codigo_comprobante As String) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        Try

            sql = "SELECT MAX(LTRIM(RTRIM(P.CODIGOBARRA))) AS CODIGOBARRA, 
MAX(LTRIM(RTRIM(P.CODPRODUCTO))) AS CODPRODUCTO, 
MAX(LTRIM(RTRIM(P.CODIGOORIGINAL))) AS CODIGOORIGINAL,  
MAX(RTRIM(P.DESPRODUCTO)) AS PRODUCTO, 
MAX(CAST(VD.CANTIDADTRANFERENCIA AS FLOAT)) AS CANTIDAD, 
 CASE WHEN MAX(VD.CANTIDADTRANFERENCIA) <= SUM(ISNULL(VE.CANTIDAD, 0)) THEN 1 ELSE 0 END AS ENTREGADO,  
 CAST(SUM(ISNULL(VE.CANTIDAD, 0)) AS FLOAT) AS CANT_ENTREGADA  
 FROM TRANSFERENCIASDETALLE VD  
 LEFT OUTER JOIN TRANSFERENCIAENTREGA VE ON VE.CODTRANSFERENCIA = VD.CODTRANSFERENCIA AND VE.CODPRODUCTO = VD.CODPRODUCTO  
 JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO  
 WHERE VD.CODTRANSFERENCIA = @CODIGO_COMPROBANTE GROUP BY P.CODIGOBARRA ORDER BY P.CODIGOBARRA ASC"
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_COMPROBANTE", codigo_comprobante)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Lists each sale of the company that has at least one VENTASENTREGA row. The GROUP BY makes
    ''' each sale code appear once.
    ''' </summary>
    Public Function DsDetallesVenta(ByVal codigo_empresa As Long, CodVenta As Long, CodPRoducto As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT VE.CODVENTA FROM VENTASENTREGA VE WHERE VE.CODEMPRESA = " & codigo_empresa & "  GROUP BY VE.CODVENTA"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
#End Region

End Class
