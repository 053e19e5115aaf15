' Drives the debit note form's buttons, keyboard navigation, lookup popups and loading of detail
' lines. CargarDetalle_Debitos reads each stored line through sentVentas.drDetalle and stages it
' in the entry controls. It then hands the line to MakeDataSet_Debitos and clears the controls, so
' the grid ends up bound to the "detVentas" table of myDataSet. Most key handlers send Enter to a
' fixed next control, and '*' opens Buscar_Tabla_Ultimo, whose choice comes back in
' Campo_clave_tablas, where 0 means nothing was chosen. Some buttons write a keyword into txtFocus
' and then focus it, so those actions depend on how txtFocus reacts to that text.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the detail grid from the stored lines of the document whose number is in TextBox1.
    ''' Each line passes through the same entry controls a user would fill, so the values and
    ''' rounding match manual entry.
    ''' </summary>
    Sub CargarDetalle_Debitos()
        ' Clears the entry controls first so leftover values cannot end up in the first loaded
        ' row.
        limpiarDetalle()

        ' A fresh DataSet drops any rows from a previous load, and MakeTable then recreates the
        ' table on it. Val turns non-numeric TextBox1 text into 0.
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()

        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                ' Quantity and price are written through TextoSQL and read back from Text into
                ' Decimals. The totals therefore use the values as the controls hold them, not the
                ' raw column values.
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))

                Dim CantAsignar As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                Dim PrecioAsignar As Decimal = TxtMoneda4.Text

                ' A line with iva above zero puts its amount in TxtMoneda6 and zeroes TxtMoneda5;
                ' otherwise the amount goes to TxtMoneda5. Example: price 1000 and quantity 3 with
                ' iva 10 gives TxtMoneda6 = 3000 and TxtMoneda5 = 0.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(PrecioAsignar * CantAsignar)
                Else
                    TxtMoneda5.TextoSQL(PrecioAsignar * CantAsignar)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr.Item("codmoneda")

                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                ' The DESC column is copied into two controls, TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr.Item("DESC"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))

                ' Passes TxtMoneda23's own text back through TextoSQL, so its current value is
                ' rewritten in the control's format.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)

                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI"))

                ' Both cotizacion helpers run before MakeDataSet_Debitos so the row it adds sees
                ' their results. LINEAPEDIDO is passed along with the row.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet_Debitos(dr.Item("LINEAPEDIDO"))

                ' Clears the controls after each row, so the next row starts from empty fields and
                ' the form is blank once the loop ends.
                limpiarDetalle()

            End While
        Finally
            ' The Finally block closes the reader and builds the grid style even when reading a
            ' column throws part way through. Rows added before the error stay in the table.
            dr.Close()
            MakeDataStyle()
            Try
                ' The grid is bound only when there are rows. An empty result clears the table
                ' styles and detaches the data source, so no stale grid is left showing.
                If Not detVentas.Rows.Count = 0 Then
                    Me.dgDetalle.DataSource = myDataSet.tables("detVentas")

                    Dim lineaUltimoRegistro As Integer = detVentas.Rows.Count - 1
                    Dim myDataGridCell As New System.Windows.Forms.DataGridCell(lineaUltimoRegistro, 0)
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are shown in a message box and not rethrown, so focus still moves
                ' on below.
                MsgBox(ex.ToString)
            End Try
        End Try
        txtTipoComprobante.Focus()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        ' Nuevo runs first, then Modificar_Debitos(True) sets the controls' editable state.
        Nuevo()
        Modificar_Debitos(True)
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' Cargar_DetVentasCopia runs before any check below, even when the save then stops.
        Cargar_DetVentasCopia()
        If RadioButton2.Checked = True Then
            ' A credit sale (RadioButton2) cannot be saved without a cobrador in
            ' txtTipoComprobante1. The handler shows a message, focuses that field and leaves
            ' without calling Grabar.
            If txtTipoComprobante1.Text.Trim.Length = 0 Then Mensaje("Ingrese cobrador") : txtTipoComprobante1.Focus() : Exit Sub
        End If
        ' Unless the button's caption is "&GrabarMod.", Button2_Click runs before Grabar, so that
        ' step is skipped only in that mode.
        If cmdGrabar.Text <> "&GrabarMod." Then Button2_Click(Nothing, Nothing)
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Same order as cmdNuevo_Click: the action first, then Modificar_Debitos(True).
        Cancelar()
        Modificar_Debitos(True)
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Puts "linea" in txtFocus and focuses it, the same path Enter takes in TxtMoneda4.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' After the product search, focus returns to the code field TextBox9.
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the detail row selected through Linea, which is 1-based with 0 meaning no selection,
    ''' then renumbers and rebinds the grid. The rebinding at the end also runs when Linea is 0.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Not Linea = 0 Then
            Dim msg As New frmMensaje
            Dim LineaEliminar As Integer
            msg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dt As DataSet = New DataSet
                ' Converts Linea to a 0-based row index, then resets Linea so a repeated delete
                ' needs a new selection. Example: Linea 3 deletes Rows(2).
                LineaEliminar = Linea - 1
                Linea = 0
                Try
                    ' A bad index only shows "Seleccione una linea!"; the renumbering and totals
                    ' below still run.
                    detVentas.Rows(LineaEliminar).Delete()
                Catch err As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For i = 0 To detVentas.Rows.Count - 1 Step 1
                    detVentas.Rows(i).Item("Lin") = i + 1
                Next

                EstadoDetalle = 0
                ' Resets EstadoDetalle and recomputes totals through MakeTotales after the row
                ' count changes.
                MakeTotales()
                ' GroupBox2 and GroupBox7 are enabled again only once the last row is gone.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On "No", the grid row is unselected and focus returns to TextBox9, with no row
                ' deleted.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            msg.Dispose()
        End If

        ' Rebinds the table and moves the current cell to column 0 of the last row. With no rows
        ' left, the styles are cleared and the source detached.
        If Not detVentas.Rows.Count = 0 Then
            Me.dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim lineaUltimoRegistro As Integer = detVentas.Rows.Count - 1
            Dim myDataGridCell As New System.Windows.Forms.DataGridCell(lineaUltimoRegistro, 0)
            Me.dgDetalle.CurrentCell = myDataGridCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each MouseMove handler here hides the first control of a pair and shows the second, such as
    ''' Nuevo1 and Nuevo2. The MouseLeave subs below reverse this but have no Handles clause.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The GotFocus handlers call MoverLinea with True and the LostFocus handlers call it with
        ' False, passing the control that raised the event.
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
        ' Writes the text "agregarNuevoDetalle()" into txtFocus and focuses it, so adding a line
        ' goes through the same txtFocus path as "linea".
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub txtCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCliente.KeyPress
        ' Keys not found in StringCadena are turned into 0 and swallowed by the last line. Enter
        ' moves on to TextBox27. '+' (43) is blocked while the field is editable. '*' (42) opens
        ' the client search.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox27.Focus()
            If KeyAscii = 43 And Not txtCliente.ReadOnly Then KeyAscii = 0
            If KeyAscii = 42 And Not txtCliente.ReadOnly Then

                ' The client search lists the trimmed APELLIDO and NOMBRE joined with a space, and
                ' returns the chosen key in Campo_clave_tablas.
                Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
                ' With no choice (0), every client-derived field is cleared and RadioButton9 is
                ' selected. This gives the same state as a client whose exempt flag is not "1".
                If Campo_clave_tablas = 0 Then
                    txtCliente.Tag = 0
                    txtCliente.Text = ""
                    Label19.Text = ""
                    Label31.Text = ""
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
                    txtCliente.Tag = Campo_clave_tablas
                    ' Each field is a separate Descripcion_Tabla lookup on CLIENTES by the chosen
                    ' key and EmpCodigo.
                    txtCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label31.Text = "RUC: "
                    Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    ' TextBox27.Tag gets CODCIUDAD here because the two CIUDAD lookups below read
                    ' that tag. Moving them above this line would use the old city.
                    TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                    ' ISNULL makes a missing exempt flag read as 0. Only the value "1" selects
                    ' RadioButton10 below.
                    GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                    ' correoCliente gets the client code only when GetCorreosOrden2 returns a
                    ' non-empty string.
                    If Principal.GetCorreosOrden2(txtCliente.Tag, False) <> "" Then
                        correoCliente.SetCodCliente(txtCliente.Tag)
                    End If

                    If GroupBox14.Tag = "1" Then
                        RadioButton10.Checked = True
                        RadioButton9.Checked = False
                    Else
                        RadioButton10.Checked = False
                        RadioButton9.Checked = True
                    End If
                End If
                ' Marks the '*' key handled so the asterisk is not typed into the field.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        ' Same filter-and-lookup pattern as txtCliente, on CIUDAD. Enter moves to TextBox2, and a
        ' cancelled search (0) clears the tag, the number and Label54.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Impositiva", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox27.Tag = 0
                    TextBox27.Text = ""
                    Label54.Text = ""
                Else
                    TextBox27.Tag = Campo_clave_tablas
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCIUDAD)", "CIUDAD", "CODCIUDAD", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucursalCob.KeyPress
        ' Lookup on SUCURSAL_COB. Enter focuses GroupBox4 and then RadioButton1, so the radio
        ' button ends up with focus.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                GroupBox4.Focus()
                RadioButton1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    txtSucursalCob.Tag = 0
                    txtSucursalCob.Text = ""
                    lblSucursalCob.Text = ""
                Else
                    txtSucursalCob.Tag = Campo_clave_tablas
                    txtSucursalCob.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSALCOB", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, EmpCodigo)
                    lblSucursalCob.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSALCOB)", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtTipoComprobante1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoComprobante1.KeyDown
        ' Up and Down arrows move between Fecha2 and RadioButton7 without typing anything.
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : RadioButton7.Focus()
        End Select
    End Sub
    Private Sub txtTipoComprobante1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoComprobante1.KeyPress
        ' Lookup on COBRADOR. This fills the cobrador that cmdGrabar_Click requires for credit
        ' sales, and a cancelled search clears it.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then RadioButton7.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    txtTipoComprobante1.Tag = 0
                    txtTipoComprobante1.Text = ""
                    Label90.Text = ""
                Else
                    txtTipoComprobante1.Tag = Campo_clave_tablas
                    txtTipoComprobante1.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, EmpCodigo)
                    Label90.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub AMPM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton8.KeyPress, RadioButton7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter on either RadioButton7 or RadioButton8 moves to txtTipoComprobante5. The last line
        ' only catches the NUL character.
        If KeyAscii = 13 Then txtTipoComprobante5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Allows only digits, Enter and Backspace. Other keys become 0 and are swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Teclas As Object
        Teclas = "0123456789" & vbCr & Chr(8)
        If InStr(Teclas, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If Not KeyAscii = 8 Then
                ' Caps the text at 15 characters unless a selection is being replaced, since
                ' typing then overwrites text instead of adding to it.
                If TextBox4.Text.Length = 15 And TextBox4.SelectedText.Length = 0 Then e.Handled = True
            End If
            ' A hyphen is appended when the length is 3 or 7 before a non-Backspace key, Enter
            ' included. Typing digits gives "123-456-" followed by up to seven more digits, 15
            ' characters in all.
            If Not KeyAscii = 8 And (TextBox4.Text.Length = 3 Or TextBox4.Text.Length = 7) Then TextBox4.AppendText("-")
            ' Enter is swallowed and turned into a Tab, so focus moves in tab order instead of to
            ' a fixed control.
            If KeyAscii = 13 Then e.Handled = True : SendKeys.Send("{TAB}")
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox45_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTimbrado.GotFocus
        ' Selects all on focus, so the next digit replaces the whole value and the 8-character cap
        ' below does not block it.
        txtTimbrado.SelectAll()
    End Sub
    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimbrado.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Teclas As Object
        Teclas = "0123456789" & vbCr & Chr(8)
        If InStr(Teclas, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If Not KeyAscii = 8 Then
                ' Caps the field at 8 digits unless a selection is being replaced.
                If txtTimbrado.Text.Length = 8 And txtTimbrado.SelectedText.Length = 0 Then e.Handled = True
            End If
            If KeyAscii = 13 Then

                ' With RadioButton1 checked, Enter focuses RadioButton5. Otherwise RadioButton5 is
                ' checked and focus goes to Fecha1.
                If RadioButton1.Checked Then
                    GroupBox10.Focus()
                    RadioButton5.Focus()
                Else
                    RadioButton5.Checked = True
                    Fecha1.Focus()
                End If

            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Teclas As Object
        Teclas = "0123456789" & vbCr & Chr(8)
        If InStr(Teclas, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Appends "/" before a digit when the length is 2 or 5. Typing 010120 gives
            ' "01/01/20". There is no length cap.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
            If KeyAscii = 13 Then txtTipoComprobante0.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then txtTipoComprobante0.Focus()
        ' '*' shows Fecha1.Mensaje instead of typing an asterisk.
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje) : e.Handled = True
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Unlike the other lookups, a cancelled currency search leaves the current values as they
        ' are. A chosen currency takes its number and description straight from
        ' Campo_numero_tablas and Campo_descripcion_tablas.
        If KeyAscii = 42 And Not TextBox6.ReadOnly Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Enter moves on to TextBox4, and it is not marked handled here.
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter goes from TxtMoneda1 to TxtMoneda2, and from there to txtCliente.
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then txtCliente.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' '*' is always swallowed while the field is editable. The product search opens only while
        ' cmdGrabar is enabled.
        If KeyAscii = 42 And Not TextBox9.ReadOnly Then
            If cmdGrabar.Enabled = True Then BuscarProductos()
            e.Handled = True
        End If
        If KeyAscii = 13 And Not TextBox9.ReadOnly Then
            ' Enter on an empty code ends line entry. "Yes" runs Button2_Click, moves focus to
            ' cmdGrabar and checks RadioButton1.
            If TextBox9.Text.Trim = "" Then
                If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.Question + vbYesNo, "Venta") = MsgBoxResult.Yes Then
                    Button2_Click(Nothing, Nothing)
                    cmdGrabar.Focus()
                    RadioButton1.Checked = True
                Else
                    ' "No" switches to credit. It is refused for the client labelled "CLIENTE
                    ' GENERAL"; otherwise RadioButton2 is checked, cuotas runs, focus goes to
                    ' NumericUpDown1 and Button2 is hidden.
                    If Label19.Text = "CLIENTE GENERAL" Then
                        Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                    Else
                        RadioButton2.Checked = True
                        cuotas()
                        NumericUpDown1.Focus()
                        Button2.Visible = False
                    End If
                End If
            Else

                ' etiquetaPesable holds "0" or the first two characters of a 13-character code.
                ' Only a prefix of "20" runs CodigoBarra before focus moves to the quantity field
                ' TxtMoneda3.
                etiquetaPesable = "0"
                If TextBox9.Text.Length = 13 Then
                    etiquetaPesable = TextBox9.Text.Substring(0, 2)
                    If etiquetaPesable = "20" Then
                        CodigoBarra()
                        TxtMoneda3.Focus()
                    Else
                        TxtMoneda3.Focus()
                    End If
                Else
                    TxtMoneda3.Focus()
                End If

            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            ' Up and Down arrows move from TextBox9 to TextBox18 and TxtMoneda3.
            Case Keys.Up : TextBox18.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter and the arrow keys in TextBox10 lead to TxtMoneda3, or back up to TextBox9.
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter after the quantity goes to the price field TxtMoneda4.
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter in the price field puts "linea" in txtFocus and focuses it, the same path as
            ' Volcar2_Click.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        ' Up and Down arrows move from TxtMoneda4 to TxtMoneda3 and TxtMoneda5.
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            Case Keys.Down : TxtMoneda5.Focus()
        End Select
    End Sub
End Class
End Namespace
