Imports System.Data.SqlClient

''' <summary>
''' The transactions between cost centres of the Transacciones screen: a document
''' (TRANSACCION) from one centre to another, in a currency, and its lines (TRANSACCIONDETALLE: the
''' product, its quantity, its account and amount), saved in one transaction and audited.
''' </summary>
Partial Public Class Transferencias

    ''' <summary>A new transaction under the next code, which it returns (0 when nothing was saved).</summary>
    Public Function InsertarTransaccion(ByVal centroOrigen As Object, ByVal centroDestino As Object, ByVal codComprobante As Object, ByVal numero As String, ByVal fecha As String,
                                        ByVal codMoneda As Object, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codEmpresa As Long, ByVal codUsuario As Long,
                                        ByVal detalles As DataTable, ByVal ip As String, ByVal total As String, ByVal codSucursal As Long) As Long
        Dim codigo As Long = 0
        If Not funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "SELECT ISNULL(MAX(CODTRANSACCION), 0) + 1 FROM TRANSACCION"
                                         codigo = CLng(comando.ExecuteScalar())
                                         comando.CommandText = "INSERT INTO TRANSACCION (CODTRANSACCION, CODCENTROORIGEN, CODCENTRODESTINO, CODCOMPROBANTE, NUMTRANSACCION, FECHATRANSACCION, " &
                                             "CODMONEDA, COTIZACION1, COTIZACION2, TOTAL, CODEMPRESA, CODSUCURSAL, CODUSUARIO, FECGRA) VALUES (@CODIGO, @ORIGEN, @DESTINO, @COMPROBANTE, " &
                                             "@NUMERO, @FECHA, @MONEDA, @COTIZACION1, @COTIZACION2, @TOTAL, @EMPRESA, @SUCURSAL, @USUARIO, GETDATE())"
                                         Transaccion(comando, codigo, centroOrigen, centroDestino, codComprobante, numero, fecha, codMoneda, cotizacion1, cotizacion2, total, codEmpresa, codSucursal, codUsuario)
                                         comando.ExecuteNonQuery()
                                         LineasTransaccion(comando, codigo, detalles)
                                         Call New SentAuditoria.Auditoria().InsertarTabla("Transacciones", numero, fecha, 1, 0, 0, codUsuario, codEmpresa, comando)
                                         Return True
                                     End Function) Then Return 0
        Return codigo
    End Function

    ''' <summary>The transaction takes the screen's header and lines.</summary>
    Public Function ModificarTransaccion(ByVal codigo As Object, ByVal codMoneda As Object, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal centroOrigen As Object,
                                         ByVal centroDestino As Object, ByVal codComprobante As Object, ByVal numero As String, ByVal fecha As String, ByVal cotizacion1 As String,
                                         ByVal cotizacion2 As String, ByVal total As String, ByVal detalles As DataTable, ByVal codSucursal As Long) As Boolean
        Return funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "UPDATE TRANSACCION SET CODCENTROORIGEN = @ORIGEN, CODCENTRODESTINO = @DESTINO, CODCOMPROBANTE = @COMPROBANTE, " &
                                             "NUMTRANSACCION = @NUMERO, FECHATRANSACCION = @FECHA, CODMONEDA = @MONEDA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, TOTAL = @TOTAL, " &
                                             "CODSUCURSAL = @SUCURSAL, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODTRANSACCION = @CODIGO AND CODEMPRESA = @EMPRESA " &
                                             "DELETE FROM TRANSACCIONDETALLE WHERE CODTRANSACCION = @CODIGO"
                                         Transaccion(comando, CLng(Val(codigo & "")), centroOrigen, centroDestino, codComprobante, numero, fecha, codMoneda, cotizacion1, cotizacion2, total, codEmpresa, codSucursal, codUsuario)
                                         comando.ExecuteNonQuery()
                                         LineasTransaccion(comando, CLng(Val(codigo & "")), detalles)
                                         Call New SentAuditoria.Auditoria().InsertarTabla("Transacciones", numero, fecha, 0, 1, 0, codUsuario, codEmpresa, comando)
                                         Return True
                                     End Function)
    End Function

    ''' <summary>The transaction goes with its lines.</summary>
    Public Function EliminarTransaccion(ByVal codigo As Object, ByVal detalles As DataTable, ByVal centroOrigen As Object, ByVal centroDestino As Object, ByVal codUsuario As Long,
                                        ByVal codEmpresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codComprobante As Object, ByVal codProducto As Object,
                                        ByVal fecha As String, ByVal numero As String, ByVal total As String) As Boolean
        Return funcion.EnTransaccion(Function(comando)
                                         comando.CommandText = "DELETE FROM TRANSACCIONDETALLE WHERE CODTRANSACCION = @CODIGO DELETE FROM TRANSACCION WHERE CODTRANSACCION = @CODIGO AND CODEMPRESA = @EMPRESA"
                                         comando.Parameters.AddWithValue("@CODIGO", Val(codigo & ""))
                                         comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
                                         comando.ExecuteNonQuery()
                                         comando.Parameters.Clear()
                                         Call New SentAuditoria.Auditoria().InsertarTabla("Transacciones", numero, fecha, 0, 0, 1, codUsuario, codEmpresa, comando)
                                         Return True
                                     End Function)
    End Function

    ''' <summary>The codes of the company's transactions, in order.</summary>
    Public Function DsRecorrerCodigoTransaccion(ByVal codEmpresa As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT CODTRANSACCION FROM TRANSACCION WHERE CODEMPRESA = @EMPRESA ORDER BY CODTRANSACCION", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The transaction with its centres, voucher type and currency (number and description), its date as dd/mm/yyyy and its user.</summary>
    Public Function DsRecorrerDescripciontTransaccion(ByVal codigo As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT T.CODTRANSACCION, T.CODCENTROORIGEN, RTRIM(CO.NUMCENTRO) AS NUMCENTROORIGEN, RTRIM(CO.DESCENTRO) AS DESCENTROORIGEN, " &
            "T.CODCENTRODESTINO, RTRIM(CD.NUMCENTRO) AS NUMCENTRODESTINO, RTRIM(CD.DESCENTRO) AS DESCENTRODESTINO, T.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
            "RTRIM(T.NUMTRANSACCION) AS NUMTRANSACCION, CONVERT(VARCHAR(10), T.FECHATRANSACCION, 103) AS FECHATRANSACCION, T.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
            "RTRIM(M.DESMONEDA) AS DESMONEDA, T.COTIZACION1, T.COTIZACION2, T.TOTAL, RTRIM(ISNULL(U.DESUSUARIO, '')) AS USUARIO FROM TRANSACCION T " &
            "LEFT JOIN CENTROCOSTO CO ON CO.CODCENTRO = T.CODCENTROORIGEN LEFT JOIN CENTROCOSTO CD ON CD.CODCENTRO = T.CODCENTRODESTINO " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE LEFT JOIN MONEDA M ON M.CODMONEDA = T.CODMONEDA " &
            "LEFT JOIN USUARIO U ON U.CODUSUARIO = T.CODUSUARIO WHERE T.CODTRANSACCION = @CODIGO", "@CODIGO", codigo)
    End Function

    ''' <summary>The transaction's lines in their order: the product (code, barcode, description), quantity, account and amount.</summary>
    Public Function DsRecorrerDetalleTransaccion(ByVal codigo As Long) As DataTable
        Return funcion.Tabla_Parametros("SELECT D.LINEANUMERO, D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDAD, " &
            "RTRIM(ISNULL(D.CUENTACONTABLE, '')) AS CUENTACONTABLE, D.TOTAL FROM TRANSACCIONDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "WHERE D.CODTRANSACCION = @CODIGO ORDER BY D.LINEANUMERO", "@CODIGO", codigo)
    End Function

    Private Shared Sub Transaccion(ByVal comando As SqlCommand, ByVal codigo As Long, ByVal centroOrigen As Object, ByVal centroDestino As Object, ByVal codComprobante As Object,
                                   ByVal numero As String, ByVal fecha As String, ByVal codMoneda As Object, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                   ByVal total As String, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codUsuario As Long)
        comando.Parameters.Clear()
        comando.Parameters.AddWithValue("@CODIGO", codigo)
        comando.Parameters.AddWithValue("@ORIGEN", Val(centroOrigen & ""))
        comando.Parameters.AddWithValue("@DESTINO", Val(centroDestino & ""))
        comando.Parameters.AddWithValue("@COMPROBANTE", Val(codComprobante & ""))
        comando.Parameters.AddWithValue("@NUMERO", If(numero, "").Trim)
        comando.Parameters.AddWithValue("@FECHA", CDate(fecha))
        comando.Parameters.AddWithValue("@MONEDA", Val(codMoneda & ""))
        comando.Parameters.AddWithValue("@COTIZACION1", Val(cotizacion1 & ""))
        comando.Parameters.AddWithValue("@COTIZACION2", Val(cotizacion2 & ""))
        comando.Parameters.AddWithValue("@TOTAL", Val(total & ""))
        comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        comando.Parameters.AddWithValue("@SUCURSAL", codSucursal)
        comando.Parameters.AddWithValue("@USUARIO", codUsuario)
    End Sub

    ''' <summary>The lines of detalles (Cantidad and Total as the screen shows them, in the session's culture).</summary>
    Private Shared Sub LineasTransaccion(ByVal comando As SqlCommand, ByVal codigo As Long, ByVal detalles As DataTable)
        comando.CommandText = "INSERT INTO TRANSACCIONDETALLE (CODTRANSACCION, LINEANUMERO, CODPRODUCTO, CANTIDAD, CUENTACONTABLE, TOTAL) VALUES (@CODIGO, @LINEA, @PRODUCTO, @CANTIDAD, @CUENTA, @TOTAL)"
        Dim linea As Integer = 0
        For Each fila As DataRow In detalles.Rows
            If fila.RowState = DataRowState.Deleted Then Continue For
            linea += 1
            Dim cantidad, total As Decimal
            Decimal.TryParse(fila("Cantidad") & "", cantidad)
            Decimal.TryParse(fila("Total") & "", total)
            comando.Parameters.Clear()
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@LINEA", linea)
            comando.Parameters.AddWithValue("@PRODUCTO", Val(fila("CodProducto") & ""))
            comando.Parameters.AddWithValue("@CANTIDAD", cantidad)
            comando.Parameters.AddWithValue("@CUENTA", fila("Cuentacontable") & "")
            comando.Parameters.AddWithValue("@TOTAL", total)
            comando.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' The transfer goes back to be sent again to the authority: its signed document, CDC and
    ''' answer are cleared, so that the next send builds them anew.
    ''' </summary>
    Public Function RegenerarXMLTransf(ByVal codTransferencia As Long, ByVal codEmpresa As Long) As Boolean
        funcion.EjecutarConParametros("UPDATE TRANFERENCIA SET XML_FIRMADO = NULL, CDC = NULL, KUDE = NULL, ESTADOSET = NULL WHERE CODTRANSFERENCIA = @CODIGO AND CODEMPRESA = @EMPRESA",
                                      "@CODIGO", codTransferencia, "@EMPRESA", codEmpresa)
        Return True
    End Function

    ''' <summary>The authority's answer on the transfer: its printed form (KUDE), the operation, the CDC, the signed document and its state.</summary>
    Public Function UpdateTransfElectronica(ByVal codTransferencia As Long, ByVal kude As String, ByVal idElectronica As Long, ByVal cdc As String, ByVal xmlFirmado As String,
                                            ByVal estado As Integer) As Boolean
        funcion.EjecutarConParametros("UPDATE TRANFERENCIA SET KUDE = @KUDE, ID_ELECTRONICA = @ID, CDC = @CDC, XML_FIRMADO = @XML, ESTADOELECTRONICO = @ESTADO WHERE CODTRANSFERENCIA = @CODIGO",
                                      "@KUDE", If(kude, ""), "@ID", idElectronica, "@CDC", If(cdc, ""), "@XML", If(xmlFirmado, ""), "@ESTADO", estado, "@CODIGO", codTransferencia)
        Return True
    End Function

    ' Modificación de Transferencias (the phone distributor's transfer screen): the transfer with its
    ' lines, the stock and data of a product, and the serialised units that went with the transfer (TPY
    ' cards, SIM cards and equipment by ESN, each marked with its CODTRANSFERENCIA).

    Public Function DsRecorrerDescripcion(ByVal codigo As Int64, ByVal codigo_empresa As Int64) As DataTable
        Return DsRecorrerDescripcion(codigo)
    End Function

    ''' <summary>The transfer's lines: the product's code, description and line of products, the quantity and costs.</summary>
    Public Function drDetalle(ByVal codTransferencia As Long) As SqlDataReader
        Return Lector("SELECT RTRIM(P.CODIGOBARRA) AS CODIGO, D.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, ISNULL(P.CODLINEA, 0) AS CODLINEA, D.CANTIDADTRANFERENCIA AS CANTIDAD, " &
                      "ISNULL(D.COSTOULTIMO, 0) AS COSTOULTIMO, ISNULL(D.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, P.CODMONEDA FROM TRANSFERENCIASDETALLE D " &
                      "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODTRANSFERENCIA = @TRANSFERENCIA ORDER BY D.LINEANUMERO", "@TRANSFERENCIA", codTransferencia)
    End Function

    ''' <summary>The product's description, currency, line of products and costs.</summary>
    Public Function Productos_Datos(ByVal codProducto As Long, ByVal codEmpresa As Long, ByVal codSucursal As Object) As DataTable
        Return Leer("SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, ISNULL(CODLINEA, 0) AS CODLINEA, ISNULL(ULTIMOCOSTO, 0) AS ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP " &
                    "FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA", "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The product's stock in the branch (cantidad).</summary>
    Public Function Producto_Sucursal(ByVal codProducto As Long, ByVal codSucursal As Object) As SqlDataReader
        Return Lector("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL", "@PRODUCTO", codProducto, "@SUCURSAL", Val(codSucursal & ""))
    End Function

    ''' <summary>The count (CANTIDAD) of a product's TPY cards in stock in the branch between the two numbers.</summary>
    Public Function CargarTarjetasValidadas(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long) As SqlDataReader
        Return CargarTarjetas(codProducto, desde, hasta, codSucursal, 1)
    End Function

    ''' <summary>The TPY cards that went with the transfer, a row a card (CODIGO, CODPRODUCTO, NUMTPY, CANTIDAD 1).</summary>
    Public Function CargarSubdetalle(ByVal codTransferencia As Object) As DataTable
        Return Leer("SELECT CODTPY AS CODIGO, CODPRODUCTO, RTRIM(NUMPTY) AS NUMTPY, 1 AS CANTIDAD FROM TPYSTOCK WHERE CODTRANSFERENCIA = @TRANSFERENCIA ORDER BY NUMPTY",
                    "@TRANSFERENCIA", Val(codTransferencia & ""))
    End Function

    ''' <summary>
    ''' The ranges of TPY cards of the transfer, a range a product (Rangos): its number, the product,
    ''' the first and last number, how many of them are still in stock (CANTIDAD, ESTADO 0) and
    ''' how many went (CANTIDADTOTAL).
    ''' </summary>
    Public Function CargarRangosGenerados(ByVal codTransferencia As Long, ByVal opcion As Integer) As DataTable
        Dim rangos As DataTable = Leer("SELECT RTRIM(T.NUMTRANSFERENCIA) AS NUMTRANSFERENCIA, RTRIM(P.CODIGOBARRA) AS CodigoBarra, S.CODPRODUCTO AS CodProducto, " &
                                       "MIN(RTRIM(S.NUMPTY)) AS Rango1, MAX(RTRIM(S.NUMPTY)) AS Rango2, SUM(CASE WHEN ISNULL(S.ESTADO, 0) = 0 THEN 1 ELSE 0 END) AS Cantidad, " &
                                       "COUNT(*) AS CantidadTotal FROM TPYSTOCK S INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = S.CODTRANSFERENCIA " &
                                       "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODTRANSFERENCIA = @TRANSFERENCIA " &
                                       "GROUP BY T.NUMTRANSFERENCIA, P.CODIGOBARRA, S.CODPRODUCTO", "@TRANSFERENCIA", codTransferencia)
        rangos.TableName = "Rangos"
        Return rangos
    End Function

    ''' <summary>The transfer's TPY cards of the product between the two numbers (RangosTpy).</summary>
    Public Function CargarRangos(ByVal codTransferencia As Long, ByVal codProducto As Long, ByVal rango1 As Object, ByVal rango2 As Object) As DataTable
        Dim tarjetas As DataTable = Leer("SELECT RTRIM(NUMPTY) AS NumTpy FROM TPYSTOCK WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND CODPRODUCTO = @PRODUCTO " &
                                         "AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA ORDER BY NUMPTY", "@TRANSFERENCIA", codTransferencia, "@PRODUCTO", codProducto,
                                         "@DESDE", (rango1 & "").Trim, "@HASTA", (rango2 & "").Trim)
        tarjetas.TableName = "RangosTpy"
        Return tarjetas
    End Function

    ''' <summary>The equipment that went with the transfer (detEsn).</summary>
    Public Function CargarDsn(ByVal codTransferencia As Object) As DataTable
        Return Unidades("detEsn", "S.CODEQUIPO AS CodDsn, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.ESN) AS ESN, 1 AS Cantidad FROM EQUIPOSSTOCK S",
                        codTransferencia)
    End Function

    ''' <summary>The SIM cards that went with the transfer (SimCard).</summary>
    Public Function CargarSimCard(ByVal codTransferencia As Object) As DataTable
        Return Unidades("SimCard", "S.CODSIMCARD AS CodSimcard, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.NUMSINCARD) AS NUMSIMCARD, 1 AS Cantidad, " &
                        "'' AS NumTelefono FROM SIMCCARDSTOCK S", codTransferencia)
    End Function

    ''' <summary>How many of the transfer's TPY cards (tipo 0) or equipment (tipo 1) are still in stock, unsold.</summary>
    Public Function CargarSubdetalleOtro(ByVal codTransferencia As Long, ByVal tipo As Integer) As Decimal
        Return CDec(Leer("SELECT COUNT(*) FROM " & If(tipo = 0, "TPYSTOCK", "EQUIPOSSTOCK") & " WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND ISNULL(ESTADO, 0) = 0",
                         "@TRANSFERENCIA", codTransferencia).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The product's TPY cards (tipo 0) or equipment (tipo 1) of the transfer: how many went (the
    ''' first row's CANTIDAD) and how many are still in stock (the second's); the line may go only
    ''' when both are equal.
    ''' </summary>
    Public Function VerificarDisponibilidadParaEliminar(ByVal codProducto As Long, ByVal codTransferencia As Long, ByVal tipo As Integer) As DataTable
        Dim tabla As String = If(tipo = 0, "TPYSTOCK", "EQUIPOSSTOCK")
        Return Leer("SELECT COUNT(*) AS CANTIDAD FROM " & tabla & " WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND CODPRODUCTO = @PRODUCTO UNION ALL " &
                    "SELECT COUNT(*) FROM " & tabla & " WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND CODPRODUCTO = @PRODUCTO AND ISNULL(ESTADO, 0) = 0",
                    "@TRANSFERENCIA", codTransferencia, "@PRODUCTO", codProducto)
    End Function

    ''' <summary>
    ''' The transfer changed (Modificar: header and lines), its serialised units with it: those that
    ''' it held and the screen's tables no longer name go back to the origin branch, and those of the
    ''' screen's tables (cards, equipment, SIM cards, by their codes) go to the destination under the transfer.
    ''' </summary>
    Public Function ModificarOtro(ByVal cod_transferencia As Int64, ByVal codigo_moneda As Int64, ByVal codigo_usuario As Int64, ByVal codigo_empresa As Int64,
                                  ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String,
                                  ByVal fecha_transferencia As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String,
                                  ByVal detalles As DataTable, ByVal tarjetas As DataTable, ByVal equipos As DataTable, ByVal simcards As DataTable,
                                  ByVal tarjetasModificacion As DataTable, ByVal equiposModificacion As DataTable, ByVal tpy As DataTable, ByVal cargaExpres As Object,
                                  ByVal codLineaTarjeta As Object, ByVal codLineaSimCard As Object, ByVal codLineaDsn As Object, ByVal observacion As String) As Boolean
        If Not Modificar(cod_transferencia, codigo_moneda, codigo_usuario, codigo_empresa, sucursalorigen, sucursaldestino, codigo_comprobante, numero_transferencia,
                         fecha_transferencia, cotizacion1, cotizacion2, totalcosto, detalles, observacion) Then Return False
        For Each serie In {Tuple.Create(tpy, "TPYSTOCK", "CODTPY", "CodTpy"), Tuple.Create(equipos, "EQUIPOSSTOCK", "CODEQUIPO", "CodDsn"),
                           Tuple.Create(simcards, "SIMCCARDSTOCK", "CODSIMCARD", "CodSimcard")}
            Leer("UPDATE " & serie.Item2 & " SET CODSUCURSAL = @ORIGEN, CODTRANSFERENCIA = NULL WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND ISNULL(ESTADO, 0) = 0",
                 "@ORIGEN", sucursalorigen, "@TRANSFERENCIA", cod_transferencia)
            If serie.Item1 Is Nothing OrElse Not serie.Item1.Columns.Contains(serie.Item4) Then Continue For
            For Each unidad As DataRow In serie.Item1.Rows
                If unidad.RowState = DataRowState.Deleted Then Continue For
                Leer("UPDATE " & serie.Item2 & " SET CODSUCURSAL = @DESTINO, CODTRANSFERENCIA = @TRANSFERENCIA WHERE " & serie.Item3 & " = @UNIDAD",
                     "@DESTINO", sucursaldestino, "@TRANSFERENCIA", cod_transferencia, "@UNIDAD", Val(unidad(serie.Item4) & ""))
            Next
        Next
        Return True
    End Function

    ''' <summary>The units of the transfer, numbered (Lin) as the screen numbers its lines.</summary>
    Private Function Unidades(ByVal nombre As String, ByVal columnas As String, ByVal codTransferencia As Object) As DataTable
        Dim tabla As DataTable = Leer("SELECT " & columnas & " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODTRANSFERENCIA = @TRANSFERENCIA",
                                      "@TRANSFERENCIA", Val(codTransferencia & ""))
        tabla.TableName = nombre
        tabla.Columns.Add("Lin", GetType(Long)).SetOrdinal(0)
        For i As Integer = 0 To tabla.Rows.Count - 1
            tabla.Rows(i)("Lin") = i + 1
        Next
        Return tabla
    End Function

End Class
