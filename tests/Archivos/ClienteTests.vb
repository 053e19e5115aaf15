Imports System.Data.SqlClient
Imports Stock
Imports Xunit

<CollectionDefinition("Cliente")>
Public Class ClienteCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' The customer screen (Archivos > Cliente) as its menu item opens it: the RUC typed for a new
''' customer is checked when its box is left.
''' </summary>
<Collection("Cliente")>
Public Class ClienteTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    ''' <summary>The RUC typed and its box left; what stays in the box.</summary>
    Private Shared Function Dejar(ByVal cliente As Cliente, ByVal ruc As String) As String
        cliente.TextBox5.Text = ruc
        Sesion.Cerrar(Sub() GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cliente.TextBox5, {EventArgs.Empty}))
        Return cliente.TextBox5.Text
    End Function

    <Fact>
    Public Sub ElRucDeUnClienteNuevoLlevaSuDigitoYNoEsDeOtro()
        Dim propio As String = "80000001-" & Global.Funcion.Funcion.getDV("80000001")
        Dim ajeno As String = "80000002-" & Global.Funcion.Funcion.getDV("80000002")
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Call New SqlCommand("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO, NOMBRE, RUC) VALUES (8101, 1, 'K81', 'ROJAS', 'EVA', '" & ajeno & "')", cnn).ExecuteNonQuery()
        End Using
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim cliente = CType(Sesion.Pulsar("ClienteToolStripMenuItem1"), Cliente)
            Sesion.Cerrar(Sub() cliente.cmdNuevo.PerformClick())
            Assert.Equal("", Dejar(cliente, "80000001-" & (CInt(Global.Funcion.Funcion.getDV("80000001")) + 1) Mod 10))
            Assert.Contains("Dígito verificador incorrecto.", Sesion.Mensajes)
            Assert.Equal("", Dejar(cliente, "80000001"))
            Assert.Equal("", Dejar(cliente, ajeno))
            Assert.Equal(propio, Dejar(cliente, propio))
        End Using
    End Sub

    <Fact>
    Public Sub CadaBotonMuestraElPanelDeSusDatos()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim cliente = CType(Sesion.Pulsar("ClienteToolStripMenuItem1"), Cliente)
            Sesion.Cerrar(Sub() cliente.cmdIdentificacion.PerformClick())
            Assert.True(cliente.TextBox4.Parent.Visible)
            Sesion.Cerrar(Sub() cliente.cmdUbicacion.PerformClick())
            Assert.True(cliente.TextBox22.Parent.Visible)
            Assert.False(cliente.TextBox4.Parent.Visible)
        End Using
    End Sub

End Class
