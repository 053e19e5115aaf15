Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("CompraEnOtraMoneda")>
Public Class CompraEnOtraMonedaCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' Movimientos > Compra and Compra de Importación in dollars (US at 7.300 today; guaraníes, with no decimals, the company's first
''' currency) of a product kept in guaraníes (last cost 4.620, average 4.500, 10 in stock) and one kept in dollars (last cost 12,50,
''' average 12, 4 in stock).
''' </summary>
<Collection("CompraEnOtraMoneda")>
Public Class CompraEnOtraMonedaTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        If CLng(Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 461")) = 0 Then
            For Each orden In {
                "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1), (2, 1, 'US', 'DOLARES', 2, 2)",
                "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 7300, 7300)",
                "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (1, 1, '10', 'IVA 10', 10, 1.1, 1)",
                "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (1, 1, '0', 0)",
                "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, PRODUCTOACTIVO, ACTUALIZARSTOCK) " &
                    "VALUES (461, 1, '461', 'YERBA', 1, 1, 1, 1, 1), (462, 1, '462', 'TORNILLO', 2, 1, 1, 1, 1)",
                "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (461, 1, 0), (462, 1, 0)",
                "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (461, 1, 'FC', 'FACTURA COMPRA', 0)",
                "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE) VALUES (46, 1, '46', 'PROVEEDOR', 'SA')",
                "INSERT INTO RESPONSABLE (NUMRESPONSABLE, CODEMPRESA, DESRESPONSABLE) VALUES ('1', 1, 'COMPRAS')",
                "INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODEMPRESA, NUMTIPOGASTODET, DESTIPOGASTODET) VALUES (1, 1, '1', 'MERCADERIAS')",
                "INSERT INTO CENTROCOSTO (CODCENTRO, CODEMPRESA, NUMCENTRO, DESCENTRO) VALUES (1, 1, '1', 'GENERAL')"}
                Valor(orden)
            Next
        End If
        Valor("UPDATE PRODUCTOS SET ULTIMOCOSTO = 4620, COSTOPP = 4500 WHERE CODPRODUCTO = 461; UPDATE PRODUCTOS SET ULTIMOCOSTO = 12.5, COSTOPP = 12 WHERE CODPRODUCTO = 462; " &
              "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 10 WHERE CODPRODUCTO = 461; UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 4 WHERE CODPRODUCTO = 462")
    End Sub

    Private Function Valor(ByVal consulta As String, Optional ByVal numero As String = "") As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(consulta, cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Types the text in the box and leaves it for the next one, as the user does: its Validated handlers run.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String, ByVal siguiente As Control)
        caja.Focus()
        caja.Text = texto
        siguiente.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The guaraní product is offered at its last cost in dollars, 4.620 / 7.300 = 0,63; bought at 0,66 it keeps 0,66 × 7.300 = 4.818
    ''' as its last cost and (10 × 4.500 + 20 × 4.818) / 30 = 4.712 as its average, in guaraníes. The dollar product, offered at its
    ''' 12,50, keeps them as they are: 4 at 12,50 are 50 dollars, its average (4 × 12 + 4 × 12,50) / 8 = 12,25.
    ''' </summary>
    <Theory>
    <InlineData("CompraToolStripMenuItem", "001-001-0004601")>
    <InlineData("DevolucionDeCompraToolStripMenuItem", "001-001-0004602")>
    Public Sub CompraEnDolares_OfreceYGuardaElCostoDeCadaProductoEnSuMoneda(ByVal item As String, ByVal numero As String)
        Dim ofrecidos As New List(Of String)
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar(item,
                Sub(f)
                    Dim c = Function(nombre As String) f.Controls.Find(nombre, True).Single()
                    CType(c("cmdNuevo"), Button).PerformClick()
                    Escribir(c("TextBox2"), "46", c("TextBox3"))
                    Escribir(c("TextBox3"), "FC", c("TextBox4"))
                    Escribir(c("TextBox4"), numero, c("TextBox6"))
                    Escribir(c("TextBox6"), "US", c("TextBox7"))
                    Escribir(c("TextBox7"), "1", c("TextBox11"))
                    Escribir(c("TextBox11"), "1", c("TextBox12"))
                    Escribir(c("TextBox12"), "1", c("TextBox9"))
                    For Each linea In {({"461", "20", "0,66"}), ({"462", "4", "12,50"})}
                        Escribir(c("TextBox9"), linea(0), c("TxtMoneda3"))
                        ofrecidos.Add(c("TxtMoneda4").Text)
                        Escribir(c("TxtMoneda3"), linea(1), c("TxtMoneda4"))
                        c("TxtMoneda4").Text = linea(2)
                        ' Enter on the cost adds the line.
                        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c("TxtMoneda4"), {New KeyPressEventArgs(ChrW(Keys.Enter))})
                    Next
                    CType(c("cmdGrabar"), Button).PerformClick()
                End Sub)
            Principal.MDI.Dispose()
        End Using
        Assert.Equal({"0,63", "12,50"}, ofrecidos)
        Assert.Equal("4818.00|4712.00", CStr(Valor("SELECT CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), ULTIMOCOSTO)) + '|' + CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), COSTOPP)) FROM PRODUCTOS WHERE CODPRODUCTO = 461")))
        Assert.Equal("12.50|12.25", CStr(Valor("SELECT CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), ULTIMOCOSTO)) + '|' + CONVERT(VARCHAR, CONVERT(DECIMAL(18,2), COSTOPP)) FROM PRODUCTOS WHERE CODPRODUCTO = 462")))
        Assert.Equal(63.2D, CDec(Valor("SELECT TOTALCOMPRA FROM COMPRAS WHERE NUMCOMPRA = @NUMERO", numero)))
    End Sub

End Class
