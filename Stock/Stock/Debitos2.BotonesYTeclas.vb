' Handles the buttons, focus changes and keystrokes of a debit-document entry form, and loads
' stored detail lines into its grid. CargarDetalle_Debitos reads each stored line into the same
' entry controls used for typing a line, then hands it to MakeDataSet_Debitos; the grid is then
' bound to the "detVentas" table of myDataSet. Most KeyPress handlers share one pattern:
' characters outside an allowed set become 0 and are swallowed, Enter moves focus along a fixed
' chain, and '*' opens a lookup through Buscar_Tabla_Ultimo whose choice comes back in
' Campo_clave_tablas, with 0 meaning nothing was picked. Some line actions are requested by
' writing a command word into txtFocus and then focusing it. Linea, EstadoDetalle, detVentas and
' myDataSet are shared with the rest of the class.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every reader row passes through the entry controls, so MakeDataSet_Debitos builds grid lines
    ''' from control values rather than from the reader; limpiarDetalle before the loop and after
    ''' each row stops one line's values leaking into the next. Val gives 0 when TextBox1 holds no
    ''' number.
    ''' </summary>
    Public Sub CargarDetalle_Debitos()
        limpiarDetalle()
        ' myDataSet is replaced before MakeTable, and the grid binds to the "detVentas" table of
        ' this new set at the end of the load.
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While (dr.Read())
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim precio, cantidad As Decimal
                ' Quantity and price are read back from the controls' Text after TextoSQL, so the
                ' figures used are whatever those controls hold after formatting, converted to
                ' Decimal.
                cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                precio = TxtMoneda4.Text
                ' An iva above zero sends the line total to TxtMoneda6 and zeroes TxtMoneda5;
                ' otherwise the total goes to TxtMoneda5. For example, price 1500 and quantity 2
                ' with iva 10 put 3000 in TxtMoneda6 and 0 in TxtMoneda5.
                If (dr("iva") > 0) Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cantidad)
                Else
                    TxtMoneda5.TextoSQL(precio * cantidad)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The same DESC value fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                ' TxtMoneda23 is passed its own text, so it keeps its current value instead of
                ' taking one from the row.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))
                ' The two cotización steps run after the row's fields and currency code are in the
                ' controls and before the line is added.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' LINEAPEDIDO from the stored row is passed along with the control values when the
                ' grid line is built.
                MakeDataSet_Debitos(dr("LINEAPEDIDO"))
                limpiarDetalle()
            End While
        Finally
            ' The Finally block closes the reader and rebinds the grid even when reading a row
            ' throws.
            dr.Close()
            MakeDataStyle()
            Try
                ' With lines, the grid binds to the table; with none, its table styles and data
                ' source are cleared so no columns from an earlier document remain.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")

                    Dim Fila As Integer
                    Fila = detVentas.Rows.Count - 1
                    Dim Celda As New DataGridCell(Fila, 0)
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Focus returns to TextBox3 once loading ends, whether or not lines were found.
        TextBox3.Focus()
    End Sub


    ''' <summary>
    ''' A new document is started and then Modificar_Debitos is called with True; Cancelar below is
    ''' followed by the same call.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.Nuevo()
        Modificar_Debitos(True)
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Me.Anular()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' Button2_Click runs before Grabar unless the button caption is "&GrabarMod.", so in that
        ' mode Grabar is called directly.
        If Me.cmdGrabar.Text <> "&GrabarMod." Then
            Call Me.Button2_Click(Nothing, Nothing)
        End If
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
        Modificar_Debitos(True)
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' The "linea" request is written to txtFocus before focusing it; Enter in TxtMoneda4 sends
        ' the same request.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        Me.BuscarProductos()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea holds the selected grid line counted from 1, and 0 means no selection, in which case
    ''' nothing is asked or deleted and only the grid rebind at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim SCT As New frmMensaje
            SCT.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            SCT.ShowDialog()
            If SCT.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim F As Integer
                Dim myDataSet As New DataSet
                ' The 1-based Linea becomes a 0-based row index, and Linea is reset before
                ' deleting so a repeat call without a new selection skips the prompt.
                F = Linea - 1
                Linea = 0
                Try
                    detVentas.Rows(F).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' Lin is rewritten as position plus one for each row in detVentas, keeping line
                ' numbers consecutive after a removal.
                For F = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(F).Item("Lin") = F + 1
                Next
                ' EstadoDetalle is reset and totals are recalculated from the remaining lines.
                EstadoDetalle = 0
                MakeTotales()
                ' When the last line is gone, GroupBox2 and GroupBox7 become editable again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' Answering No clears the grid selection and sends the cursor back to the product
                ' code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            SCT.Dispose()
        End If
        ' After the prompt or with no selection, the grid is rebound and, when lines exist, the
        ' current cell moves to the last row.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim Fila As Integer
            Fila = detVentas.Rows.Count - 1
            Dim Celda As New DataGridCell(Fila, 0)
            dgDetalle.CurrentCell = Celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Hover effect built from image pairs: moving over the first image hides it and shows the
    ''' second, and the matching MouseLeave handler restores the first.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' The six detail entry controls call MoverLinea with True when they gain focus and with False
    ''' when they lose it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' Adding a detail line is requested by the text "agregarNuevoDetalle()" placed in
        ' txtFocus, which is then focused.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        Me.EliminarDetalle()
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any character not in Principal.StringCadena becomes 0 and is swallowed by the check at
        ' the end of the handler.
        Dim Key As Short = Asc(e.KeyChar)
        Key = IIf(InStr(Principal.StringCadena, Chr(Key)) = 0, 0, Key)
        ' Enter is replaced by a Tab keystroke, so focus follows the form's tab order.
        If Key = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
        ' '+' is swallowed while the field is editable.
        If Key = 43 And Not TextBox2.ReadOnly Then '+
            Key = 0
        End If
        ' '*' opens the client search. A result of 0 clears every client field and the city, sets
        ' the exempt tag to "0" and checks RadioButton9.
        If Key = 42 And Not TextBox2.ReadOnly Then
            Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
                lblCorreo.Text = ""
                Label56.Text = ""
                Label57.Text = ""
                TextBox17.Text = ""
                TextBox27.Tag = 0
                TextBox27.Text = ""
                Label54.Text = ""
                GroupBox14.Tag = "0"
                RadioButton10.Checked = False
                RadioButton9.Checked = True
            Else
                TextBox2.Tag = Campo_clave_tablas
                ' Each client field is a separate Descripcion_Tabla query on CODCLIENTE limited to
                ' Principal.EmpCodigo.
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                lblCorreo.Text = "RUC: " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                ' The city code is stored in TextBox27.Tag first because the next two queries read
                ' it from there.
                TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)
                Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, Principal.EmpCodigo)
                GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                ' Descripcion_Tabla returns the exempt flag with nulls read as 0, and only "1"
                ' checks RadioButton10.
                If GroupBox14.Tag = "1" Then
                    RadioButton10.Checked = True
                    RadioButton9.Checked = False
                Else
                    RadioButton10.Checked = False
                    RadioButton9.Checked = True
                End If
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        ' City field: Enter moves to TextBox7, and '*' runs the city search, clearing the field
        ' when nothing is chosen.
        Dim Key As Short = Asc(e.KeyChar)
        Key = IIf(InStr(Principal.StringCadena, Chr(Key)) = 0, 0, Key)
        If Key = 13 Then TextBox7.Focus()
        If Key = 42 Then
            Buscar_Tabla_Ultimo("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Impositiva")
            If Campo_clave_tablas = 0 Then
                TextBox27.Tag = 0
                TextBox27.Text = ""
                Label54.Text = ""
            Else
                TextBox27.Tag = Campo_clave_tablas
                TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, Principal.EmpCodigo)
                Label54.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCIUDAD)", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Branch field: Enter focuses GroupBox4 and then RadioButton1 inside it, and '*' runs the
    ''' branch search.
    ''' </summary>
    Private Sub TextBox44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox44.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = IIf(InStr(Principal.StringCadena, Chr(Key)) = 0, 0, Key)
        If Key = 13 Then
            GroupBox4.Focus()
            RadioButton1.Focus()
        End If
        If Key = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal")
            If Campo_clave_tablas = 0 Then
                TextBox44.Tag = 0
                TextBox44.Text = ""
                Label140.Text = ""
            Else
                TextBox44.Tag = Campo_clave_tablas
                TextBox44.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSALCOB", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, Principal.EmpCodigo)
                Label140.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSALCOB)", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up goes back to Fecha2 and Down moves on to RadioButton7.
    ''' </summary>
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                RadioButton7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Collector field: Enter moves to RadioButton7, and '*' runs the collector search, clearing
    ''' code, text and label when nothing is chosen.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Key = IIf(InStr(Principal.StringCadena, Chr(Key)) = 0, 0, Key)
        If Key = 13 Then RadioButton7.Focus()
        If Key = 42 Then
            Buscar_Tabla_Ultimo("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Zona")
            If Campo_clave_tablas = 0 Then
                TextBox31.Tag = 0
                TextBox31.Text = ""
                Label90.Text = ""
            Else
                TextBox31.Tag = Campo_clave_tablas
                TextBox31.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, Principal.EmpCodigo)
                Label90.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' One handler serves both RadioButton7 and RadioButton8, and Enter on either moves to
    ''' TextBox35.
    ''' </summary>
    Private Sub AMPM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton8.KeyPress, RadioButton7.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox35.Focus()
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike the fields above, this one has no character filter, and a search that returns 0
    ''' leaves the previous voucher type in place. The number and description are taken from
    ''' Campo_numero_tablas and Campo_descripcion_tablas, not from a new query.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox6.Focus()
        If Key = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only digits, Enter and Backspace are allowed; Keys.Back equals code 8, so it can be compared
    ''' with the character code.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Caracteres = "0123456789" & Chr(13) & Chr(8)
        If InStr(Caracteres, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key <> Keys.Back Then
                ' Text is capped at 15 characters unless a selection is about to be replaced.
                If TextBox4.Text.Length = 15 And TextBox4.SelectedText.Length = 0 Then
                    e.Handled = True
                End If
            End If
            If Key <> Keys.Back Then
                ' A hyphen is appended at lengths 3 and 7 before the typed character goes in:
                ' typing fifteen... more precisely, thirteen digits gives the form
                ' nnn-nnn-nnnnnnn, which is 15 characters.
                If TextBox4.Text.Length = 3 Or TextBox4.Text.Length = 7 Then
                    TextBox4.AppendText("-")
                End If
            End If
            If Key = 13 Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' All text is selected on entry, so typing replaces the old value.
    ''' </summary>
    Private Sub TextBox45_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.GotFocus
        TextBox45.SelectAll()
    End Sub
    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Caracteres = "0123456789" & Chr(13) & Chr(8)
        Key = IIf(InStr(Caracteres, Chr(Key)) = 0, 0, Key)
        If Key <> Keys.Back Then
            ' Text is capped at 8 characters unless a selection is about to be replaced.
            If TextBox45.Text.Length = 8 And TextBox45.SelectedText.Length = 0 Then
                e.Handled = True
            End If
        End If
        ' Enter goes to RadioButton5 inside GroupBox10 when RadioButton1 is checked; otherwise
        ' RadioButton5 is checked for the user and focus jumps to Fecha1.
        If Key = 13 Then
            If RadioButton1.Checked Then
                GroupBox10.Focus()
                RadioButton5.Focus()
            Else
                RadioButton5.Checked = True
                Fecha1.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        Dim Caracteres = "0123456789" & Chr(13) & Chr(8)
        If InStr(Caracteres, Chr(Key)) = 0 Then
            Key = 0
        Else
            ' Only digit keys add a slash, at lengths 2 and 5, giving the form nn/nn/ followed by
            ' the rest. No length limit is applied.
            If Key >= 48 And Key <= 57 Then
                If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                    TextBox5.AppendText("/")
                End If
            End If

            If Key = 13 Then TextBox30.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox30.Focus()
        ' '*' shows the message held in Fecha1.Mensaje.
        If Key = 42 Then
            Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' '*' runs the currency search only while the field is editable, and a search that returns
        ' 0 keeps the current currency.
        If Key = 42 And Not TextBox6.ReadOnly Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 13 Then TextBox4.Focus()
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Enter moves from TxtMoneda1 to TxtMoneda2 and from there to the client field TextBox2.
        If Key = 13 Then TxtMoneda2.Focus()
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox2.Focus()
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' The product search opens only while cmdGrabar is enabled, but '*' is swallowed either
        ' way.
        If Key = 42 And Not TextBox9.ReadOnly Then
            If cmdGrabar.Enabled = True Then
                Call BuscarProductos()
            End If
            e.Handled = True
        End If
        If Key = 13 And Not TextBox9.ReadOnly Then

            ' Enter on an empty code ends line entry. Yes saves a cash sale by running
            ' Button2_Click and focusing cmdGrabar. No switches to credit with instalments, unless
            ' the client label reads "CLIENTE GENERAL", which only shows a message.
            If TextBox9.Text.Trim = "" Then
                If MsgBox("¿Desea Grabar la venta Contado?", vbQuestion + vbYesNo, "Venta") = vbYes Then
                    Call Button2_Click(Nothing, Nothing)
                    cmdGrabar.Focus()
                    RadioButton1.Checked = True
                    Exit Sub
                End If
                If Label19.Text = "CLIENTE GENERAL" Then
                    Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                Else
                    RadioButton2.Checked = True
                    Call cuotas()
                    NumericUpDown1.Focus()
                    Button2.Visible = False
                End If
                Exit Sub
            End If
            etiquetaPesable = "0"
            ' A 13-character code starting with "20" goes to CodigoBarra before focus moves to
            ' quantity. For example, a 13-character code beginning "20" takes that path, while one
            ' beginning "77" or any code of another length goes straight to quantity.
            If TextBox9.Text.Length() = 13 Then
                etiquetaPesable = TextBox9.Text.Substring(0, 2)
                If etiquetaPesable = "20" Then
                    CodigoBarra()
                    Me.TxtMoneda3.Focus()
                Else
                    Me.TxtMoneda3.Focus()
                End If
            Else
                Me.TxtMoneda3.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up moves to TextBox18 and Down to the quantity field; the next handlers give the same arrow
    ''' movement along the line fields.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Me.TxtMoneda3.Focus()
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then Me.TxtMoneda4.Focus()
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Enter on the price sends the "linea" request through txtFocus, the same request the
        ' Volcar2 button makes.
        If Key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
