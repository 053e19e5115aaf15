Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The purchase screens of Movimientos > Compra (and the import purchase that Devolución de Compra opens) on the SQL Server stand-in, created as its menu
''' handler creates it and driven through its own buttons and fields; what it stored read back.
''' </summary>
<CollectionDefinition("Compras")>
Public Class ComprasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

<Collection("Compras")>
Public Class CompraTests

    Private ReadOnly db As SqlServerFixture

    Public Sub New(ByVal db As SqlServerFixture)
        Me.db = db
        Principal.EmpCodigo = 1 : Principal.EmpDescripcion = "EMPRESA"
        Principal.SucCodigo = 1 : Principal.SucDescripcion = "CASA CENTRAL"
        Principal.UsuCodigo = 1 : Principal.UsuNivel = 1 : Principal.NumSistemas = "2"
        Principal.funcion = New Funcion.Funcion
        Principal.informe = New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Principal.ConfiguracionFactura()
        Sesion.CargarConfiguraciones()
        Datos()
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>A product at 10% VAT with 10 in stock, the currencies and their rates of today, the invoice voucher, a supplier, the person in charge, expense type and cost centre.</summary>
    Private Sub Datos()
        If CLng(Ejecutar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 91")) > 0 Then Exit Sub
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, ACTUALIZARSTOCK) VALUES (91, 1, '9100', 'AZUCAR', 1, 1, 1100, 1000, 1, 1)")
        Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (91, 1, 10)")
        Ejecutar("INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE) VALUES (1, 1, '10', 'IVA 10', 10, 1.1)")
        Ejecutar("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1)")
        Ejecutar("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (2, 1, 'US', 'DOLARES', 2, 2)")
        For Each moneda As String In {"1", "2"}
            Ejecutar("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (" & moneda & ", 1, '" & Date.Today.ToString("yyyyMMdd") & "', 1, 1)")
        Next
        Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (51, 1, 'FC', 'FACTURA COMPRA', 0)")
        Ejecutar("INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE) VALUES (1, 1, '1', 'PROVEEDOR', 'UNO')")
        Ejecutar("INSERT INTO RESPONSABLE (NUMRESPONSABLE, CODEMPRESA, DESRESPONSABLE) VALUES ('1', 1, 'COMPRAS')")
        Ejecutar("INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODEMPRESA, NUMTIPOGASTODET, DESTIPOGASTODET) VALUES (1, 1, '1', 'MERCADERIAS')")
        Ejecutar("INSERT INTO CENTROCOSTO (CODCENTRO, CODEMPRESA, NUMCENTRO, DESCENTRO) VALUES (1, 1, '1', 'GENERAL')")
    End Sub

    Private Function Stock() As Decimal
        Return CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 91 AND CODSUCURSAL = 1"))
    End Function

    ''' <summary>Runs the action with a timer that closes every modal window (message boxes, confirmations) it opens, answering Yes.</summary>
    Private Shared Sub Cerrando(ByVal accion As Action)
        Dim reloj As New Timer With {.Interval = 150}
        AddHandler reloj.Tick, Sub()
                                   For Each abierto As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If abierto.Modal Then
                                           abierto.DialogResult = DialogResult.Yes
                                           abierto.Close()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        Try
            accion()
        Finally
            reloj.Stop()
            reloj.Dispose()
        End Try
    End Sub

    ''' <summary>Types the text into the box and leaves it, as the user does: its Validated handlers run.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Text = texto
        Evento(caja, "OnValidated")
    End Sub

    Private Shared Sub Evento(ByVal control As Control, ByVal metodo As String)
        GetType(Control).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Nuevo, the header, one line of 5 at 1.100 (10% VAT included), on cash or in cuotas instalments; Grabar.</summary>
    Private Sub Comprar(ByVal f As Form, ByVal numero As String, ByVal cuotas As Integer)
        Dim c = Function(nombre As String) f.Controls.Find(nombre, True).Single()
        CType(c("cmdNuevo"), Button).PerformClick()
        Escribir(c("TextBox2"), "1")
        Escribir(c("TextBox3"), "FC")
        Escribir(c("TextBox4"), numero)
        Escribir(c("TextBox7"), "1")
        Escribir(c("TextBox11"), "1")
        Escribir(c("TextBox12"), "1")
        If cuotas > 0 Then
            CType(c("RadioButton2"), RadioButton).Checked = True
            CType(c("NumericUpDown1"), NumericUpDown).Value = cuotas
        End If
        Escribir(c("TextBox9"), "9100")
        Escribir(c("TxtMoneda3"), "5")
        Evento(c("Volcar1"), "OnClick")
        CType(c("cmdGrabar"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub Compra_GrabaLaFacturaConSuIva_YSumaLaCantidadAlStockDeLaSucursal()
        Dim antes As Decimal = Stock()
        Using New Cultura("es-PY")
            Dim f As New CompraCOPIAconretencion
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         Comprar(f, "001-001-0000001", 0)
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal(5500D, CDec(Ejecutar("SELECT TOTALCOMPRA FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000001'")))
        Assert.Equal(500D, CDec(Ejecutar("SELECT TOTALIVA FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000001'")))
        Assert.Equal(antes + 5, Stock())
    End Sub

    ''' <summary>Deleting the purchase that the screen shows after saving takes its lines back out of the stock.</summary>
    <Fact>
    Public Sub Compra_AlEliminarLaFacturaQueMuestra_RestaLaCantidadDelStock()
        Dim antes As Decimal = Stock()
        Dim despuesDeGrabar As Decimal
        Dim mostrada As String = ""
        Using New Cultura("es-PY")
            Dim f As New CompraCOPIAconretencion
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         Comprar(f, "001-001-0000002", 0)
                         despuesDeGrabar = Stock()
                         mostrada = f.TextBox4.Text
                         f.cmdEliminar.PerformClick()
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal("001-001-0000002", mostrada)
        Assert.Equal(antes + 5, despuesDeGrabar)
        Assert.Equal(antes, Stock())
        Assert.Equal(0L, CLng(Ejecutar("SELECT COUNT(*) FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000002'")))
    End Sub

    ''' <summary>On credit the total is split in monthly instalments to pay; the last one takes the rounding.</summary>
    <Fact>
    Public Sub Compra_ACredito_GeneraLasCuotasAPagarPorElTotal()
        Using New Cultura("es-PY")
            Dim f As New CompraCOPIAconretencion
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         Comprar(f, "001-001-0000003", 3)
                         f.Close()
                     End Sub)
        End Using
        Dim codigo As String = CStr(Ejecutar("SELECT CODCOMPRA FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000003'"))
        Assert.Equal(1L, CLng(Ejecutar("SELECT MODALIDADPAGO FROM COMPRAS WHERE CODCOMPRA = " & codigo)))
        Assert.Equal(3L, CLng(Ejecutar("SELECT COUNT(*) FROM FACTURAPAGAR WHERE CODCOMPRA = " & codigo)))
        Assert.Equal(1834D, CDec(Ejecutar("SELECT IMPORTECUOTA FROM FACTURAPAGAR WHERE NUMEROCUOTA = 3 AND CODCOMPRA = " & codigo)))
        Assert.Equal(5500D, CDec(Ejecutar("SELECT SUM(IMPORTECUOTA) FROM FACTURAPAGAR WHERE CODCOMPRA = " & codigo)))
    End Sub

    ''' <summary>The import purchase, as Movimientos > Devolución de Compra creates it, saves the invoice as an import and adds to the stock.</summary>
    <Fact>
    Public Sub CompraImportacion_GrabaLaFacturaComoImportacion_YSumaLaCantidadAlStock()
        Dim antes As Decimal = Stock()
        Using New Cultura("es-PY")
            Dim f As New CompraImportacion
            Cerrando(Sub()
                         f.Show()
                         Application.DoEvents()
                         Comprar(f, "001-001-0000004", 0)
                         f.Close()
                     End Sub)
        End Using
        Assert.Equal(1L, CLng(Ejecutar("SELECT IMPORTACION FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000004'")))
        Assert.Equal(5500D, CDec(Ejecutar("SELECT TOTALCOMPRA FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000004'")))
        Assert.Equal(antes + 5, Stock())
    End Sub

End Class
