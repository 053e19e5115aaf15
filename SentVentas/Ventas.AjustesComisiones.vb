Imports System.Data.SqlClient

''' <summary>
''' The sales' members that the A-U screens call: the lines of a sale for the cost
''' centres of Ajustes de Factura, the void with its reason, the sellers' commission runs.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' Ajustes de Factura: the sale's lines, CODAJUSTE 1 for those already given a cost centre
    ''' (VENTASAJUSTE).
    ''' </summary>
    Public Function dt_Detalle(ByVal codVenta As Long) As DataTable
        Return Leer("SELECT D.CODVENTA, D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADVENTA, " &
            "CAST(CASE WHEN EXISTS (SELECT 1 FROM VENTASAJUSTE A WHERE A.CODVENTA = D.CODVENTA AND A.CODPRODUCTO = D.CODPRODUCTO) THEN 1 ELSE 0 END AS TINYINT) AS CODAJUSTE " &
            "FROM VENTASDETALLE D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = @VENTA ORDER BY D.LINEANUMERO", "@VENTA", codVenta).Tables(0)
    End Function

    ''' <summary>
    ''' Ajustes de Factura: the lines ticked (CODAJUSTE 1) of the sale go to the cost centre chosen
    ''' (VENTASAJUSTE), with the user; the other texts describe the sale in the audit row.
    ''' </summary>
    Public Function CambiarDatos(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String,
                                 ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal clientes As String,
                                 ByVal importes As String, ByVal codusuario As Long, ByVal vendedor As Object, ByVal sucursal As Object, ByVal codCentro As Object,
                                 ByVal detalles As DataTable) As Boolean
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            Dim comando As New SqlCommand("IF NOT EXISTS (SELECT 1 FROM VENTASAJUSTE WHERE CODVENTA = @VENTA AND CODPRODUCTO = @PRODUCTO) " &
                "INSERT INTO VENTASAJUSTE (CODVENTA, CODPRODUCTO, CODCENTRO, CODUSUARIO, FECGRA) VALUES (@VENTA, @PRODUCTO, @CENTRO, @USUARIO, GETDATE())", cn, trans)
            comando.Parameters.AddWithValue("@VENTA", cod_venta)
            comando.Parameters.AddWithValue("@CENTRO", CLng(Val(codCentro & "")))
            comando.Parameters.AddWithValue("@USUARIO", codusuario)
            comando.Parameters.Add("@PRODUCTO", SqlDbType.Decimal)
            For Each linea As DataRow In detalles.Select("CODAJUSTE = 1")
                comando.Parameters("@PRODUCTO").Value = linea("CODPRODUCTO")
                comando.ExecuteNonQuery()
            Next
            comando.Parameters.Clear()
            auditoria.InsertarMovimiento("Ajuste de Factura", CStr(codigo_sucursal), CStr(codcomprobante), numero, CStr(codmoneda), cotizacion1, cotizacion2, fecha, Now.ToShortDateString,
                                         clientes, importes, detalles.Rows.Count, 0, 1, 0, codusuario, codempresa, comando)
            trans.Commit()
            Return True
        Catch ex As Exception
            trans.Rollback()
            Return False
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>The sale voided as Anular does, with the reason chosen (MOTIVOEMISION) kept on its electronic document.</summary>
    Public Function Anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long,
                           ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String,
                           ByVal codCliente As Long, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long, ByVal codMotivo As Object) As Boolean
        If Not Anular(cod_venta, codigo_sucursal, detalles, detcobranza, codcomprobante, codempresa, numero, codmoneda, cotizacion1, cotizacion2, fecha, codCliente, clientes, importes, codusuario) Then Return False
        Escribir("UPDATE VENTASDE SET MOTIVO = (SELECT RTRIM(DESMOTIVOEMISION) FROM MOTIVOEMISION WHERE CODMOTIVOEMISION = @MOTIVO) WHERE CODVENTA = @VENTA",
                 "@MOTIVO", CLng(Val(codMotivo & "")), "@VENTA", cod_venta)
        Return True
    End Function

    ''' <summary>
    ''' Generar Pago de Comisión: one run (CODGENERACION) of the sellers' commission on their sales in
    ''' force of the dates, at each seller's percentage (VENDEDOR.PORCOMISION), a row a seller in
    ''' COMISIONVENTA.
    ''' </summary>
    Public Function GenerarPagoComision2(ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal fechaDesde As String, ByVal fechaHasta As String) As Boolean
        Try
            Escribir("DECLARE @GENERACION NUMERIC(18), @BASE NUMERIC(18) " &
                "SET @GENERACION = (SELECT ISNULL(MAX(CODGENERACION), 0) + 1 FROM COMISIONVENTA) SET @BASE = (SELECT ISNULL(MAX(CODCOMISION), 0) FROM COMISIONVENTA) " &
                "INSERT INTO COMISIONVENTA (CODCOMISION, CODGENERACION, CODVENDEDOR, FECHAPROCESO, FECHAPROCESOFIN, TOTALVENTA, IMPORTECOMISION, CODEMPRESA, CODUSUARIO, FECGRA) " &
                "SELECT @BASE + ROW_NUMBER() OVER (ORDER BY VN.CODVENDEDOR), @GENERACION, VN.CODVENDEDOR, @DESDE, @HASTA, SUM(ISNULL(V.TOTALVENTA, 0)), " &
                "ROUND(SUM(ISNULL(V.TOTALVENTA, 0)) * ISNULL(VN.PORCOMISION, 0) / 100, 0), @EMPRESA, @USUARIO, GETDATE() FROM VENTAS V INNER JOIN VENDEDOR VN ON VN.CODVENDEDOR = V.CODVENDEDOR " &
                "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(V.ESTADO, 0) = 0 AND V.FECHAVENTA >= CAST(@DESDE AS DATETIME) AND V.FECHAVENTA < DATEADD(DAY, 1, CAST(@HASTA AS DATETIME)) " &
                "GROUP BY VN.CODVENDEDOR, VN.PORCOMISION",
                "@DESDE", fechaDesde, "@HASTA", fechaHasta, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Revertir Pago de Comisión: the run of that code (and those dates) is deleted.</summary>
    Public Function RevertirPagoComision(ByVal codGeneracion As Object, ByVal codEmpresa As Long, ByVal codUsuario As Long, ByVal fechaDesde As String, ByVal fechaHasta As String) As Boolean
        Try
            Escribir("DELETE FROM COMISIONVENTA WHERE CODGENERACION = @GENERACION AND CODEMPRESA = @EMPRESA", "@GENERACION", CLng(Val(codGeneracion & "")), "@EMPRESA", codEmpresa)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Runs a change on its own connection with the pairs of name and value.</summary>
    Private Sub Escribir(ByVal texto As String, ByVal ParamArray valores() As Object)
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim comando As New SqlCommand(texto, cn)
            For i As Integer = 0 To valores.Length - 2 Step 2
                comando.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
            Next
            comando.ExecuteNonQuery()
        Finally
            ser.Cerrar(cn)
        End Try
    End Sub

End Class
