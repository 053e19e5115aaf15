' Handles the sale form's buttons, grid clicks, hover image swaps and keyboard navigation, binding
' its data tables to grids and moving focus from field to field. Keys are read as character codes:
' Enter (13) moves along a fixed chain of fields, and the asterisk (42) opens a lookup whose
' choice comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. The instalment panel (Panel1, DgCuotas over detCobranza) and
' the budget panel (Panel4, dgPresupuestoVenta over dtPresupuestoVenta) are closed by calling
' HabilitarPaneles to re-enable the rest of the form. An empty TextBox1 gates editing: when it
' holds text, several handlers below skip their changes and only show data or move focus.
Imports System.Data.SqlClient
Imports System.Data
Imports Stock.Funcion
Imports System.Drawing.Image
Imports System.Security.Cryptography
Imports BD
Imports WinPopup


Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Closes the instalment panel. If instalments exist the user must confirm deleting them;
    ''' declining keeps the panel open with focus on the due-date box, while confirming clears the
    ''' date, payment data and detail lines. Both closing paths reselect RadioButton1 and end with
    ''' focus on the product code box.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                ' Only the confirmed-deletion path resets the instalment detail state to Ingreso;
                ' closing an empty panel leaves the state as it was.
                EstadoDetalle2 = SENTECIA.Ingreso
            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            Panel1.Visible = False
            HabilitarPaneles()
        End If

        TextBox9.Focus()

    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Runs a deferred step chosen by a marker string that a key handler writes before focusing
    ''' this box. With "linea" it adds an instalment and rewrites the marker, so the second If below
    ''' matches in this same call, runs agregarcuotas and returns focus to TxtMoneda16 for the next
    ''' instalment.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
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
    ''' Keeps focus off the grid while it scrolls: back to the product code while saving is
    ''' possible, otherwise to the New button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub


    Private Sub GroupBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Click

    End Sub

    ''' <summary>
    ''' Disables the other panels, shows the budget panel and starts a new budget entry.
    ''' </summary>
    Private Sub CargarPresupuestoVenta_Click(sender As Object, e As EventArgs)
        DeshabilitarPaneles()
        Panel4.Visible = True
        AgregarNuevoPresupuesto()

    End Sub

    ''' <summary>
    ''' Closes the budget panel keeping its rows; focus goes to product entry when TextBox1 is
    ''' empty, otherwise to New.
    ''' </summary>
    Private Sub cmdAceptarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdAceptarPresupuesto.Click
        HabilitarPaneles()
        Panel4.Visible = False

        If TextBox1.Text = "" Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors btCancelar for the budget panel: existing rows need confirmation before
    ''' LimpiarPresupuestoVenta clears them, and declining keeps the panel open with focus on
    ''' TextBox8.
    ''' </summary>
    Private Sub cmdCancelarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles cmdCancelarPresupuesto.Click
        If dtPresupuestoVenta.Rows.Count > 0 Then
            If MsgBox("¿Desea eliminar el detalle de Presupuesto de Venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                LimpiarPresupuestoVenta()

                HabilitarPaneles()
                Panel4.Visible = False
            Else
                TextBox8.Focus()
                Exit Sub
            End If
        Else
            HabilitarPaneles()
            Panel4.Visible = False
        End If

        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Budget lines are saved only while TextBox1 is empty; otherwise the click does nothing.
    ''' </summary>
    Private Sub pbActualizarPresupuestoVenta_Click(sender As Object, e As EventArgs) Handles pbActualizarPresupuestoVenta.Click
        If TextBox1.Text = "" Then
            AgregarPresupuestoVenta()
        End If
    End Sub

    ''' <summary>
    ''' Budget lines are removed only while TextBox1 is empty; otherwise the click does nothing.
    ''' </summary>
    Private Sub pbEliminarpresupuestoventa_Click(sender As Object, e As EventArgs) Handles pbEliminarPresupuestoVenta.Click
        If TextBox1.Text = "" Then
            EliminarPresupuestoVenta()
        End If
    End Sub


    ''' <summary>
    ''' Loads the clicked sale line into the entry fields. The hit test maps the pointer to a row,
    ''' and column 0 of that row holds the line number stored in Linea for CargarLinea. Any
    ''' exception, for example from a click that hits no row, is ignored, and Finally still moves
    ''' focus: to TxtMoneda3 when a read-only product code is filled in, otherwise to the code box.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While Grabar is disabled, grid clicks only send focus to New.
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try

            Dim El_GRID As DataGrid = DirectCast(sender, DataGrid)
            Dim MIHITTEST As DataGrid.HitTestInfo = El_GRID.HitTest(e.X, e.Y)

            Me.Linea = dgDetalle.Item(MIHITTEST.Row, 0)
            dgDetalle.Select(MIHITTEST.Row)
            CargarLinea()
        Catch
        Finally
            If TextBox9.ReadOnly = True And TextBox9.Text.Length > 0 Then
                TxtMoneda3.Focus()
            Else

                TextBox9.Focus()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the instalment grid: the clicked row's first column goes to Linea_2 and
    ''' CargarLinea2 loads it; errors are ignored and focus is not moved.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim El_GRID As DataGrid = DirectCast(sender, DataGrid)
            Dim MIHITTEST As DataGrid.HitTestInfo = El_GRID.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(MIHITTEST.Row, 0)
            DgCuotas.Select(MIHITTEST.Row)
            CargarLinea2()
        Catch
        Finally
        End Try


    End Sub


    ''' <summary>
    ''' Same pattern for the budget grid, but with no check on Grabar, and any exception is shown in
    ''' a message box.
    ''' </summary>
    Private Sub dgPresupuestoVenta_MouseUp(sender As Object, e As MouseEventArgs) Handles dgPresupuestoVenta.MouseUp
        Try
            Dim El_GRID As DataGrid = DirectCast(sender, DataGrid)
            Dim MIHITTEST As DataGrid.HitTestInfo = El_GRID.HitTest(e.X, e.Y)
            Linea_8 = dgPresupuestoVenta.Item(MIHITTEST.Row, 0)
            dgPresupuestoVenta.Select(MIHITTEST.Row)
            CargarLineaPresupuestoVenta()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub



    ''' <summary>
    ''' Hover effect: each action is a pair of controls, and moving over the idle one swaps in its
    ''' twin, which swaps back on MouseLeave. For the budget pairs, the click handlers above are
    ''' attached to the twin that becomes visible on hover.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub VolcarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VolcarEnvase1.MouseMove
        VolcarEnvase1.Visible = False
        VolcarEnvase2.Visible = True
    End Sub

    Private Sub VolcarEnvase2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.MouseLeave
        VolcarEnvase1.Visible = True
        VolcarEnvase2.Visible = False
    End Sub

    Private Sub BorrarEnvase1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorrarEnvase1.MouseMove
        BorrarEnvase1.Visible = False
        BorrarEnvase2.Visible = True
    End Sub

    Private Sub BorrarEnvase2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.MouseLeave
        BorrarEnvase1.Visible = True
        BorrarEnvase2.Visible = False
    End Sub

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


#Region "DataGrid"
    ''' <summary>
    ''' Rebinds the instalment grid to detCobranza and syncs the count and first due date with it.
    ''' With rows, the spinner shows their count, TextBox22 the first row's VENCIMIENTO, totals are
    ''' recomputed and the last row becomes current. With none, an editable sale proposes
    ''' cantidadcuotas instalments and a due date frecuencia days after the invoice date; otherwise
    ''' the count is zero and the date empty. Any exception is shown in a message box.
    ''' </summary>
    Private Sub MostrarDataGrid()

        Try

            DgCuotas.DataSource = Nothing


            If detCobranza.Rows.Count > 0 Then
                ' Setting Value raises ValueChanged when the number changes, which can run
                ' GeneraCuotas through NumericUpDown1_ValueChanged; the due date is written only
                ' on the next line, so that handler sees the date already in TextBox22. A count
                ' outside the spinner's range throws and ends in the Catch.
                NumericUpDown1.Value = detCobranza.Rows.Count
                TextBox22.Text = detCobranza.Rows(0)("VENCIMIENTO")


                MakeTotalesCobranza()


                DgCuotas.DataSource = detCobranza

                ' With 3 instalments CurrRow is 2, so the current cell becomes the last row, first
                ' column.
                Dim CurrRow = detCobranza.Rows.Count - 1
                Dim cell As New DataGridCell(CurrRow, 0)
                DgCuotas.CurrentCell = cell
            Else
                If TextBox1.Text = "" Then
                    NumericUpDown1.Value = cantidadcuotas
                    ' With frecuencia 30 and an invoice dated the 1st of a 31-day month, the
                    ' proposed due date is the 31st; the Date is turned into text in the current
                    ' culture's format.
                    TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                Else
                    NumericUpDown1.Value = 0
                    TextBox22.ResetText()
                End If


                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If

            ' Cancel is enabled only when TextBox1 is empty; otherwise focus goes to Accept, as
            ' the instalments are only shown.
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
    ''' Same binding rule for the budget grid: bind and select the last row when dtPresupuestoVenta
    ''' has rows, unbind and drop table styles when it is empty, then enable cancel and focus
    ''' TextBox8 only when TextBox1 is empty.
    ''' </summary>
    Private Sub MostrarDataGridPresupuesto()
        dgPresupuestoVenta.DataSource = Nothing


        If dtPresupuestoVenta.Rows.Count = 0 Then
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing

        Else
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta

            Dim CurrRow = dtPresupuestoVenta.Rows.Count - 1
            Dim cell As New DataGridCell(CurrRow, 0)
            dgPresupuestoVenta.CurrentCell = cell
        End If
        If TextBox1.Text = "" Then
            cmdCancelarPresupuesto.Enabled = True
            TextBox8.Focus()
        Else
            cmdCancelarPresupuesto.Enabled = False

            cmdAceptarPresupuesto.Focus()
        End If

    End Sub
#End Region


#Region "Focus"

    ''' <summary>
    ''' Regenerates the instalments when the count changes, but only with TextBox1 empty and
    ''' TxtMoneda12 filled, and only once TextBox22 holds a valid date not earlier than the invoice
    ''' date. Each rejected case shows a popup and returns focus to the date without generating
    ''' anything.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If TextBox1.Text <> "" Or TxtMoneda12.Text = "" Then Exit Sub
        If TextBox22.Text = "" Or Not IsDate(TextBox22.Text) Then
            Mensaje("Ingrese la Fecha de Vencimiento", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        ' A due date equal to the invoice date passes; only a strictly earlier date is rejected.
        If CDate(TextBox22.Text) < Fecha1.FechaDate Then
            Mensaje("La Fecha de Vencimiento debe ser mayor a la Fecha de la Factura", WinPopup1)
            TextBox22.Focus()
            Exit Sub
        End If
        GeneraCuotas()

    End Sub

    ''' <summary>
    ''' Branch box. Only letters (including ñ and accented vowels), digits, the symbols / &amp; # @,
    ''' backspace, Enter, space and the asterisk are accepted; any other key is set to code 0 and
    ''' swallowed at the end.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        Dim Cadena As Object = ("abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) + Chr(13) + " " & "*")
        If InStr(Cadena, Chr(codigo_tecla)) = 0 Then codigo_tecla = 0
        If codigo_tecla = 13 Then
            TextBox3.Focus()
        End If


        ' The asterisk opens the branch lookup. A key of "0" means nothing was chosen and the box
        ' keeps its value; otherwise the key goes to Tag, the visible number to Text and the
        ' description to the label.
        If codigo_tecla = 42 And TextBox17.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, 100)
            If Campo_clave_tablas <> "0" Then

                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            ' Marks the asterisk as handled so it is not typed into the box.
            e.Handled = True
        End If


        ' Swallows keys rejected by the filter above.
        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Voucher type box: Enter jumps to the client box and the asterisk fills the box from the
    ''' voucher type lookup. With no character filter here, codigo_tecla is 0 only for a NUL key.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TextBox2.Focus()
        End If

        If codigo_tecla = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, 100)
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If


        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The asterisk shows the date control's own Mensaje text in the popup instead of opening a
    ''' lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TextBox2.Focus()
        End If

        If codigo_tecla = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If


        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Client box. Characters missing from Principal.StringCadena_RUC are dropped. Enter moves to
    ''' the seller, plus (43) opens the client form and is then swallowed, and the asterisk searches
    ''' clients.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena_RUC, Chr(codigo_tecla)) = 0 Then
            codigo_tecla = 0
        Else
            If codigo_tecla = 13 Then
                TextBox7.Focus()

            End If

            If codigo_tecla = 43 And TextBox2.ReadOnly = False Then
                ' A tag of 22 or an empty box shows the new-client prompt first; both branches
                ' then open the same form.
                If TextBox2.Tag = 22 Or TextBox2.Text = "" Then
                    Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                    CargarCliente()
                Else
                    CargarCliente()
                End If
                ' Zeroing the code makes the final check swallow the plus sign.
                codigo_tecla = 0
            End If

            If codigo_tecla = 42 And TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", " CODEMPRESA =", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", 100)

                ' A zero key clears the client. Otherwise the number and full name are read from
                ' CLIENTES by code, and the email by the number just written to the box; an empty
                ' email or one returned as "0" is shown as missing.
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Dim correocliente As String = ""
                    correocliente = sentFuncion.Descripcion_Tabla("ISNULL(RTRIM(EMAIL),'')", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If correocliente = "" Or correocliente = "0" Then
                        Label55.Text = "No posee CORREO"
                    Else
                        Label55.Text = "Email: " & correocliente.ToString
                    End If
                End If
                e.Handled = True
            End If
        End If

        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Seller box: Enter goes to product entry, and the asterisk fills the seller from its lookup
    ''' as the branch box does.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TextBox9.Focus()
        End If

        If codigo_tecla = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, 100)
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If


        If codigo_tecla = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter returns to product entry.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            TextBox9.Focus()
        End If


        If codigo_tecla = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Currency box: the lookup fills only Tag and Text, with no label. Enter continues to
    ''' TxtMoneda1 when it is enabled, otherwise straight to the client box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, 100)
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas

            End If
            e.Handled = True
        End If
        If codigo_tecla = 13 Then
            If TxtMoneda1.Enabled = True Then

                TxtMoneda1.Focus()
            Else
                TextBox2.Focus()
            End If


        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter chain TxtMoneda1 → TxtMoneda17 → product code.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TxtMoneda17.Focus()
        End If

        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            TextBox9.Focus()
        End If

        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Product code box, where line entry starts. The asterisk opens the product lookup; Enter on
    ''' an empty box ends line entry, while Enter with a code moves on to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 42 And TextBox9.ReadOnly = False Then

            ' A missing or zero client type is replaced by 2 before searching. Both branches then
            ' run the same query, whose price column is the highest PRECIOVENTA for that product
            ' and client type times the IVA coefficient, rounded to a whole number by STR, or '0'
            ' with no price row; a maximum of 1000 with coefficient 1.1 shows as 1100.
            If TextBox11.Text.Trim = "0" Or TextBox11.Text.Trim = "" Then
                TextBox11.Text = 2
                MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", _
                                   "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND CODTIPOCLIENTE = " & Val(TextBox11.Text.Trim) & "), '0')))", "Precio", _
                                   "", "", "", "", "", "", "", "", 0, 100)
            Else
                MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", _
                                   "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND CODTIPOCLIENTE = " & Val(TextBox11.Text.Trim) & "), '0')))", "Precio", _
                                   "", "", "", "", "", "", "", "", 0, 100)
            End If

            ' The product code goes to Tag and the barcode to Text.
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If

            e.Handled = True
        End If
        If codigo_tecla = 13 Then
            ' Enter on an empty code clears the entry fields. With no lines, focus goes to Cancel;
            ' otherwise VerificaContadoCredito runs and, with RadioButton1 checked, Cobro is
            ' enabled and the cash grid is shown, else Cobro is disabled and focus goes to Grabar.
            If TextBox9.Text = "" Then
                limpiarDetalle()
                If detVentas.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    VerificaContadoCredito()
                    If RadioButton1.Checked Then
                        cmdCobro.Enabled = True
                        If detVentas.Rows.Count = 0 Then
                            TextBox9.Focus()
                            Exit Sub
                        Else
                            MostrarDataGridCaja()
                        End If
                    Else
                        cmdCobro.Enabled = False
                        Me.cmdGrabar.Focus()
                    End If
                End If

            Else

                ' An empty TxtMoneda33 is initialised through TextoSQL(0) before moving on.
                If TxtMoneda33.Text = "" Then
                    TxtMoneda33.TextoSQL(0)
                End If

                TxtMoneda3.Focus()

            End If
        End If

        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            TxtMoneda3.Focus()

        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter completes the line at once when existeEnvase returns True for the current Linea,
    ''' product tag, line count and dtEnvase: agregarDetalle adds it and focus returns to the
    ''' product code. Otherwise TxtMoneda4 is next.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            If existeEnvase(Me.Linea, TextBox9.Tag, detVentas.Rows.Count, dtEnvase) Then

                agregarDetalle()
                TextBox9.Focus()
            Else
                TxtMoneda4.Focus()
            End If
        End If

        ' Plus opens MostrarEnvase. A positive TxtMoneda33 opens it directly; otherwise PESABLE
        ' read by barcode decides: a 12-character code opens it only for a product with PESABLE 0,
        ' any other length only for PESABLE 1. A 13-digit code of a product with PESABLE 0 opens
        ' nothing.
        If codigo_tecla = 43 Then
            ' AndAlso keeps the numeric comparison from running on empty text.
            If TxtMoneda33.Text <> "" AndAlso TxtMoneda33.Text > 0 Then

                MostrarEnvase()
            Else
                Dim Pesable As Integer
                If Me.TextBox9.Text.Length = 12 Then
                    Pesable = Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                    If Pesable = 0 Then
                        ' The active-product condition is appended to the company code as an extra
                        ' filter, and the product tag is refreshed before the panel opens.
                        TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & "AND PRODUCTOACTIVO = 1")

                        MostrarEnvase()
                    End If
                Else
                    Pesable = Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                    If Pesable = 1 Then
                        TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & "AND PRODUCTOACTIVO = 1")

                        MostrarEnvase()
                    End If
                End If

            End If
        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' With TxtMoneda4 read-only, Enter recomputes the line when TxtMoneda33 is empty or zero and
    ''' hands off to txtFocus with the "linea" marker, as TxtMoneda5 does; when editable, TxtMoneda5
    ''' comes next.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            If TxtMoneda4.ReadOnly Then
                ' OrElse keeps the empty text from being compared with a number.
                If TxtMoneda33.Text = "" OrElse TxtMoneda33.Text = 0 Then

                    recalcularDetalle()
                End If

                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If


        End If

        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Instalment entry chain TxtMoneda16 → TextBox25 → TxtMoneda13.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TextBox25.Focus()
        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter on the last instalment field triggers the deferred add in textfocus2_GotFocus, which
    ''' ends with focus back on TxtMoneda16, so instalments can be keyed in a loop.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from TxtMoneda10 to TxtMoneda11.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TxtMoneda11.Focus()
        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress

        Dim codigo_tecla As Short = Asc(e.KeyChar)
        If codigo_tecla = 13 Then
            TxtMoneda13.Focus()
        End If
        If codigo_tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Instalment header chain: due date → count → Accept.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            NumericUpDown1.Focus()
        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim codigo_tecla As Short = Asc(e.KeyChar)

        If codigo_tecla = 13 Then
            btAceptar.Focus()
        End If
        If codigo_tecla = 0 Then e.Handled = True
    End Sub
#End Region


End Class
End Namespace
