Namespace Stock
''' <summary>
''' What the simple customer screen lacked around its own parts: its tables, its start, its buttons'
''' clicks, and new, change, clear and browse over SentClientesSimple.ClientesSimple, as its siblings
''' (Cliente, ClientesFichas) do.
''' </summary>
Partial Public Class ClienteSimple
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtZona As New DataTable("ZONA")
    Private newrow1 As DataRow
    ''' <summary>What an identity number takes: digits, the hyphen, backspace, Enter and the search's asterisk.</summary>
    Private ReadOnly StringCEDULA As String = "0123456789-" & Chr(8) & vbCr & "*"

    Private Sub ClienteSimple_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MakeTableContacto()
        MakeTableDatos()
        CargarZona()
        Limpiar()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    ''' <summary>Browsing: Grabar and Cancelar off and the rest on; editing is the opposite.</summary>
    Private Sub HabilitarBotones()
        Habilitar(True)
    End Sub

    Private Sub DeshabilitarBotones()
        Habilitar(False)
    End Sub

    Private Sub Habilitar(ByVal navegar As Boolean)
        For Each b As Control In New Control() {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdReporte}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    ''' <summary>Empties the boxes (their codes to 0), the marks and the amounts, and leaves no zone chosen.</summary>
    Private Sub Limpiar()
        LimpiarDatabinds()
        Vaciar(Me)
        FlatComboBox1.SelectedIndex = FlatComboBox1.Items.Count - 1
    End Sub

    Private Shared Sub Vaciar(ByVal contenedor As Control)
        For Each c As Control In contenedor.Controls
            If TypeOf c Is TxtMoneda.TxtMoneda Then
                CType(c, TxtMoneda.TxtMoneda).TextoSQL("0")
            ElseIf TypeOf c Is TextBox OrElse TypeOf c Is TxtConta.TxtConta OrElse TypeOf c Is Fecha.Fecha Then
                c.Text = ""
                c.Tag = 0
            ElseIf TypeOf c Is CheckBox Then
                CType(c, CheckBox).Checked = False
            End If
            Vaciar(c)
        Next
    End Sub

    ''' <summary>The company's customers to move through, read again after a save or a delete (CargarDatos).</summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = sentCliente.DsRecorrerCodigo(EmpCodigo).Copy()
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>A new customer, with the next free number.</summary>
    Private Sub Nuevo()
        Limpiar()
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox1.Text = sentCliente.UltimoNumero(EmpCodigo)
        TextBox1.Focus()
    End Sub

    ''' <summary>The customer shown, to change; its number stays.</summary>
    Private Sub Modificar()
        If Val(TextBox1.Tag) = 0 Then Exit Sub
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox1.ReadOnly = True
        TextBox2.Focus()
    End Sub

    Private Sub Boton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click, cmdModificar.Click, cmdGrabar.Click, cmdCancelar.Click, cmdEliminar.Click,
        cmdBuscar.Click, cmdPrimero.Click, cmdAnterior.Click, cmdSiguiente.Click, cmdUltimo.Click, cmdReporte.Click
        If sender Is cmdNuevo Then Nuevo()
        If sender Is cmdModificar Then Modificar()
        If sender Is cmdGrabar Then Grabar()
        If sender Is cmdCancelar Then Cancelar()
        If sender Is cmdEliminar Then Eliminar()
        If sender Is cmdBuscar Then Buscar()
        If sender Is cmdPrimero Then Primero()
        If sender Is cmdAnterior Then Anterior()
        If sender Is cmdSiguiente Then Siguiente()
        If sender Is cmdUltimo Then Ultimo()
        If sender Is cmdReporte Then infCliente()
    End Sub

    ''' <summary>The buttons of the panels show one panel of the customer's data at a time.</summary>
    Private Sub Panel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVistaPrevia.Click, cmdIdentificacion.Click, cmdUbicacion.Click, cmdVentas.Click,
        cmdObservacion.Click, cmddatosctacte.Click
        Dim botones() As Control = {cmdVistaPrevia, cmdIdentificacion, cmdUbicacion, cmdVentas, cmdObservacion, cmddatosctacte}
        Dim paneles() As Panel = {Panel0, Panel1, Panel2, Panel3, Panel4, Panel5}
        For i As Integer = 0 To paneles.Length - 1
            paneles(i).Visible = botones(i) Is sender
        Next
    End Sub

End Class
End Namespace
