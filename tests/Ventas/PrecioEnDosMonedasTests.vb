Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("PrecioEnDosMonedas")>
Public Class PrecioEnDosMonedasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The price that Ventas (Movimientos > Ventas > Show Room) offers for a product typed into a guaraní sale,
''' from the PRECIO rows of the customer's type: GS and US (the configuration's two currencies) and RS, the
''' dollar at 7.300 and the real at 1.400 today; product 3001 priced 5.500 GS and 0,85 US (in that order),
''' product 3002 priced 5 RS only, product 3003 0,85 US only; a customer of that type, with a seller and a collector, this machine's (001)
''' range of credit sales (CRE) and the default carrier (supplier 15).
''' </summary>
<Collection("PrecioEnDosMonedas")>
Public Class PrecioEnDosMonedasTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        If CLng(Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 3001")) > 0 Then Return
        For Each sql As String In {
            "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1), (2, 1, 'US', 'DOLARES', 2, 0), (3, 1, 'RS', 'REALES', 2, 0)",
            "INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, @HOY, 1, 1), (2, 1, @HOY, 7300, 7300), (3, 1, @HOY, 1400, 1400)",
            "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (47, 1, '10', 'IVA 10', 10, 1.1, 1)",
            "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (47, 1, '0', 0)",
            "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (47, 1, 'CRE', 'CREDITO', 0)",
            "INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA) VALUES ('001', 1, 1, 47, 1, 9999, 0, '')",
            "INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC) VALUES (15, 1, '15', 'TRANSPORTES', 'SA', '80000015-1')",
            "INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (47, 1, '47', 'ANA')",
            "INSERT INTO COBRADOR (CODCOBRADOR, CODEMPRESA, NUMCOBRADOR, DESCOBRADOR) VALUES (47, 1, '47', 'LUIS')",
            "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (47, 1, 'CONS', 'CONSUMIDOR')",
            "INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, CODTIPOCLIENTE, CODVENDEDOR, CODCOBRADOR, DIASVENCIMIENTO, LIMCREDITO) VALUES (47, 1, '47', 'PEREZ', 'JUAN', 47, 47, 47, 30, 0)",
            "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, PRODUCTOACTIVO, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOPP, PORCENCOMI) " &
                "VALUES (3001, 1, '3001', 1, 'YERBA', 1, 47, 47, 500, 500, 0), (3002, 1, '3002', 1, 'AZUCAR', 1, 47, 47, 500, 500, 0), (3003, 1, '3003', 1, 'CAFE', 1, 47, 47, 500, 500, 0)",
            "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (3001, 1, 10), (3002, 1, 10), (3003, 1, 10)",
            "INSERT INTO PRECIO (CODPRODUCTO, CODEMPRESA, CODSUCURSAL, CODMONEDA, CODTIPOCLIENTE, PRECIOVENTA) VALUES (3001, 1, 1, 1, 47, 5500)",
            "INSERT INTO PRECIO (CODPRODUCTO, CODEMPRESA, CODSUCURSAL, CODMONEDA, CODTIPOCLIENTE, PRECIOVENTA) VALUES (3001, 1, 1, 2, 47, 0.85), (3002, 1, 1, 3, 47, 5), (3003, 1, 1, 2, 47, 0.85)"}
            Valor(sql)
        Next
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Dim cmd As New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@HOY", Today)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Types the text into the box and leaves it: its Validated handlers run.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caja, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens Ventas from Show Room, starts a credit sale to customer 47 in guaraníes with Nuevo (its prices with
    ''' VAT; its type left at CRE, as Nuevo puts it), types the product and leaves its box; returns the price offered, then runs despues on the screen.
    ''' </summary>
    Private Shared Function PrecioOfrecido(ByVal producto As String, Optional ByVal despues As Action(Of Ventas) = Nothing) As String
        Dim precio As String = Nothing, fallo As Exception = Nothing
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Sesion.Pulsar("ShowRoomToolStripMenuItem",
                          Sub(f)
                              Dim v = CType(f, Ventas)
                              ' The questions the screen asks over itself are answered No.
                              Using reloj As New Timer With {.Interval = 150}
                                  AddHandler reloj.Tick, Sub()
                                                             For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Modal AndAlso o IsNot v).ToArray()
                                                                 abierto.DialogResult = DialogResult.No
                                                             Next
                                                         End Sub
                                  reloj.Start()
                                  ' An exception of a handler, which under Mono ends the program, ends the test.
                                  Try
                                      v.cmdNuevo.PerformClick()
                                      Escribir(v.TextBox2, "47")
                                      Escribir(v.TextBox9, producto)
                                      precio = v.TxtMoneda4.Text
                                      despues?.Invoke(v)
                                  Catch ex As Exception
                                      fallo = ex
                                  End Try
                              End Using
                          End Sub)
            Principal.MDI.Dispose()
        End Using
        Assert.Null(fallo)
        Return precio
    End Function

    ''' <summary>
    ''' Product 3001, priced in guaraníes and in dollars, is offered its guaraní price, 5.500 (6.050 with its 10%
    ''' VAT): the first row that matches (the customer's type and the sale's currency), not the dollar row after
    ''' it; the line is added at that price and the sale is saved with it as the line's list price, numbered by the
    ''' range of its type as Nuevo leaves it (CRE).
    ''' </summary>
    <Fact>
    Public Sub Venta_ProductoConPrecioEnGuaraniesYEnDolares_OfreceElDeGuaranies_YSeGuarda()
        Dim precio = PrecioOfrecido("3001", Sub(v)
                                                v.TxtMoneda3.Text = "1"
                                                Escribir(v.TxtMoneda4, v.TxtMoneda4.Text)
                                                v.txtFocus.Text = "linea"
                                                GetType(Control).GetMethod("OnGotFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v.txtFocus, {EventArgs.Empty})
                                                v.cmdGrabar.PerformClick()
                                            End Sub)
        Assert.Equal("6.050", precio)
        Assert.Equal("0010010000001|3001|5500", CStr(Valor("SELECT V.NUMVENTA + '|' + CONVERT(VARCHAR, CONVERT(INT, D.CODPRODUCTO)) + '|' + CONVERT(VARCHAR, CONVERT(INT, D.PRECIOVENTALISTA)) FROM VENTAS V " &
                                             "INNER JOIN VENTASDETALLE D ON D.CODVENTA = V.CODVENTA WHERE V.CODCLIENTE = 47")))
    End Sub

    ''' <summary>
    ''' Product 3002, priced only in reales (neither the sale's currency nor one of the configuration's two), is
    ''' offered 5 at today's 1.400 in a guaraní sale: 7.000, 7.700 with its VAT (the last pass; the real's rate
    ''' comes into Ventas' hidden box TxtMoneda24, which no container holds, by a binding cleared at once).
    ''' </summary>
    <Fact>
    Public Sub Venta_ProductoConPrecioEnOtraMoneda_OfreceSuPrecioALaCotizacionDelDia()
        Assert.Equal("7.700", PrecioOfrecido("3002"))
    End Sub

    ''' <summary>
    ''' Product 3003, priced only in dollars (the configuration's second currency), is offered 0,85 at today's 7.300
    ''' in a guaraní sale: 6.205, 6.826 with its VAT (the pass of the second currency, whose rate in Ventas is the
    ''' dollar's in guaraníes).
    ''' </summary>
    <Fact>
    Public Sub Venta_ProductoConPrecioSoloEnDolares_OfreceSuPrecioEnGuaranies()
        Assert.Equal("6.826", PrecioOfrecido("3003"))
    End Sub

End Class
