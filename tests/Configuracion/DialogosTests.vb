Imports System.Data.SqlClient
Imports Stock
Imports Xunit

''' <summary>
''' The common dialogs that the sales and movement screens open: another user's authorization, the
''' quick new customer and the search.
''' </summary>
<Collection("Configuracion")>
Public Class DialogosTests

    Private ReadOnly servidor As SqlServerFixture

    Public Sub New(ByVal servidor As SqlServerFixture)
        Me.servidor = servidor
    End Sub

    Private Function Valor(ByVal sql As String) As Object
        Using cnn As New SqlConnection(servidor.ConnectionString)
            cnn.Open()
            Return New SqlCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>The right password authorizes with the user's code and level; three wrong ones close it unauthorized.</summary>
    <Fact>
    Public Sub AccesoAutorizado_AutorizaConLaContrasenaDelUsuario()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim bien As New AccesoAutorizado
            bien.Show()
            bien.TextBox1.Text = "ADMIN"
            bien.TextBox2.Text = "admin"
            bien.btnAceptar.PerformClick()
            Assert.True(CBool(bien.Tag))
            Assert.Equal(1L, CLng(bien.TextBox1.Tag))
            Assert.Equal(1, bien.NivelDevuelto)
            Dim mal As New AccesoAutorizado
            mal.Show()
            mal.TextBox1.Text = "ADMIN"
            Sesion.Cerrar(Sub()
                              For i = 1 To 3
                                  mal.TextBox2.Text = "otra"
                                  mal.btnAceptar.PerformClick()
                              Next
                          End Sub)
            Assert.False(CBool(mal.Tag))
            Assert.Equal(3, Sesion.Mensajes.Count)
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>The customer is added with the branch's zone; a number already taken is refused.</summary>
    <Fact>
    Public Sub ClienteRapido_GrabaElCliente_YRechazaUnNumeroRepetido()
        Using New Cultura("es-PY")
            Sesion.Abrir()
            For Each veces In {1, 2}
                Dim f As New ClienteRapido With {.codSucursal = 1}
                f.Show()
                f.TextBox1.Text = "8801"
                f.TextBox3.Text = "GOMEZ"
                f.TextBox5.Text = "1234567"
                Sesion.Cerrar(Sub() f.cmdGrabar.PerformClick())
                f.Dispose()
                Assert.Equal(If(veces = 1, "Registro guardado correctamente", "El Número de Cliente ya existe"), Principal.MDI.WinPopup1.WinPopupMensaje)
            Next
            Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM CLIENTES WHERE NUMCLIENTE = '8801' AND APELLIDO = 'GOMEZ' AND CODEMPRESA = 1")))
            Principal.MDI.Dispose()
        End Using
    End Sub

    ''' <summary>The text typed keeps the rows whose number or description holds it; Aceptar gives the row's code.</summary>
    <Fact>
    Public Sub Buscar_FiltraYDevuelveElCodigoElegido()
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO) VALUES (8811, 1, '8811', 'BUSCADO')")
        Valor("INSERT INTO CLIENTES (CODCLIENTE, CODEMPRESA, NUMCLIENTE, APELLIDO) VALUES (8812, 1, '8812', 'OTRO')")
        Using New Cultura("es-PY")
            Sesion.Abrir()
            Dim f As New Buscar
            f.Cargar_Datos(Principal.funcion.Buscar("CODCLIENTE", "NUMCLIENTE", "APELLIDO", "CLIENTES", "1", 1))
            f.Show()
            f.TxtBuscar.Text = "BUSCA"
            Assert.Equal(1, f.dgResultado.Rows.Count)
            Dim elegido = f.ResultadoBusqueda
            f.btnAceptar.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal("8811", elegido.CodBuscar)
            Principal.MDI.Dispose()
        End Using
    End Sub
End Class
