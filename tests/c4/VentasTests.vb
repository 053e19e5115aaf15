Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Ventas", DisableParallelization:=True)>
Public Class VentasCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The sales side of the menu (MDIStock2.7) on the SQL Server stand-in, in the session that the login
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
        Assert.Equal($"1|GS|1|1|{Now:dd/MM/yyyy}", visto)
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
    Public Sub DevolucionDeCompra_Nuevo_PreparaLaSucursalLaMonedaYSuCotizacionDelDia()
        Monedas()
        Principal.UsuDescripcion = "ADMIN"
        Dim visto As String = Nothing
        Using pantalla As New DevolucionCompra
            Mostrar(pantalla, Sub() visto = $"{pantalla.TextBox11.Text}|{pantalla.TextBox11.Tag}|{pantalla.TextBox6.Text}|{pantalla.TextBox6.Tag}|{pantalla.TxtMoneda1.TxtMonedaBase}|{pantalla.Label7.Text}")
        End Using
        Assert.Equal("1|1|GS|1|1|ADMIN", visto)
    End Sub

End Class
