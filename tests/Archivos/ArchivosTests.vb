Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Archivos")>
Public Class ArchivosCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The Archivos menu's maintenance screens on the SQL Server stand-in, in the session that the login
''' leaves (company 1, user 1): each screen as its menu item opens it, driven through its buttons.
''' </summary>
<Collection("Archivos")>
Public Class ArchivosTests
    Implements IDisposable

    Private ReadOnly servidor As SqlServerFixture
    ''' <summary>The screens run under the machine's culture (es-PY), as Main runs them.</summary>
    Private ReadOnly cultura As New Cultura("es-PY")

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cultura.Dispose()
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Clicks the button; a confirmation (frmMensaje) that the click shows is answered Yes.
    ''' </summary>
    Private Shared Sub Pulsar(ByVal boton As Control)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           abierto.DialogResult = DialogResult.Yes
                                       Next
                                   End Sub
            reloj.Start()
            If TypeOf boton Is Button Then
                CType(boton, Button).PerformClick()
            Else
                ' A picture that serves as a button: its click as the mouse gives it.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(boton, {EventArgs.Empty})
            End If
        End Using
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Nuevo, the values typed, Grabar.
    ''' </summary>
    Private Shared Sub Alta(ByVal pantalla As Form, ByVal numero As String, ByVal descripcion As String, Optional ByVal antes As Action = Nothing)
        Pulsar(Boton(pantalla, "cmdNuevo"))
        pantalla.Controls.Find("TextBox1", True).Single().Text = numero
        pantalla.Controls.Find("TextBox2", True).Single().Text = descripcion
        antes?.Invoke()
        Pulsar(Boton(pantalla, "cmdGrabar"))
    End Sub

    Private Shared Function Boton(ByVal pantalla As Form, ByVal nombre As String) As Button
        Return CType(pantalla.Controls.Find(nombre, True).Single(), Button)
    End Function

    <Fact>
    Public Sub Geografia_PaisDepartamentoCiudadZona_GrabanLaCadenaQueLasSucursalesBuscan()
        Sesion.Abrir()
        Dim pais = CType(Sesion.Pulsar("PaísToolStripMenuItem"), Pais)
        Alta(pais, "PY", "PARAGUAY")
        Dim departamento = CType(Sesion.Pulsar("DepartamentoToolStripMenuItem"), Departamento)
        Alta(departamento, "11", "CENTRAL", Sub() departamento.ComboBox1.SelectedIndex = 0)
        Dim ciudad = CType(Sesion.Pulsar("CiudadToolStripMenuItem"), Ciudad)
        Alta(ciudad, "LUQ", "LUQUE", Sub() ciudad.ComboBox1.SelectedIndex = 0)
        Dim zona = CType(Sesion.Pulsar("ZonaToolStripMenuItem"), Zona)
        Alta(zona, "Z1", "CENTRO", Sub() zona.ComboBox1.SelectedIndex = 0)
        Assert.Equal("CENTRO / PARAGUAY / CENTRAL / LUQUE", Valor("SELECT RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD) " &
                                                              "FROM ZONA Z, PAIS P, DEPARTAMENTO D, CIUDAD C WHERE C.CODDEPARTAMENTO = D.CODDEPARTAMENTO AND D.CODPAIS = P.CODPAIS AND Z.CODCIUDAD = C.CODCIUDAD AND Z.CODEMPRESA = 1"))
        Pulsar(zona.cmdUltimo)
        Assert.Equal("Z1", zona.TextBox1.Text)
        Assert.Equal("LUQUE", zona.ComboBox1.Text)
    End Sub

    <Fact>
    Public Sub EstadoDelProducto_AltaModificacionYBaja()
        Sesion.Abrir()
        Dim estado = CType(Sesion.Pulsar("EstadoDelProductoToolStripMenuItem"), EstadoProducto)
        Alta(estado, "NU", "NUEVO")
        Assert.Equal("NUEVO", Valor("SELECT DESESTADOPRODUCTO FROM ESTADOPRODUCTO WHERE NUMESTADOPRODUCTO = 'NU'"))
        Pulsar(estado.cmdModificar)
        estado.TextBox2.Text = "USADO"
        Pulsar(estado.cmdGrabar)
        Assert.Equal("USADO", Valor("SELECT DESESTADOPRODUCTO FROM ESTADOPRODUCTO WHERE NUMESTADOPRODUCTO = 'NU'"))
        Pulsar(estado.cmdEliminar)
        Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM ESTADOPRODUCTO")))
    End Sub

    <Fact>
    Public Sub ResponsableDeCompra_SeGuardaPorSuNumero()
        Sesion.Abrir()
        Dim responsable = CType(Sesion.Pulsar("ResponsableDeCompraToolStripMenuItem"), ResponsableCompra)
        Alta(responsable, "R1", "JUAN")
        Alta(responsable, "R2", "PEDRO")
        Pulsar(responsable.cmdPrimero)
        Assert.Equal("R1", responsable.TextBox1.Text)
        Assert.Equal("JUAN", responsable.TextBox2.Text)
        Pulsar(responsable.cmdModificar)
        responsable.TextBox2.Text = "JUAN PEREZ"
        Pulsar(responsable.cmdGrabar)
        Assert.Equal("JUAN PEREZ", Valor("SELECT DESRESPONSABLE FROM RESPONSABLE WHERE NUMRESPONSABLE = 'R1'"))
    End Sub

    <Fact>
    Public Sub CobradorYVendedor_GuardanElUsuarioQueCobraOVende()
        Sesion.Abrir()
        Dim cobrador = CType(Sesion.Pulsar("CobradoToolStripMenuItem"), Cobrador)
        Alta(cobrador, "1", "COBRADOR UNO", Sub() cobrador.ComboBox1.Text = "ADMIN")
        Assert.Equal(1L, CLng(Valor("SELECT USUARIO FROM COBRADOR WHERE NUMCOBRADOR = 1")))
        Dim vendedor = CType(Sesion.Pulsar("VendedorToolStripMenuItem"), Vendedor)
        Alta(vendedor, "V1", "VENDEDOR UNO", Sub()
                                                 vendedor.ComboBox1.Text = "ADMIN"
                                                 vendedor.TextBox4.Text = (2.5D).ToString()
                                                 vendedor.CheckBox1.Checked = True
                                             End Sub)
        Assert.Equal(2.5D, CDec(Valor("SELECT PORCOMISION FROM VENDEDOR WHERE NUMVENDEDOR = 'V1'")))
        Assert.Equal(1L, CLng(Valor("SELECT ESTADOVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR = 'V1'")))
        Pulsar(vendedor.cmdPrimero)
        Assert.Equal("ADMIN", vendedor.ComboBox1.Text)
        Assert.True(vendedor.CheckBox1.Checked)
    End Sub

    <Fact>
    Public Sub Iva_LaTasaConPrioridadEsLaUnica()
        Sesion.Abrir()
        Dim iva = CType(Sesion.Pulsar("IVAToolStripMenuItem"), IVA)
        Alta(iva, "10", "IVA 10%", Sub()
                                      iva.TextBox3.Text = "10"
                                      iva.TextBox4.Text = "11"
                                      iva.CheckBox1.Checked = True
                                  End Sub)
        Alta(iva, "5", "IVA 5%", Sub()
                                    iva.TextBox3.Text = "5"
                                    iva.TextBox4.Text = "21"
                                    iva.CheckBox1.Checked = True
                                End Sub)
        Assert.Equal("5", Valor("SELECT RTRIM(NUMIVA) FROM IVA WHERE PRIORIDAD = 1"))
        Assert.Equal(1L, CLng(Valor("SELECT COUNT(*) FROM IVA WHERE PRIORIDAD = 1")))
    End Sub

    <Fact>
    Public Sub Proveedor_SeGuardaEnSuZona()
        Valor("INSERT INTO PAIS (CODPAIS, CODEMPRESA, NUMPAIS, DESPAIS) VALUES (90, 1, 'AR', 'ARGENTINA') " &
              "INSERT INTO DEPARTAMENTO (CODDEPARTAMENTO, CODEMPRESA, NUMDEPARTAMENTO, DESDEPARTAMENTO, CODPAIS) VALUES (90, 1, 'BA', 'BUENOS AIRES', 90) " &
              "INSERT INTO CIUDAD (CODCIUDAD, CODEMPRESA, NUMCIUDAD, DESCIUDAD, CODDEPARTAMENTO) VALUES (90, 1, 'LP', 'LA PLATA', 90) " &
              "INSERT INTO ZONA (CODZONA, CODEMPRESA, NUMZONA, DESZONA, CODCIUDAD) VALUES (90, 1, 'ZP', 'ZONA PROVEEDOR', 90)")
        Sesion.Abrir()
        Dim proveedor = CType(Sesion.Pulsar("ProveedorToolStripMenuItem1"), Proveedor)
        Alta(proveedor, "P1", "DISTRIBUIDORA SA", Sub()
                                                     proveedor.TextBox5.Text = "80000001-1"
                                                     proveedor.ComboBox1.SelectedValue = 90D
                                                     proveedor.CheckBox1.Checked = True
                                                 End Sub)
        Assert.Equal("80000001-1", Valor("SELECT RUC FROM PROVEEDOR WHERE NUMPROVEEDOR = 'P1'"))
        Assert.Equal(1L, CLng(Valor("SELECT EXENTO FROM PROVEEDOR WHERE NUMPROVEEDOR = 'P1'")))
        Pulsar(proveedor.cmdPrimero)
        Assert.Equal("DISTRIBUIDORA SA", proveedor.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub ListaDePrecios_TomaLaMonedaYLaListaBase()
        Valor("INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA) VALUES (1, 1, '1', 'GUARANIES')")
        Sesion.Abrir()
        Dim lista = CType(Sesion.Pulsar("ListaDePreciosToolStripMenuItem1"), TipoListaPrecio)
        Alta(lista, "1", "CONTADO", Sub() lista.ComboBox1.SelectedIndex = 0)
        Alta(lista, "2", "CREDITO", Sub()
                                       lista.ComboBox1.SelectedIndex = 0
                                       lista.ComboBox2.Text = "CONTADO"
                                       lista.TextBox3.Text = (10.5D).ToString()
                                   End Sub)
        Assert.Equal(10.5D, CDec(Valor("SELECT PORCENTAJE FROM TIPOLISTA WHERE NUMLISTA = '2'")))
        Assert.Equal(CDec(Valor("SELECT CODLISTA FROM TIPOLISTA WHERE NUMLISTA = '1'")), CDec(Valor("SELECT CODLISTABASE FROM TIPOLISTA WHERE NUMLISTA = '2'")))
    End Sub

    <Fact>
    Public Sub Cliente_GuardaElClienteConSusDiasDeVisita_YLoMuestra()
        Valor("INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (70, 1, '70', 'MINORISTA') " &
              "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA) VALUES (70, 1, '70', 'LISTA CLIENTES') " &
              "INSERT INTO ZONA (CODZONA, CODEMPRESA, NUMZONA, DESZONA) VALUES (70, 1, 'Z70', 'ZONA CLIENTES')")
        Sesion.Abrir()
        Dim cliente = CType(Sesion.Pulsar("ClienteToolStripMenuItem1"), Cliente)
        Pulsar(cliente.cmdNuevo)
        cliente.TextBox1.Text = "C100"
        cliente.TextBox2.Text = "ANA"
        cliente.TextBox3.Text = "GONZALEZ"
        cliente.TextBox5.Text = "1234567-8"
        ' The codes as their boxes' lookups leave them.
        cliente.TextBox19.Tag = 70
        cliente.TextBox6.Tag = 70
        cliente.TextBox22.Tag = 70
        cliente.CheckBox6.Checked = True
        cliente.CheckBox10.Checked = True
        Pulsar(cliente.cmdGrabar)
        Assert.Equal("1234567-8", Valor("SELECT RUC FROM CLIENTES WHERE NUMCLIENTE = 'C100'"))
        Assert.Equal("1000100", Valor("SELECT FRECUENCIA FROM CLIENTES WHERE NUMCLIENTE = 'C100'"))
        Pulsar(cliente.cmdPrimero)
        Assert.Equal("GONZALEZ", cliente.TextBox3.Text)
        Assert.Equal("MINORISTA", cliente.Label74.Text)
        Assert.True(cliente.CheckBox10.Checked)
        Assert.False(cliente.CheckBox7.Checked)
    End Sub

    <Fact>
    Public Sub Producto_AltaYModificacion()
        Valor("INSERT INTO FAMILIA (CODFAMILIA, CODEMPRESA, NUMFAMILIA, DESFAMILIA) VALUES (60, 1, '60', 'ALMACEN')")
        Sesion.Abrir()
        Dim producto = CType(Sesion.Pulsar("ProductoToolStripMenuItem1"), Producto)
        Pulsar(producto.cmdNuevo)
        producto.TextBox2.Text = "7790001"
        producto.TextBox3.Text = "ARROZ"
        ' The family as its box's lookup leaves it.
        producto.TextBox5.Tag = 60
        Pulsar(producto.cmdGrabar)
        Assert.Equal(60D, CDec(Valor("SELECT CODFAMILIA FROM PRODUCTOS WHERE CODIGOBARRA = '7790001'")))
        Assert.Equal("ARROZ", producto.TextBox3.Text)
        Assert.Equal("ALMACEN", producto.Label22.Text)
        Pulsar(producto.cmdModificar)
        producto.TextBox3.Text = "ARROZ 1KG"
        Pulsar(producto.cmdGrabar)
        Assert.Equal("ARROZ 1KG", Valor("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '7790001'"))
        Assert.Equal(60D, CDec(Valor("SELECT CODFAMILIA FROM PRODUCTOS WHERE CODIGOBARRA = '7790001'")))
    End Sub

    <Fact>
    Public Sub Sucursal_DesdeElMenu_GrabaLaSucursalEnSuZona()
        Valor("INSERT INTO ZONA (CODZONA, CODEMPRESA, NUMZONA, DESZONA) VALUES (80, 1, 'Z80', 'ZONA NORTE')")
        Sesion.Abrir()
        Dim sucursal = CType(Sesion.Pulsar("SucursalToolStripMenuItem"), Sucursal)
        Pulsar(sucursal.cmdNuevo)
        sucursal.TextBox2.Text = "5"
        sucursal.TextBox3.Text = "SUCURSAL NORTE"
        ' The zone as its box's lookup leaves it.
        sucursal.TextBox5.Tag = 80
        Pulsar(sucursal.cmdGrabar)
        Assert.Equal(80D, CDec(Valor("SELECT CODZONA FROM SUCURSAL WHERE NUMSUCURSAL = 5 AND CODEMPRESA = 1")))
        Assert.Equal("SUCURSAL NORTE", sucursal.TextBox3.Text)
        sucursal.Close()
    End Sub

    <Fact>
    Public Sub DescuentoProducto_DesdeElMenu_GrabaElPorcentaje()
        Sesion.Abrir()
        Dim descuento = CType(Sesion.Pulsar("DescuentoToolStripMenuItem"), DescuentoProducto)
        Pulsar(descuento.cmdNuevo)
        descuento.TextBox2.Text = "D1"
        descuento.TxtMoneda1.TextoSQL("15")
        Pulsar(descuento.cmdGrabar)
        Assert.Equal(15D, CDec(Valor("SELECT PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO WHERE NUMDESCUENTO = 'D1' AND CODEMPRESA = 1")))
        descuento.Close()
    End Sub

    ''' <summary>A decimal comma typed in the percentage box is taken.</summary>
    <Fact>
    Public Sub DescuentoProducto_PorcentajeConDecimales_TomaLaComa()
        Sesion.Abrir()
        Dim descuento = CType(Sesion.Pulsar("DescuentoToolStripMenuItem"), DescuentoProducto)
        Pulsar(descuento.cmdNuevo)
        Dim coma As New KeyPressEventArgs(","c)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(descuento.TxtMoneda1, {coma})
        Assert.False(coma.Handled)
        descuento.Close()
    End Sub

    <Fact>
    Public Sub PrioridadDePrecios_DesdeElMenu_GrabaLaPrioridadConSuOrden()
        Sesion.Abrir()
        Dim prioridad = CType(Sesion.Pulsar("PrioridadDePreciosToolStripMenuItem"), PrecioPrioridad)
        Pulsar(prioridad.cmdNuevo)
        prioridad.TextBox2.Text = "P1"
        prioridad.TextBox3.Text = "MOSTRADOR"
        prioridad.TextBox4.Text = "3"
        Pulsar(prioridad.cmdGrabar)
        Assert.Equal(3D, CDec(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = 'P1' AND CODEMPRESA = 1")))
        prioridad.Close()
    End Sub

    <Fact>
    Public Sub PrioridadDePrecios_AltaDelanteDeOtra_NoMueveLasDeOtraEmpresa()
        Valor("INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, CODEMPRESA, NUMPRIORIDAD, DESPRIORIDAD, ORDEN) VALUES (96, 2, '96', 'OTRA EMPRESA', 1) " &
              "INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, CODEMPRESA, NUMPRIORIDAD, DESPRIORIDAD, ORDEN) VALUES (97, 1, '97', 'PRIORIDAD 97', 1)")
        Sesion.Abrir()
        Dim prioridad = CType(Sesion.Pulsar("PrioridadDePreciosToolStripMenuItem"), PrecioPrioridad)
        Pulsar(prioridad.cmdNuevo)
        prioridad.TextBox2.Text = "P2"
        prioridad.TextBox3.Text = "MAYORISTA"
        prioridad.TextBox4.Text = "1"
        Pulsar(prioridad.cmdGrabar)
        Assert.Equal(1D, CDec(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = 'P2' AND CODEMPRESA = 1")))
        Assert.Equal(2D, CDec(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = 97")))
        Assert.Equal(1D, CDec(Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = 96")))
        prioridad.Close()
    End Sub

    ''' <summary>Grabar with the order box left empty asks for an order and saves nothing.</summary>
    <Fact>
    Public Sub PrioridadDePrecios_SinOrden_NoGraba()
        Sesion.Abrir()
        Dim prioridad = CType(Sesion.Pulsar("PrioridadDePreciosToolStripMenuItem"), PrecioPrioridad)
        Pulsar(prioridad.cmdNuevo)
        prioridad.TextBox2.Text = "P9"
        prioridad.TextBox3.Text = "SIN ORDEN"
        prioridad.TextBox4.Text = ""
        Pulsar(prioridad.cmdGrabar)
        Assert.Equal(0L, CLng(Valor("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = 'P9'")))
        prioridad.Close()
    End Sub

    <Fact>
    Public Sub UnidadDeMedida_DesdeElMenu_GrabaLaUnidad()
        Sesion.Abrir()
        Dim unidad = CType(Sesion.Pulsar("UnidadDeMedidaToolStripMenuItem"), UnidadMedida)
        Pulsar(unidad.cmdNuevo)
        unidad.TextBox2.Text = "KG"
        unidad.TextBox3.Text = "KILOGRAMO"
        Pulsar(unidad.cmdGrabar)
        Assert.Equal("KILOGRAMO", Valor("SELECT RTRIM(DESMEDIDA) FROM UNIDADMEDIDA WHERE NUMMEDIDA = 'KG' AND CODEMPRESA = 1"))
        unidad.Close()
    End Sub

    ''' <summary>
    ''' An active product with its VAT, a price list, a customer type, a currency and a priority for the price screens.
    ''' </summary>
    Private Sub ProductoConLista()
        Valor("IF NOT EXISTS (SELECT 1 FROM PRODUCTOS WHERE CODPRODUCTO = 9999) BEGIN " &
              "INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, PRODUCTOACTIVO, CODIVA) VALUES (9999, 1, 'PRECIOS', 'PRODUCTO CON PRECIOS', 1, 95) " &
              "INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, COHEFICIENTE) VALUES (95, 1, '95', 'IVA 95', 1) " &
              "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA) VALUES (95, 1, '95', 'LISTA 95') " &
              "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CODEMPRESA, NUMTIPOCLIENTE, DESTIPOCLIENTE) VALUES (95, 1, '95', 'TIPO 95') " &
              "INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA) VALUES (95, 1, '95', 'MONEDA 95') " &
              "INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, CODEMPRESA, NUMPRIORIDAD, DESPRIORIDAD, ORDEN) VALUES (95, 1, '95', 'PRIORIDAD 95', 9) END")
    End Sub

    ''' <summary>Moves the screen through its products until it shows the one of that code.</summary>
    Private Shared Sub IrAlProducto(ByVal pantalla As Form, ByVal codigoBarra As String)
        Dim caja = pantalla.Controls.Find("TextBox1", True).Single()
        Pulsar(Boton(pantalla, "cmdPrimero"))
        For i As Integer = 1 To 50
            If caja.Text.Trim = codigoBarra Then Exit For
            Pulsar(Boton(pantalla, "cmdSiguiente"))
        Next
        Assert.Equal(codigoBarra, caja.Text.Trim)
    End Sub

    <Fact>
    Public Sub PorcentajePorProducto_DesdeElMenu_GrabaElPorcentajeDeLaLista()
        ProductoConLista()
        Sesion.Abrir()
        Dim mantenimiento = CType(Sesion.Pulsar("PorcentajePorProductoToolStripMenuItem"), MantenimientoProductos)
        IrAlProducto(mantenimiento, "PRECIOS")
        ' The list and the customer type as their boxes' lookups leave them.
        mantenimiento.TextBox6.Text = "95" : mantenimiento.TextBox6.Tag = 95
        mantenimiento.TextBox3.Text = "95" : mantenimiento.TextBox3.Tag = 95
        mantenimiento.TxtMoneda3.TextoSQL("20")
        Pulsar(mantenimiento.cmdGrabarPre)
        Assert.Equal(20D, CDec(Valor("SELECT PORCENTAJE FROM LISTAPRODUCTO WHERE CODPRODUCTO = 9999 AND CODLISTA = 95 AND CODTIPOCLIENTE = 95")))
        mantenimiento.Close()
    End Sub

    <Fact>
    Public Sub MantenimientoDePrecios_DesdeElMenu_GrabaElPrecioDeLaLista()
        ProductoConLista()
        Sesion.Abrir()
        Dim precios = CType(Sesion.Pulsar("MantenimientoDePreciosToolStripMenuItem"), MantenimientoPrecio)
        IrAlProducto(precios, "PRECIOS")
        precios.ComboBox1.SelectedValue = 95D
        precios.ComboBox2.SelectedValue = 1D
        precios.ComboBox3.SelectedValue = 95D
        precios.ComboBox4.SelectedValue = 95D
        precios.TextBox3.Text = "15000"
        Pulsar(precios.cmdGrabarPre)
        Assert.Equal(15000D, CDec(Valor("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = 9999 AND CODLISTA = 95 AND CODSUCURSAL = 1 AND CODMONEDA = 95")))
        precios.Close()
    End Sub

    ''' <summary>
    ''' A list based on the edited one, with a currency of its own: its derived price is kept in the
    ''' price's currency, where a second save finds and changes it.
    ''' </summary>
    <Fact>
    Public Sub MantenimientoDePrecios_GrabaLaListaDependienteEnLaMonedaDelPrecio()
        ProductoConLista()
        Valor("IF NOT EXISTS (SELECT 1 FROM TIPOLISTA WHERE CODLISTA = 96) " &
              "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA, CODMONEDA, PORCENTAJE, REDONDEO, CODLISTABASE) VALUES (96, 1, '96', 'LISTA 96', 1, 10, 0, 95)")
        Sesion.Abrir()
        Dim precios = CType(Sesion.Pulsar("MantenimientoDePreciosToolStripMenuItem"), MantenimientoPrecio)
        IrAlProducto(precios, "PRECIOS")
        For i As Integer = 1 To 2
            precios.ComboBox1.SelectedValue = 95D
            precios.ComboBox2.SelectedValue = 1D
            precios.ComboBox3.SelectedValue = 95D
            precios.ComboBox4.SelectedValue = 95D
            precios.TextBox3.Text = "15000"
            Pulsar(precios.cmdGrabarPre)
        Next
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM PRECIO WHERE CODPRODUCTO = 9999 AND CODLISTA = 96")))
        Assert.Equal(16500D, CDec(Valor("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = 9999 AND CODLISTA = 96 AND CODMONEDA = 95")))
        precios.Close()
    End Sub

    ''' <summary>
    ''' A dependent list's price of 0 is a stored row too: a later price changes it, and adds no
    ''' second row.
    ''' </summary>
    <Fact>
    Public Sub MantenimientoDePrecios_CambiaLaListaDependienteDePrecioCero()
        ProductoConLista()
        Valor("IF NOT EXISTS (SELECT 1 FROM TIPOLISTA WHERE CODLISTA = 96) " &
              "INSERT INTO TIPOLISTA (CODLISTA, CODEMPRESA, NUMLISTA, DESLISTA, CODMONEDA, PORCENTAJE, REDONDEO, CODLISTABASE) VALUES (96, 1, '96', 'LISTA 96', 1, 10, 0, 95)")
        Sesion.Abrir()
        Dim precios = CType(Sesion.Pulsar("MantenimientoDePreciosToolStripMenuItem"), MantenimientoPrecio)
        IrAlProducto(precios, "PRECIOS")
        For Each precio As String In {"0", "15000"}
            precios.ComboBox1.SelectedValue = 95D
            precios.ComboBox2.SelectedValue = 1D
            precios.ComboBox3.SelectedValue = 95D
            precios.ComboBox4.SelectedValue = 95D
            precios.TextBox3.Text = precio
            Pulsar(precios.cmdGrabarPre)
        Next
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM PRECIO WHERE CODPRODUCTO = 9999 AND CODLISTA = 96")))
        Assert.Equal(16500D, CDec(Valor("SELECT PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = 9999 AND CODLISTA = 96 AND CODMONEDA = 95")))
        precios.Close()
    End Sub

End Class
