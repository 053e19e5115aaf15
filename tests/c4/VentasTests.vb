Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Ventas")>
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
        Principal.CargarConfiguraciones()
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

End Class
