Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The purchase screens of Movimientos > Compra, Compra de Importación and Devolución de Compra on the SQL Server stand-in, created as their menu
''' handlers create them and driven through their own buttons and fields; what they stored read back.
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

    ''' <summary>A product at 10% VAT with 10 in stock and no discount, the currencies and their rates of today, the invoice and credit note vouchers, a supplier, the person in charge, expense type and cost centre.</summary>
    Private Sub Datos()
        If CLng(Ejecutar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = 91")) > 0 Then Exit Sub
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOPP, PRODUCTOACTIVO, ACTUALIZARSTOCK) VALUES (91, 1, '9100', 'AZUCAR', 1, 1, 1, 1100, 1000, 1, 1)")
        Ejecutar("INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (1, 1, '0', 0)")
        Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD) VALUES (91, 1, 10)")
        Ejecutar("INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE) VALUES (1, 1, '10', 'IVA 10', 10, 1.1)")
        Ejecutar("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 0, 1)")
        Ejecutar("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, DECIMALES, PRIORIDAD) VALUES (2, 1, 'US', 'DOLARES', 2, 2)")
        For Each moneda As String In {"1", "2"}
            Ejecutar("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORCOBRO, FACTORVENTA) VALUES (" & moneda & ", 1, '" & Date.Today.ToString("yyyyMMdd") & "', 1, 1)")
        Next
        Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (51, 1, 'FC', 'FACTURA COMPRA', 0)")
        Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, ELECTRONICO) VALUES (52, 1, 'NC', 'NOTA CREDITO COMPRA', 0)")
        Ejecutar("INSERT INTO PROVEEDOR (CODPROVEEDOR, CODEMPRESA, NUMPROVEEDOR, APELLIDO, NOMBRE) VALUES (1, 1, '1', 'PROVEEDOR', 'UNO')")
        Ejecutar("INSERT INTO RESPONSABLE (NUMRESPONSABLE, CODEMPRESA, DESRESPONSABLE) VALUES ('1', 1, 'COMPRAS')")
        Ejecutar("INSERT INTO TIPOGASTODET (CODTIPOGASTODET, CODEMPRESA, NUMTIPOGASTODET, DESTIPOGASTODET) VALUES (1, 1, '1', 'MERCADERIAS')")
        Ejecutar("INSERT INTO CENTROCOSTO (CODCENTRO, CODEMPRESA, NUMCENTRO, DESCENTRO) VALUES (1, 1, '1', 'GENERAL')")
    End Sub

    Private Function Stock() As Decimal
        Return CDec(Ejecutar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = 91 AND CODSUCURSAL = 1"))
    End Function

    ''' <summary>
    ''' Runs the action with a timer that closes every modal window (message boxes, confirmations) it opens but the screen,
    ''' answering Yes (or respuesta); vistos gets their titles.
    ''' </summary>
    Private Shared Sub Cerrando(ByVal accion As Action, Optional ByVal pantalla As Form = Nothing, Optional ByVal respuesta As DialogResult = DialogResult.Yes, Optional ByVal vistos As List(Of String) = Nothing)
        Dim reloj As New Timer With {.Interval = 150}
        AddHandler reloj.Tick, Sub()
                                   For Each abierto As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If abierto.Modal AndAlso abierto IsNot pantalla Then
                                           vistos?.Add(abierto.Text)
                                           abierto.DialogResult = respuesta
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

    ''' <summary>
    ''' Movimientos > Compra de Importación (the menu's DevolucionDeCompra item) saves the invoice as an import
    ''' and adds to the stock; closed as its window's X closes it, validating every box, the program goes on.
    ''' </summary>
    <Fact>
    Public Sub CompraImportacion_DesdeElMenu_GrabaLaImportacionYAlCerrarlaElProgramaSigue()
        Dim antes As Decimal = Stock()
        Dim errores As New List(Of Exception)
        Dim anotar As Threading.ThreadExceptionEventHandler = Sub(s, e) errores.Add(e.Exception)
        Dim alCerrar As New List(Of String)
        Using New Cultura("es-PY")
            Sesion.Abrir()
            AddHandler Application.ThreadException, anotar
            Try
                Sesion.Pulsar("DevolucionDeCompraToolStripMenuItem",
                    Sub(f)
                        Cerrando(Sub() Comprar(f, "001-001-0000004", 0), f)
                        Cerrando(Sub() f.Close(), f, vistos:=alCerrar)
                    End Sub)
            Finally
                RemoveHandler Application.ThreadException, anotar
            End Try
            Principal.MDI.Dispose()
        End Using
        ' An exception that no handler takes ends the program under Mono; no message box either.
        Assert.Empty(errores)
        Assert.Empty(alCerrar)
        Assert.Equal(1L, CLng(Ejecutar("SELECT IMPORTACION FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000004'")))
        Assert.Equal(5500D, CDec(Ejecutar("SELECT TOTALCOMPRA FROM COMPRAS WHERE NUMCOMPRA = '001-001-0000004'")))
        Assert.Equal(antes + 5, Stock())
    End Sub

    ''' <summary>
    ''' Movimientos > Devolución de Compra (the menu's Receta item): 4 of a purchase's 5 returned at its cost of 1.100 (10% VAT included)
    ''' store the VAT that the 4.400 hold, 400 on 4.000, and take the 4 out of the stock.
    ''' </summary>
    <Fact>
    Public Sub DevolucionDeCompra_DesdeElMenu_GrabaElIvaIncluidoEnLoDevueltoYRestaElStock()
        Dim antes As Decimal
        Using New Cultura("es-PY")
            Dim compra As New CompraCOPIAconretencion
            Cerrando(Sub()
                         compra.Show()
                         Application.DoEvents()
                         Comprar(compra, "001-001-0000005", 0)
                         compra.Close()
                     End Sub)
            antes = Stock()
            Sesion.Abrir()
            Sesion.Pulsar("RecetaToolStripMenuItem",
                Sub(f)
                    Dim c = Function(nombre As String) f.Controls.Find(nombre, True).Single()
                    ' Not the whole purchase: only the line typed.
                    Cerrando(Sub()
                                 Escribir(c("TextBox2"), "1")
                                 Escribir(c("TextBox3"), "NC")
                                 Escribir(c("TextBox4"), "001-001-0000001")
                                 c("txtNroTimbrado").Text = "12345678"
                                 Escribir(c("TextBox8"), "FC")
                                 Escribir(c("TextBox7"), "001-001-0000005")
                                 Escribir(c("TextBox9"), "9100")
                                 Escribir(c("TxtMoneda3"), "4")
                                 Evento(c("Volcar2"), "OnClick")
                                 CType(c("cmdGrabar"), Button).PerformClick()
                             End Sub, f, DialogResult.No)
                End Sub)
            Principal.MDI.Dispose()
        End Using
        Assert.Equal("4400|4000|400", CStr(Ejecutar("SELECT CONVERT(VARCHAR, CONVERT(INT, TOTALDEVOLUCION)) + '|' + CONVERT(VARCHAR, CONVERT(INT, TOTALGRAVADA)) + '|' + CONVERT(VARCHAR, CONVERT(INT, TOTALIVA)) FROM DEVOLUCIONCOMPRA WHERE NUMDEVOLUCION = '001-001-0000001'")))
        Assert.Equal(antes - 4, Stock())
    End Sub

End Class
