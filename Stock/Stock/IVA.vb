Namespace Stock
''' <summary>
''' The VAT rates (Archivos > Tablas > IVA): percentage, coefficient, the rate that new products take
''' (Prioridad) and the accounts of the entries, typed by their number.
''' </summary>
Partial Public Class IVA
    Private ReadOnly datos As New SentIva.Iva
    Private CargarDatos As Boolean = True
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")

    Private Sub _Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddHandler KeyPress, AddressOf Salir
        Limpiar()
        AsignarEventos(Me)
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Escape closes the screen (KeyPreview is on).
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub HabilitarBotones()
        Habilitar(True)
    End Sub

    Private Sub DeshabilitarBotones()
        Habilitar(False)
    End Sub

    ''' <summary>
    ''' True is browsing: Grabar and Cancelar are off and the rest on; False is editing, the
    ''' opposite.
    ''' </summary>
    Private Sub Habilitar(ByVal navegar As Boolean)
        For Each b As Control In New Control() {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    ''' <summary>
    ''' The list of keys is read again only when CargarDatos is set: Grabar, Cancelar and Eliminar
    ''' set it so that the next move sees the change.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = datos.DsRecorrerCodigo(EmpCodigo).Copy()
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' The key of the record shown is TextBox1.Tag; 0 means none, and Eliminar then does nothing.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        CheckBox1.Checked = False
        TextBox5.Text = ""
        TextBox6.Text = ""
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        ' The number stays as it was inserted: the change is made on the key of the record shown.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Mover(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Mover(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Mover(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Mover(BindingContext(dtCodigo).Count - 1)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar IVA", "", "", "", "", "", "", "", "", "", "", "", "")
        ' An empty or 0 key means nothing was chosen, and the record shown stays.
        If Campo_clave_tablas <> "" AndAlso Campo_clave_tablas <> "0" Then
            AsignarDescripcion(Campo_clave_tablas)
        End If
    End Sub

    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        ' The caption is the mode: Modificar sets "&Grabar Mod.".
        If cmdGrabar.Text = "&Grabar" Then
            If datos.Insertar(UsuCodigo, EmpCodigo, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, If(CheckBox1.Checked, "1", "0"), CStr(funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TextBox5.Text.Trim, EmpCodigo)), CStr(funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TextBox6.Text.Trim, EmpCodigo))) > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If datos.Modificar(Val(TextBox1.Tag), UsuCodigo, EmpCodigo, TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, If(CheckBox1.Checked, "1", "0"), CStr(funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TextBox5.Text.Trim, EmpCodigo)), CStr(funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TextBox6.Text.Trim, EmpCodigo))) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert the list is read again and its last row, the new one, is shown.
            Limpiar()
            VerificarDatos()
            Mover(BindingContext(dtCodigo).Count - 1)
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        cmdGrabar.Text = "&Grabar"
        Limpiar()
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub

    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msg.ShowDialog()
            If msg.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                If datos.Eliminar(CStr(TextBox1.Tag)) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' The binding position stays within the rows, so Anterior on the first and Siguiente on the
    ''' last leave it where it is.
    ''' </summary>
    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        BindingContext(dtCodigo).Position = posicion
        AsignarDataBinds()
    End Sub

    Private Sub AsignarDataBinds()
        Limpiar()
        If dtCodigo.Rows.Count > 0 AndAlso BindingContext(dtCodigo).Position >= 0 Then
            AsignarDescripcion(dtCodigo.Rows(BindingContext(dtCodigo).Position)("CODIVA"))
        End If
    End Sub

    Private Sub AsignarDescripcion(ByVal codigo As Object)
        dtDescripcion = datos.DsRecorrerDescripcion(Val(codigo), EmpCodigo)
        If dtDescripcion.Rows.Count > 0 Then
            Dim fila As DataRow = dtDescripcion.Rows(0)
            TextBox1.Tag = codigo
            TextBox1.Text = fila("NUMIVA").ToString
            TextBox2.Text = fila("DESIVA").ToString
            TextBox3.Text = fila("PORCENTAJEIVA").ToString
            TextBox4.Text = fila("COHEFICIENTE").ToString
            CheckBox1.Checked = Val(fila("PRIORIDAD").ToString) <> 0
            TextBox5.Text = fila("NUMCUENTADEBE").ToString
            TextBox6.Text = fila("NUMCUENTAHABER").ToString
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        ' A new number that the company already has is reported (crear_validated_codigo's message).
        If cmdGrabar.Text = "&Grabar" AndAlso cmdGrabar.Enabled Then
            Mensaje(funcion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODIVA", "IVA", "NUMIVA", EmpCodigo))
        End If
    End Sub
End Class
End Namespace
