' Handles the retail sales form's button clicks, grid clicks, hover images and keyboard
' navigation, linking the product detail grid, the installment (cuota) grid and the sales-quote
' panel to helper routines in the rest of the class. Most text boxes share one key convention:
' Enter (13) moves focus to the next field in a fixed chain, and '*' (42) opens a lookup through
' Buscar_Tabla and copies the chosen key, number and description from the shared Campo_*_tablas
' fields. A key code of 0 is always swallowed. An empty TextBox1 gates editing: the quote add and
' delete buttons and installment regeneration only act while it is blank, and the cancel buttons
' are enabled only then. The focus targets txtFocus and textfocus2 are given the marker text
' "linea", so that a focus change drives the next step of adding a line.
Imports BD
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When cuotas exist, the user must confirm the cancel. Yes clears the due date, hides Panel1,
    ''' resets the payment data and sets EstadoDetalle2 to 0. No returns to the due-date box and
    ''' leaves everything as it was. Without cuotas the handler only hides the panel. Both accepted
    ''' paths end with focus on TextBox9.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar las cuotas que fueron generadas?", _
                     MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                Call HabilitarPaneles()
                Call LimpiaFormaPago()
                Call Limpiardetallepago()
                Me.RadioButton1.Checked = True
                Me.EstadoDetalle2 = 0
            Else
                TextBox22.Focus()
                ' Exiting here skips the final TextBox9 focus, so the user stays on the due date.
                Exit Sub
            End If
        Else
            Me.RadioButton1.Checked = True
            Panel1.Visible = False
            Call HabilitarPaneles()
        End If
        TextBox9.Focus()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' textfocus2 carries a command in its Text, which is checked when the box gains focus.
    ''' Starting from "linea", both Ifs run in the same call, because the first one rewrites Text to
    ''' "agregarcuotas()" before the second test. A new cuota is added, then agregarcuotas runs and
    ''' focus returns to TxtMoneda16. When Text is already "agregarcuotas()", only the second step
    ''' runs.
    ''' </summary>
    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Scrolling keeps focus off the grid. Focus goes back to TextBox9 while cmdGrabar is enabled,
    ''' and to cmdNuevo otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so nothing in this file raises it. It disables the other
    ''' panels while the quote panel Panel4 is open, then starts a new quote.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(sender As Object, e As EventArgs)
        Call DeshabilitarPaneles()
        Me.Panel4.Visible = True
        Call AgregarNuevoPresupuesto()
    End Sub

    ''' <summary>
    ''' Closing the quote panel re-enables the other panels. Focus goes to TextBox9 when TextBox1 is
    ''' blank, and to cmdNuevo otherwise.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdAceptarPresupuesto.Click
        Call HabilitarPaneles()
        Me.Panel4.Visible = False
        If TextBox1.Text = "" Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same confirm-then-clear flow as btCancelar, applied to the quote rows in
    ''' dtPresupuestoVenta. No returns focus to TextBox8 and leaves Panel4 open.
    ''' </summary>
    Private Sub cmdCancelarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdCancelarPresupuesto.Click
        If dtPresupuestoVenta.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Call LimpiarPresupuestoVenta()
                Call HabilitarPaneles()
                Me.Panel4.Visible = False
            Else
                TextBox8.Focus()
                Exit Sub
            End If
        Else
            Call HabilitarPaneles()

            Me.Panel4.Visible = False
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Quote lines can be added, and below removed, only while TextBox1 is blank; otherwise the
    ''' click does nothing.
    ''' </summary>
    Private Sub pbActualizarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles pbActualizarPresupuestoVenta.Click
        If TextBox1.Text = "" Then
            AgregarPresupuestoVenta()
        End If
    End Sub

    Private Sub pbEliminarpresupuestoventa_Click(sender As Object, e As EventArgs) Handles pbEliminarPresupuestoVenta.Click
        If TextBox1.Text = "" Then
            EliminarPresupuestoVenta()
        End If

    End Sub

    ''' <summary>
    ''' Loads the clicked detail row for editing. The row's first column is copied into Linea before
    ''' CargarLinea runs, so the helper can tell which line to load. Clicks are ignored while
    ''' cmdGrabar is disabled.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim mne As DataGrid
            mne = CType(sender, DataGrid)
            ' A click that hits no row gives Row -1, and the Item lookup then throws. The empty
            ' Catch ignores that, and Finally still places focus.
            Dim myObjHit As DataGrid.HitTestInfo = mne.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myObjHit.Row, 0)
            dgDetalle.Select(myObjHit.Row)
            Call CargarLinea()
        Catch ex As Exception
        Finally
            ' When TextBox9 is read-only and already filled after loading, focus skips to
            ' TxtMoneda3; otherwise product entry resumes in TextBox9.
            If TextBox9.ReadOnly And TextBox9.Text.Length > 0 Then
                TxtMoneda3.Focus()
            Else
                TextBox9.Focus()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same row-loading pattern for the installment grid, storing the first column in
    ''' Linea_2 for CargarLinea2. Errors are dropped silently and focus is not moved.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim mne As DataGrid
            mne = CType(sender, DataGrid)
            Dim myObjHit As DataGrid.HitTestInfo = mne.HitTest(e.X, e.Y)
            Linea_2 = Me.DgCuotas.Item(myObjHit.Row, 0)
            DgCuotas.Select(myObjHit.Row)
            Call CargarLinea2()
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Quote-grid version of the pattern, storing Linea_8. Unlike the other two grids, it does not
    ''' check cmdGrabar, and it shows any exception text to the user.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPresupuestoVenta.MouseUp
        Try
            Dim mne As DataGrid
            mne = CType(sender, DataGrid)
            Dim myObjHit As DataGrid.HitTestInfo = mne.HitTest(e.X, e.Y)
            Linea_8 = dgPresupuestoVenta.Item(myObjHit.Row, 0)
            dgPresupuestoVenta.Select(myObjHit.Row)
            Call CargarLineaPresupuestoVenta()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Each pair of picture boxes swaps visibility to show a hover image. Moving over the first box
    ''' hides it and shows the second, and leaving the second restores the first.
    ''' </summary>
    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(sender As Object, e As EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(sender As Object, e As MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub

    Private Sub VolcarEnvase2_MouseLeave(sender As Object, e As EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(sender As Object, e As MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(sender As Object, e As EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub

    ''' <summary>
    ''' pbActualizarPresupuestoVenta is both the hover image and the Click target, so the click only
    ''' lands while the hover state is showing. The delete pair below works the same way.
    ''' </summary>
    Private Sub PbActualizarPresupuestoVenta1_MouseMove(sender As Object, e As MouseEventArgs) Handles PbActualizarPresupuestoVenta1.MouseMove
        PbActualizarPresupuestoVenta1.Visible = False
        pbActualizarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbActualizarPresupuestoVenta_MouseLeave(sender As Object, e As EventArgs) Handles pbActualizarPresupuestoVenta.MouseLeave
        PbActualizarPresupuestoVenta1.Visible = True
        pbActualizarPresupuestoVenta.Visible = False
    End Sub

    Private Sub PbEliminarPresupuestoVenta1_MouseMove(sender As Object, e As MouseEventArgs) Handles PbEliminarPresupuestoVenta1.MouseMove
        PbEliminarPresupuestoVenta1.Visible = False
        pbEliminarPresupuestoVenta.Visible = True
    End Sub

    Private Sub PbEliminarPresupuestoVenta_MouseLeave(sender As Object, e As EventArgs) Handles pbEliminarPresupuestoVenta.MouseLeave
        PbEliminarPresupuestoVenta1.Visible = True
        pbEliminarPresupuestoVenta.Visible = False
    End Sub

    ''' <summary>
    ''' Rebinds the installment grid to detCobranza. With rows, the count and first due date are
    ''' copied back into the inputs, totals are recomputed and the last row becomes current. Without
    ''' rows and with TextBox1 blank, it proposes Fecha1 plus frecuencia days as the first due date:
    ''' frecuencia 30 gives a date 30 days after the invoice date. It also proposes cantidadcuotas
    ''' installments. With TextBox1 filled, both inputs are cleared instead.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Dim d As DataGridCell
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count > 0 Then
                ' Changing NumericUpDown1.Value raises ValueChanged, which can call GeneraCuotas.
                ' That handler exits early when TextBox1 is filled or TxtMoneda12 is empty.
                NumericUpDown1.Value = detCobranza.Rows.Count
                TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                Call MakeTotalesCobranza()
                DgCuotas.DataSource = detCobranza
                ' Targeting the last index, for example row 2 of 3 rows, makes the newest cuota
                ' current.
                Dim fila As Integer = detCobranza.Rows.Count - 1
                d = New DataGridCell(fila, CInt(0))
                DgCuotas.CurrentCell = d
            Else
                If TextBox1.Text = "" Then
                    ' The due date is written before the count, so a ValueChanged raised by the
                    ' count finds a date in TextBox22 to validate.
                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                    NumericUpDown1.Value = cantidadcuotas
                Else
                    NumericUpDown1.Value = 0
                    TextBox22.ResetText()

                End If
                ' Clearing TableStyles drops the column layouts left over from an earlier binding.
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
            ' Cancel and due-date editing are offered only while TextBox1 is blank; otherwise the
            ' user can only accept.
            If TextBox1.Text = "" Then
                btCancelar.Enabled = True
                TextBox22.Focus()
            Else

                btCancelar.Enabled = False
                btAceptar.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Quote-grid counterpart of MostrarDataGrid. It binds dtPresupuestoVenta and makes the last
    ''' row current, or clears styles and source when the table is empty. TextBox1 then decides
    ''' between resuming entry in TextBox8 and allowing only acceptance.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()

        Dim d As DataGridCell
        dgPresupuestoVenta.DataSource = Nothing

        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim fila As Integer = dtPresupuestoVenta.Rows.Count - 1
            d = New DataGridCell(fila, CInt(0))
            dgPresupuestoVenta.CurrentCell = d
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing

        End If

        If TextBox1.Text = "" Then
            cmdCancelarPresupuesto.Enabled = True
            TextBox8.Focus()
        Else
            cmdCancelarPresupuesto.Enabled = False
            cmdAceptarPresupuesto.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Regenerates installments when the count changes. It is skipped when TextBox1 is filled or
    ''' TxtMoneda12 is empty. Otherwise TextBox22 must hold a valid date. Only a date strictly
    ''' earlier than Fecha1 is rejected, so a due date equal to the invoice date reaches
    ''' GeneraCuotas.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then
            Exit Sub
        End If

        If TextBox22.Text = "" Or Not IsDate(TextBox22.Text) Then
            Call Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Call Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        GeneraCuotas()

    End Sub

    ''' <summary>
    ''' Keys outside cadena become 0 and are swallowed. cadena admits letters (including accented
    ''' and ñ), digits, '/', '&amp;', '#', '@', backspace (8), Enter (13), space and '*'. Enter
    ''' moves on to TextBox3, and '*' opens the branch lookup only while the box is editable.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim cadena
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 And Not TextBox17.ReadOnly Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ' A returned key of "0" means nothing was chosen, and the box keeps its values.
            ' Otherwise Tag gets the numeric key, Text the visible number and Label31 the
            ' description.
            If Not Campo_clave_tablas = "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox3 has no character filter, so tecla is 0 only for a null character. Enter moves to
    ''' TextBox2, and '*' looks up the voucher type.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' on the date control shows Fecha1.Mensaje in WinPopup1 instead of being typed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            Call Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The filter uses Principal.StringCadena_RUC, so the '+' and '*' branches below run only if
    ''' those characters belong to that set.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena_RUC, Chr(tecla)) = 0 Then
            tecla = 0
        End If

        If tecla = 13 Then
            TextBox7.Focus()
        End If

        ' '+' opens CargarCliente. When the box is empty or Tag is 22, a prompt to enter the new
        ' client's data is shown first. Resetting tecla to 0 keeps the '+' out of the text.
        If tecla = 43 And Not TextBox2.ReadOnly Then
            If TextBox2.Text = "" Or TextBox2.Tag = 22 Then
                Call Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                CargarCliente()
            Else
                CargarCliente()
            End If
            tecla = 0
        End If

        ' '*' searches clients by name, with RUC and cédula columns shown. If nothing is chosen,
        ' Tag and the name label are cleared. Otherwise the client number and name are re-read
        ' through Descripcion_Tabla by key and company.
        If tecla = 42 And Not TextBox2.ReadOnly Then
            Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", " CODEMPRESA =", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "100")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                Label19.Text = ""
            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                Label19.Text = Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, Principal.EmpCodigo)
                Dim str_email As String = ""
                ' The email is looked up by the client number just placed in TextBox2. An empty
                ' result or "0" shows the no-email message.
                str_email = Descripcion_Tabla("ISNULL(RTRIM(EMAIL),'')", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo)
                If str_email = "" Or str_email = "0" Then
                    Label54.Text = "No posee CORREO"
                Else
                    Label54.Text = "EMAIL: " & str_email
                End If

            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Vendor lookup fills Tag, Text and Label29. Enter continues to product entry in TextBox9.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas = "0" Then
            Else
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Currency lookup fills only Tag and Text. Enter starts the chain TxtMoneda1 → TxtMoneda17 →
    ''' TextBox9.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas = "0" Then
            Else
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda17.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox9.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 42 And Not TextBox9.ReadOnly Then
            ' The search covers only active products of the company. Its price column is the
            ' highest PRECIOVENTA times the IVA COHEFICIENTE, formatted by STR with no decimals,
            ' or '0' when the product has no price. For example, a top price of 1000 with a
            ' coefficient of 1.1 shows "1100".
            Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO), '0')))", "Precio", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        ' Enter on an empty box ends detail entry. It clears the partial line, then focuses Cancel
        ' if no detail rows exist, or runs VerificaContadoCredito otherwise. With a code present,
        ' TxtMoneda33 is filled through TextoSQL(0) when empty, before moving on to TxtMoneda3.
        If tecla = 13 Then
            If TextBox9.Text = "" Then
                Call limpiarDetalle()
                If detVentas.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    VerificaContadoCredito()
                End If
            Else
                If TxtMoneda33.Text = "" Then
                    TxtMoneda33.TextoSQL(0)
                End If
                TxtMoneda3.Focus()
            End If
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On Enter, existeEnvase receives Linea, the product key, the detail row count and dtEnvase.
    ''' When it returns True, the line is added at once and entry returns to TextBox9; otherwise
    ''' entry continues in TxtMoneda4.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            If existeEnvase(Me.Linea, TextBox9.Tag, detVentas.Rows.Count, dtEnvase) Then
                Call agregarDetalle()
                TextBox9.Focus()
            Else
                TxtMoneda4.Focus()
            End If
        End If


        ' '+' calls MostrarEnvase directly when TxtMoneda33 holds a positive value; AndAlso keeps
        ' empty text from being converted to a number. Otherwise the PESABLE flag decides. A
        ' 12-character code requires PESABLE 0, and any other length requires PESABLE 1, so a
        ' 12-character code of a product with PESABLE 1 does nothing. Before the display, Tag is
        ' reloaded with the active product's CODPRODUCTO.
        If tecla = 43 Then
            If TxtMoneda33.Text <> "" AndAlso TxtMoneda33.Text > 0 Then
                Call MostrarEnvase()
            Else
                Dim valor As Integer
                If TextBox9.Text.Length = 12 Then
                    valor = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                    If valor = 0 Then
                        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                        MostrarEnvase()
                    End If
                Else
                    valor = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                    If valor = 1 Then
                        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                        MostrarEnvase()
                    End If
                End If

            End If
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On Enter, a read-only TxtMoneda4 recalculates the line only when TxtMoneda33 is empty or
    ''' zero; OrElse avoids converting empty text. It then moves focus to txtFocus marked "linea".
    ''' An editable TxtMoneda4 continues to TxtMoneda5.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            If TxtMoneda4.ReadOnly Then
                If TxtMoneda33.Text = "" OrElse TxtMoneda33.Text = 0 Then
                    Call recalcularDetalle()
                End If
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter here also ends the line through the "linea" marker on txtFocus; this handler itself
    ''' adds nothing to the detail.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Installment entry loops TxtMoneda16 → TextBox25 → TxtMoneda13 → textfocus2. There the
    ''' "linea" marker adds the cuota and returns focus to TxtMoneda16.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox25.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from TxtMoneda10 to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda11.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda13.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The installment header chain runs due date → count (NumericUpDown1) → btAceptar.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            NumericUpDown1.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
            btAceptar.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Int16
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keys outside StringCadena are swallowed. Enter on an empty box goes to accepting the quote,
    ''' and otherwise to TextBox5. If '*' returns no selection, both Tag and Text are cleared.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Int16
        Dim cadena
        tecla = Asc(e.KeyChar)

        cadena = StringCadena

        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If

        If tecla = 13 Then
            If TextBox8.Text = "" Then
                cmdAceptarPresupuesto.Focus()
            Else
                TextBox5.Focus()
            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace
