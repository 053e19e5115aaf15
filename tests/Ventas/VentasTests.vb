Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Ventas")>
Public Class VentasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The sales side of the menu (MDIStock2.MenuVentasYConsultas) on the SQL Server stand-in, in the session that the login
''' leaves (company 1, branch 1, user 1): each screen as its menu handler creates it, driven through its
''' own buttons.
''' </summary>
<Collection("Ventas")>
Public Class VentasTests
    Implements IDisposable

    Private ReadOnly servidor As SqlServerFixture
    ''' <summary>The screens run under the machine's culture (es-PY), as Main runs them.</summary>
    Private ReadOnly cultura As New Cultura("es-PY")

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Principal.EmpCodigo = 1 : Principal.EmpDescripcion = "EMPRESA"
        Principal.SucCodigo = 1 : Principal.SucDescripcion = "CASA CENTRAL"
        Principal.UsuCodigo = 1 : Principal.NumSistemas = "2"
        Principal.MDI = Nothing ' the screens run as their handlers create them, not under a main window another test disposed
        Principal.funcion = New Funcion.Funcion
        Principal.informe = New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Sesion.CargarConfiguraciones()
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

    ''' <summary>Clicks the button; each modal form that the click shows is answered Yes and closed.</summary>
    Private Shared Sub Pulsar(ByVal boton As Control)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           abierto.DialogResult = DialogResult.Yes
                                       Next
                                   End Sub
            reloj.Start()
            CType(boton, Object).PerformClick()
        End Using
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ActualizarLimiteDeCredito_PorImporte_FijaElLimiteDeLosClientesConVendedor()
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD) VALUES (1, 1, '1', 'GUARANIES', 1)")
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR) VALUES (71, 1, '71')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, CODVENDEDOR, LIMCREDITO) VALUES (71, 1, '71', 71, 1000)")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, CODVENDEDOR, LIMCREDITO) VALUES (72, 1, '72', NULL, 1000)")
        Using pantalla As New ProcesoActualizacionLimiteCredito
            pantalla.Show()
            pantalla.CheckBox3.Checked = True
            pantalla.RadioButton1.Checked = True
            pantalla.TxtMoneda1.TextoSQL("2500000") ' as typed and left
            Pulsar(pantalla.cmdProceso)
        End Using
        Assert.Equal(2500000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = 71")))
        ' A customer with no seller is outside the process's join.
        Assert.Equal(1000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = 72")))
    End Sub

    <Fact>
    Public Sub ActualizarLimiteDeCredito_DesdeCliente_DejaLosClientesAnteriores()
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD) VALUES (1, 1, '1', 'GUARANIES', 1)")
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR) VALUES (81, 1, '81')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, CODVENDEDOR, LIMCREDITO) VALUES (81, 1, '81', 81, 1000)")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, CODVENDEDOR, LIMCREDITO) VALUES (82, 1, '82', 81, 1000)")
        Using pantalla As New ProcesoActualizacionLimiteCredito
            pantalla.Show()
            pantalla.CheckBox3.Checked = False
            pantalla.TextBox6.Text = "82" ' Desde Cliente, with no Hasta
            pantalla.RadioButton1.Checked = True
            pantalla.TxtMoneda1.TextoSQL("2500000")
            Pulsar(pantalla.cmdProceso)
        End Using
        Assert.Equal(2500000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = 82")))
        Assert.Equal(1000D, CDec(Valor("SELECT LIMCREDITO FROM CLIENTES WHERE CODCLIENTE = 81")))
    End Sub

    ''' <summary>The company's currencies (1 GS, the default, and 2 US) with today's rates.</summary>
    Private Sub Monedas()
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 1) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD) VALUES (1, 1, 'GS', 'GUARANIES', 1)")
        Valor("IF NOT EXISTS (SELECT 1 FROM MONEDA WHERE CODMONEDA = 2) INSERT INTO MONEDA (CODMONEDA, CODEMPRESA, NUMMONEDA, DESMONEDA, PRIORIDAD) VALUES (2, 1, 'US', 'DOLARES', 0)")
        Valor("DELETE FROM COTIZACION WHERE FECHAMOVIMIENTO = CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103)")
        Valor("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (1, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 1, 1)")
        Valor("INSERT INTO COTIZACION (CODMONEDA, CODEMPRESA, FECHAMOVIMIENTO, FACTORVENTA, FACTORCOBRO) VALUES (2, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 7300, 7300)")
    End Sub

    <Fact>
    Public Sub PresupuestoDeVentas_Nuevo_PreparaLaSucursalLaMonedaYSuCotizacionDelDia()
        Monedas()
        Dim visto As String = Nothing, mostrada As Boolean
        Using pantalla As New PresupuestoLordalix
            AddHandler pantalla.Shown, Sub() mostrada = True
            Using reloj As New Timer With {.Interval = 300}
                AddHandler reloj.Tick, Sub()
                                           For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f IsNot pantalla).ToArray()
                                               abierto.Close()
                                           Next
                                           If Not mostrada Then Exit Sub
                                           reloj.Stop()
                                           visto = $"{pantalla.TextBox17.Text}|{pantalla.TextBox6.Text}|{pantalla.TextBox6.Tag}|{pantalla.TxtMoneda1.TxtMonedaBase}|{pantalla.Fecha1.FechaCadena}"
                                           pantalla.Close()
                                       End Sub
                reloj.Start()
                pantalla.ShowDialog()
            End Using
        End Using
        Assert.Equal($"001|GS|1|1|{Now:dd/MM/yyyy}", visto)
    End Sub

    ''' <summary>Runs the control's own handler of that event (OnValidated, OnClick ...), as leaving or clicking it does.</summary>
    Private Shared Sub Evento(ByVal control As Control, ByVal metodo As String)
        GetType(Control).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>The text typed in the field; the next field that takes the focus validates it.</summary>
    Private Shared Sub Escribir(ByVal caja As Control, ByVal texto As String)
        caja.Focus()
        caja.Text = texto
    End Sub

    ''' <summary>
    ''' Shows the screen as its menu item does (ShowDialog); once it is shown, enPantalla runs and the screen is
    ''' closed. The message boxes and dialogs it opens meanwhile are closed.
    ''' </summary>
    Private Shared Sub Mostrar(ByVal pantalla As Form, ByVal enPantalla As Action)
        Using cierre As New Timer With {.Interval = 200}, accion As New Timer With {.Interval = 300}
            AddHandler cierre.Tick, Sub()
                                        For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f IsNot pantalla).ToArray()
                                            abierto.Close()
                                        Next
                                    End Sub
            AddHandler accion.Tick, Sub()
                                        accion.Stop()
                                        enPantalla()
                                        pantalla.Close()
                                    End Sub
            AddHandler pantalla.Shown, Sub() accion.Start()
            cierre.Start()
            pantalla.ShowDialog()
        End Using
    End Sub

    <Fact>
    Public Sub PresupuestoDeVentas_Grabar_GuardaElPresupuestoConSuLineaAlPrecioDelCostoMasLaUtilidad()
        Monedas()
        Valor("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, VENTAS) VALUES (73, 1, '73', 'PRESUPUESTO', 0)")
        ' This machine's voucher row: the last quote number given, 14.
        Principal.IpMaquina = "127.0.0.1"
        Valor("INSERT INTO DETPC (IP, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO) VALUES ('127.0.0.1', 1, 1, 73, 1, 999, 14)")
        Valor("INSERT INTO VENDEDOR (CODVENDEDOR, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR) VALUES (73, 1, '73', 'ANA')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, CODTIPOCLIENTE, CODVENDEDOR, DIASVENCIMIENTO, CODLISTA, CLIENTEEXENTO) VALUES (73, 1, '73', 'PEREZ', 'JUAN', 1, 73, 30, 0, 0)")
        Valor("INSERT INTO IVA (CODIVA, CODEMPRESA, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD) VALUES (73, 1, '10', 'IVA 10', 10, 1, 1)")
        Valor("INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CODEMPRESA, NUMDESCUENTO, PORCENTAJEDESCUENTO) VALUES (73, 1, '0', 0)")
        ' A discount of 2.5 % from the first unit.
        Valor("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, PRODUCTOACTIVO, DESPRODUCTO, CODMONEDA, CODIVA, CODDESCUENTO, ULTIMOCOSTO, COSTOANTERIOR, COSTOPP, PORCUTILIDAD, PORCUTILIDAD2, CANTIDAD, PORCENCANTIDAD) " &
              "VALUES (73, 1, '7300', 1, 'TORNILLO', 1, 73, 73, 1000, 1000, 1000, 50, 0, 0, 2.5)")
        Using pantalla As New PresupuestoLordalix
            Mostrar(pantalla, Sub()
                                  Escribir(pantalla.TextBox3, "73")
                                  Escribir(pantalla.TextBox2, "73")
                                  Escribir(pantalla.TextBox9, "7300")
                                  Escribir(pantalla.TxtMoneda3, "2")
                                  Evento(pantalla.Volcar2, "OnClick")
                                  pantalla.cmdGrabar.PerformClick()
                              End Sub)
        End Using
        Assert.Equal("15|73|73|1", CStr(Valor("SELECT NUMPRESUPUESTO + '|' + CONVERT(VARCHAR, CODCLIENTE) + '|' + CONVERT(VARCHAR, CODVENDEDOR) + '|' + CONVERT(VARCHAR, CODMONEDA) FROM PRESUPUESTOVENTAS WHERE CODCOMPROBANTE = 73")))
        Assert.Equal("2|1500", CStr(Valor("SELECT CONVERT(VARCHAR, CONVERT(INT, D.CANTIDAD)) + '|' + CONVERT(VARCHAR, CONVERT(INT, D.PRECIOVENTABRUTO)) FROM PRESUPUESTOVENTASDETALLE D " &
                                          "INNER JOIN PRESUPUESTOVENTAS P ON P.CODPRESUPUESTO = D.CODPRESUPUESTO WHERE P.CODCOMPROBANTE = 73 AND D.CODPRODUCTO = 73")))
        Assert.Equal(2.5D, CDec(Valor("SELECT D.DESCUENTO FROM PRESUPUESTOVENTASDETALLE D INNER JOIN PRESUPUESTOVENTAS P ON P.CODPRESUPUESTO = D.CODPRESUPUESTO WHERE P.CODCOMPROBANTE = 73")))
    End Sub

    <Fact>
    Public Sub DevolucionDeCompra_Nuevo_PreparaLaSucursalLaMonedaYSuCotizacionDelDia()
        Monedas()
        Principal.UsuDescripcion = "ADMIN"
        Dim visto As String = Nothing
        Using pantalla As New DevolucionCompra
            Mostrar(pantalla, Sub() visto = $"{pantalla.TextBox11.Text}|{pantalla.TextBox11.Tag}|{pantalla.TextBox6.Text}|{pantalla.TextBox6.Tag}|{pantalla.TxtMoneda1.TxtMonedaBase}|{pantalla.Label7.Text}")
        End Using
        Assert.Equal("001|1|GS|1|1|ADMIN", visto)
    End Sub

End Class
