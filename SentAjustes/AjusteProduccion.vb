Imports System.Data.SqlClient

''' <summary>
''' The stock adjustments of the production screen (Ajustes de Producción): an adjustment as Ajustes
''' keeps it (header, lines, branch stock), tied to a lot (AJUSTE.CODSUCLOTE, a SUCURSAL row of the
''' lot). When the screen links it to a production, each line of the birds of that production (the
''' chicks of a chicken production, or the hens of a branch that holds hen productions) is added to
''' the open production of the branch and lot as a movement of the adjustment, and the birds it
''' holds change by the quantity: a decrease is mortality. If the production cannot be updated the
''' adjustment is deleted again and 0 is returned.
''' </summary>
Public Class AjusteProduccion
    Inherits Ajustes

    Public Overloads Function Insertar(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer,
                                       ByVal codigoComprobante As Integer, ByVal numeroAjuste As String, ByVal fechaAjuste As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                                       ByVal codConcepto As Integer, ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal codigo_ip As String,
                                       ByVal actualizarProduccion As Boolean, ByVal codPollito As Long, ByVal codPollo As Long, ByVal codSucLote As Object) As Long
        Dim codigo As Long = Insertar(codSucursalPertenece, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroAjuste, fechaAjuste,
                                      cotizacion1, cotizacion2, codConcepto, tipoAjuste, totalCosto, detalles, codigo_ip)
        If codigo = 0 Then Return 0
        Dim lote As Object = If(Val(codSucLote & "") = 0, CObj(DBNull.Value), Val(codSucLote & ""))
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Dim tran As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted)
        Try
            Dim cmd As New SqlCommand("UPDATE AJUSTE SET CODSUCLOTE = @LOTE WHERE CODAJUSTE = @CODIGO", cnn, tran)
            cmd.Parameters.AddWithValue("@LOTE", lote)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
            If actualizarProduccion Then
                Dim gallina As Boolean = New Funcion.Funcion().Es_sucursalProduccion(codigoSucursal, codigoEmpresa) >= 1
                Dim tabla As String = If(gallina, "PRODUCCIONGALLINA", "PRODUCCIONPOLLO")
                Dim ave As Long = If(gallina, codPollo, codPollito)
                cmd.CommandText = "SELECT ISNULL(MAX(CODPRODUCCION), 0) FROM " & tabla & " WHERE FECHAFIN IS NULL AND CODSUCURSAL = @SUCURSAL " &
                                  "AND ((@LOTE IS NULL AND CODSUCLOTE IS NULL) OR CODSUCLOTE = @LOTE)"
                cmd.Parameters.AddWithValue("@SUCURSAL", codigoSucursal)
                Dim produccion As Long = CLng(cmd.ExecuteScalar())
                If produccion = 0 Then Throw New InvalidOperationException("No hay Producción en curso")
                For Each fila As DataRow In detalles.Rows
                    If Val(fila("CodProducto") & "") <> ave Then Continue For
                    Dim cantidad As Decimal = CDec(fila("Cantidad"))
                    Dim mov As New SqlCommand("DECLARE @LINEA INT SET @LINEA = (SELECT ISNULL(MAX(LINEANUMERO), 0) + 1 FROM " & tabla & "DETALLE WHERE CODPRODUCCION = @PRODUCCION) " &
                                              "INSERT INTO " & tabla & "DETALLE (CODPRODUCCION, LINEANUMERO, CODCOMPRA, CODTRANSFERENCIA, CODAJUSTE, FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " &
                                              "SELECT @PRODUCCION, @LINEA, NULL, NULL, @AJUSTE, @FECHA, @CANTIDAD, @COSTO, @MONEDA, @COTIZACION1, @COTIZACION2, @PRODUCTO, ISNULL(CANTIDADACTUAL, 0) FROM " & tabla & " WHERE CODPRODUCCION = @PRODUCCION " &
                                              "UPDATE " & tabla & " SET CANTIDADACTUAL = ISNULL(CANTIDADACTUAL, 0) + @SIGNO * @CANTIDAD, " &
                                              "CANTIDADMUERTA = ISNULL(CANTIDADMUERTA, 0) + CASE WHEN @SIGNO < 0 THEN @CANTIDAD ELSE 0 END WHERE CODPRODUCCION = @PRODUCCION", cnn, tran)
                    mov.Parameters.AddWithValue("@PRODUCCION", produccion)
                    mov.Parameters.AddWithValue("@AJUSTE", codigo)
                    mov.Parameters.AddWithValue("@FECHA", fechaAjuste & "")
                    mov.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    mov.Parameters.AddWithValue("@COSTO", CDec(fila("Costopromedio")))
                    mov.Parameters.AddWithValue("@MONEDA", codigoMoneda)
                    mov.Parameters.AddWithValue("@COTIZACION1", Val(cotizacion1))
                    mov.Parameters.AddWithValue("@COTIZACION2", Val(cotizacion2))
                    mov.Parameters.AddWithValue("@PRODUCTO", ave)
                    mov.Parameters.AddWithValue("@SIGNO", If(tipoAjuste = 1, 1, -1))
                    mov.ExecuteNonQuery()
                Next
            End If
            tran.Commit()
            Return codigo
        Catch ex As Exception
            tran.Rollback()
            MsgBox(ex.Message)
            Eliminar(codigo, codigoSucursal, detalles, tipoAjuste, codigoEmpresa, codigoComprobante, cotizacion1, cotizacion2, totalCosto, fechaAjuste, codigoMoneda, codigoUsuario, numeroAjuste)
            Return 0
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' As Ajustes deletes an adjustment. The branch holds one stock row per product, which carries
    ''' the lot, so the lot adds nothing to the stock that is given back.
    ''' </summary>
    Public Overloads Function Eliminar(ByVal codigoAjuste As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoAjuste As Integer, ByVal codEmpresa As Long,
                                       ByVal codigoComprobante As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, ByVal fechaAjuste As String,
                                       ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal numero As String, ByVal codSucLote As Object) As Boolean
        Return Eliminar(codigoAjuste, codigoSucursal, detalles, tipoAjuste, codEmpresa, codigoComprobante, cotizacion1, cotizacion2, totalcosto, fechaAjuste, codigoMoneda, codigoUsuario, numero)
    End Function

    ''' <summary>
    ''' The header as Ajustes reads it, with the lot (CODSUCLOTE, NUMSUCLOTE, DESSUCLOTE) and the date
    ''' it was saved (FECHAGRABACION); the tables it names may lack the row (LEFT JOIN).
    ''' </summary>
    Public Shadows Function DsRecorrerDescripcion(ByVal codigoAjuste As Long) As DataTable
        Return Leer("DESCRIPCION", "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
            "ISNULL(A.CODSUCLOTE, 0) AS CODSUCLOTE, ISNULL(RTRIM(L.NUMSUCURSAL), '') AS NUMSUCLOTE, ISNULL(RTRIM(L.DESSUCURSAL), '') AS DESSUCLOTE, " &
            "A.CODCOMPROBANTE, ISNULL(RTRIM(TC.NUMTIPOCOMPRO), '') AS NUMTIPOCOMPRO, ISNULL(RTRIM(TC.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " &
            "A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, " &
            "A.CODCONCEPTO, ISNULL(RTRIM(C.NUMCONCEPTO), '') AS NUMCONCEPTO, ISNULL(RTRIM(C.DESCONCEPTO), '') AS DESCONCEPTO, " &
            "A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, A.CODMONEDA, ISNULL(RTRIM(M.NUMMONEDA), '') AS NUMMONEDA, ISNULL(RTRIM(M.DESMONEDA), '') AS DESMONEDA, " &
            "ISNULL(RTRIM(U.DESUSUARIO), '') AS USUARIO, CONVERT(VARCHAR(10), A.FECGRA, 103) AS FECHAGRABACION " &
            "FROM AJUSTE A LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL LEFT JOIN SUCURSAL L ON L.CODSUCURSAL = A.CODSUCLOTE " &
            "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = A.CODCOMPROBANTE LEFT JOIN CONCEPTO C ON C.CODCONCEPTO = A.CODCONCEPTO " &
            "LEFT JOIN MONEDA M ON M.CODMONEDA = A.CODMONEDA LEFT JOIN USUARIO U ON U.CODUSUARIO = A.CODUSUARIO WHERE A.CODAJUSTE = @CODIGO",
            "@CODIGO", codigoAjuste)
    End Function

    ''' <summary>
    ''' The stock of the product in the branch's row of the lot; 0 when there is none.
    ''' </summary>
    Public Function ProductoSucursal2(ByVal codigoProducto As Long, ByVal codigoSucursal As Long, ByVal codSucLote As Object) As Decimal
        Dim dt As DataTable = Leer("CANTIDAD", "SELECT ISNULL(CANTIDAD, 0) AS CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND CODSUCLOTE = @LOTE",
                                   "@PRODUCTO", codigoProducto, "@SUCURSAL", codigoSucursal, "@LOTE", Val(codSucLote & ""))
        If dt.Rows.Count = 0 Then Return 0
        Return CDec(dt.Rows(0)("CANTIDAD"))
    End Function

    Private Function Leer(ByVal nombre As String, ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        Dim dt As New DataTable(nombre)
        Dim ser As New BD.ABD
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            For i As Integer = 0 To valores.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            Call New SqlDataAdapter(cmd).Fill(dt)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
End Class
