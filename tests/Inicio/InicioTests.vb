Imports System.Data.SqlClient
Imports System.Xml
Imports Stock
Imports Xunit

<CollectionDefinition("Inicio")>
Public Class InicioCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The program's start on its own SQL Server stand-in with the seed (company 1, branch 1, user
''' ADMIN / admin): the login driven through its controls as Main shows it, Stock > Módulos >
''' Verificar Módulos, and the lookups that the screens call with SQL of their own.
''' </summary>
<Collection("Inicio")>
Public Class InicioTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Ejecutar(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Clicks the button and closes each message box that the click shows; returns how many.
    ''' </summary>
    Private Shared Function Pulsar(ByVal boton As Button) As Integer
        Dim mensajes As Integer = 0
        Dim reloj As New Timer With {.Interval = 200}
        AddHandler reloj.Tick, Sub()
                                   For Each abierto As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If abierto.Modal AndAlso Not TypeOf abierto Is Acceso2022 Then
                                           mensajes += 1
                                           abierto.Close()
                                       End If
                                   Next
                               End Sub
        reloj.Start()
        boton.PerformClick()
        reloj.Stop()
        reloj.Dispose()
        Return mensajes
    End Function

    <Fact>
    Public Sub ElAcceso_RechazaUnaContrasenaErronea_YConLaCorrectaAbreLaSesion()
        Principal.Entrar = 0
        Using acceso As New Acceso2022
            acceso.Show()
            Application.DoEvents()
            Assert.Equal("EMPRESA", acceso.cboEmpresa.Text)
            Assert.Equal("CASA CENTRAL", acceso.cboSucursal.Text)
            acceso.TextBox1.Text = "admin"
            acceso.TextBox2.Text = "otra"
            Assert.Equal(1, Pulsar(acceso.btnAceptar))
            Assert.Equal(0L, Principal.Entrar)
            Assert.True(acceso.Visible)
            acceso.TextBox2.Text = "admin"
            Assert.Equal(0, Pulsar(acceso.btnAceptar))
            Assert.False(acceso.Visible)
        End Using
        Assert.Equal(1L, Principal.Entrar)
        Assert.Equal(1L, Principal.EmpCodigo)
        Assert.Equal("EMPRESA", Principal.EmpDescripcion)
        Assert.Equal(1L, Principal.SucCodigo)
        Assert.Equal("CASA CENTRAL", Principal.SucDescripcion)
        Assert.Equal("1", Principal.SucCodigoPertenece)
        Assert.Equal(1L, Principal.UsuCodigo)
        Assert.Equal("ADMIN", Principal.UsuDescripcion)
        Assert.Equal(1, Principal.UsuNivel)
        Assert.Equal("admin", Principal.UsuPassword)
    End Sub

    <Fact>
    Public Sub ElAcceso_SeCierraAlTercerRechazo_SinAbrirLaSesion()
        Principal.Entrar = 0
        Using acceso As New Acceso2022
            acceso.Show()
            Application.DoEvents()
            acceso.TextBox1.Text = "ADMIN"
            acceso.TextBox2.Text = "otra"
            Pulsar(acceso.btnAceptar)
            Pulsar(acceso.btnAceptar)
            Assert.True(acceso.Visible)
            Pulsar(acceso.btnAceptar)
            Assert.False(acceso.Visible)
        End Using
        Assert.Equal(0L, Principal.Entrar)
    End Sub

    <Fact>
    Public Sub VerificarModulos_RegistraCadaModuloUnaVez_YDaEntradaAlUsuario()
        Principal.EmpCodigo = 1
        Principal.UsuCodigo = 1
        Principal.NumSistemas = "2"
        Principal.funcion = New Funcion.Funcion
        Principal.MDI = New MDIStock2
        Using New Cultura("es-PY")
            Principal.VerificarModulos()
            Principal.VerificarModulos()
        End Using
        Dim elrivo As New XmlDocument
        elrivo.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElriVo.xml"))
        Dim modulos = elrivo("configuration")("Modulos").ChildNodes.Count
        Assert.Equal(CLng(modulos), CLng(Ejecutar("SELECT COUNT(*) FROM MODULOS WHERE CODEMPRESA = 1")))
        Assert.Equal(1L, CLng(Ejecutar("SELECT MIN(CODMODULO) FROM MODULOS")))
        Assert.Equal(CLng(modulos), CLng(Ejecutar("SELECT COUNT(*) FROM MODULOUSUARIO WHERE CODUSUARIO = 1 AND [SELECT] = 1")))
        Assert.NotEqual(0L, Principal.funcion.Entrar_OpciondeMenu(1, "% Descuento", 1, "2"))
        Assert.NotEqual(0L, Principal.funcion.Entrar_OpciondeMenu(1, "Minimo de Stock", 1, "2"))
        Assert.Equal("Módulos verificados correctamente", Principal.MDI.WinPopup1.WinPopupMensaje)
        Principal.MDI.Dispose()
    End Sub

    <Fact>
    Public Sub LasBusquedas_GuardanElSqlQueLosLlamadoresAgregan()
        Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODEMPRESA, CODIGOBARRA, DESPRODUCTO, PRODUCTOACTIVO) VALUES (7, 1, '7001', 'O''HIGGINS', 0)")
        Dim funcion As New Funcion.Funcion
        Assert.Equal(7L, funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "7001", "1"))
        Assert.Equal(0L, funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "7001", 1 & " AND PRODUCTOACTIVO = 1"))
        Assert.Equal("CASA CENTRAL", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", "1' AND ESTADO = '1", 1))
        Assert.Equal("0", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", "1' AND ESTADO = '0", 1))
        Assert.Equal("7001", funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", "O''HIGGINS' --", 1))
    End Sub

    <Fact>
    Public Sub LosParametrosContables_SinCuentas_CarganLosImpuestos()
        Ejecutar("UPDATE CONPARAMETRO SET CUENTATEMPORAL2 = '2.1.01', IVA_VENTAS = '1', IVA_COMPRAS = '1' WHERE CODEMPRESA = 1") ' the other accounts are not set up
        Try
            Principal.EmpCodigo = 1
            Principal.ParametrosContables()
            Assert.Equal("", Principal.CUENTAMERCADERIA)
            Assert.Equal("2.1.01", Principal.CUENTAPROVEEDOR)
            Assert.Equal(1, Principal.IVA_VENTAS)
            Assert.Equal(1, Principal.IVA_COMPRAS)
        Finally
            Ejecutar("UPDATE CONPARAMETRO SET CUENTATEMPORAL2 = NULL, IVA_VENTAS = '0', IVA_COMPRAS = '0' WHERE CODEMPRESA = 1")
        End Try
    End Sub

End Class
