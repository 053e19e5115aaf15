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

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
        Principal.EmpCodigo = 1 : Principal.EmpDescripcion = "EMPRESA"
        Principal.SucCodigo = 1 : Principal.UsuCodigo = 1 : Principal.NumSistemas = "2"
        Principal.funcion = New Funcion.Funcion
        Principal.informe = New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        If Principal.MDI Is Nothing Then Principal.MDI = New MDIStock2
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
    Private Shared Sub Pulsar(ByVal boton As Button)
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                           abierto.DialogResult = DialogResult.Yes
                                       Next
                                   End Sub
            reloj.Start()
            boton.PerformClick()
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
        Using pais As New Pais, departamento As New Departamento, ciudad As New Ciudad, zona As New Zona
            pais.Show()
            Alta(pais, "PY", "PARAGUAY")
            departamento.Show()
            Alta(departamento, "11", "CENTRAL", Sub() departamento.ComboBox1.SelectedIndex = 0)
            ciudad.Show()
            Alta(ciudad, "LUQ", "LUQUE", Sub() ciudad.ComboBox1.SelectedIndex = 0)
            zona.Show()
            Alta(zona, "Z1", "CENTRO", Sub() zona.ComboBox1.SelectedIndex = 0)
            Assert.Equal("CENTRO / PARAGUAY / CENTRAL / LUQUE", Valor("SELECT RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD) " &
                                                                  "FROM ZONA Z, PAIS P, DEPARTAMENTO D, CIUDAD C WHERE C.CODDEPARTAMENTO = D.CODDEPARTAMENTO AND D.CODPAIS = P.CODPAIS AND Z.CODCIUDAD = C.CODCIUDAD AND Z.CODEMPRESA = 1"))
            Pulsar(zona.cmdPrimero)
            Assert.Equal("Z1", zona.TextBox1.Text)
            Assert.Equal("LUQUE", zona.ComboBox1.Text)
        End Using
    End Sub

End Class
