' Loads, edits and navigates the line items of a sales document on this form, and wires its
' buttons and keyboard handling. CargarDetalle reads the detail rows for the number in TextBox1
' and stages each one in the same entry controls used for manual entry. It calls MakeDataSet while
' a row is staged and clears the controls afterwards, so the detVentas table grows one row per
' reader row. The two delete routines remove a row from detVentas, renumber the Lin column,
' recompute totals and rebind dgDetalle, using the same empty and non-empty binding steps as the
' loader. Option Compare Text makes string comparisons here, such as the InStr check on typed
' keys, ignore letter case.
Option Compare Text

Imports Funcion
Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clears the entry controls before anything else, so leftover values from a half-typed line
    ''' cannot leak into the first loaded row. Each loop pass fills the controls from the current
    ''' reader row, calls MakeDataSet while they hold that row, and then clears them again.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New System.Data.DataSet
        ' Val reads only the leading number, so "12abc" loads document 12 and non-numeric text
        ' loads document 0.
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                ' The quantity is read back from the control after TextoSQL has formatted it, so
                ' the Decimal is whatever the control shows, not the raw column value.
                Dim dCantidad As Decimal = TxtMoneda3.Text
                Dim dprecio As Decimal
                ' These two form-level fields are overwritten on every pass, so after the loop
                ' they hold the values of the last detail row read.
                precionetociva = sentFuncion.Ajuste(dr("PRECIONETOIVA"), 2)
                preciobrutosiva = dr("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                dprecio = TxtMoneda4.Text
                ' The line amount goes to exactly one of two columns depending on the IVA column.
                ' For example, price 100, quantity 3 and IVA 10 put 300 in TxtMoneda6 and 0 in
                ' TxtMoneda5, while IVA 0 gives the reverse.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(dprecio * dCantidad)
                Else
                    TxtMoneda5.TextoSQL(dprecio * dCantidad)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                ' Reformats the control's own current text; no reader column feeds it.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))

                TxtMoneda30.TextoSQL(dr("costopromedio"))


                ' Runs after all of the row's fields are staged and before MakeDataSet, so
                ' anything these calls set is already in place when the row is added.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While

        Finally
            ' The reader is closed and the grid is restyled and rebound even when reading throws.
            ' With no Catch on the outer Try, that exception still propagates after this block
            ' finishes.
            dr.Close()
            MakeDataStyleConColor()
            Try
                ' A non-empty table is bound and the cursor is put on the last row; with 4 rows
                ' the current cell becomes (3, 0). An empty table has its styles removed and is
                ' unbound instead. Binding errors are only shown in a message box.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim L As Integer = detVentas.Rows.Count - 1
                    Dim c As DataGridCell = New DataGridCell(L, 0)
                    dgDetalle.CurrentCell = c
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try
        End Try
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' UsuarioVenta is reset first so a refused attempt cannot leave an earlier user in place.
    ''' Voiding needs two passes. The access dialog must set its Tag to True, and then the user it
    ''' returns in TextBox1.Tag must hold the "Ventas" menu permission for the current company and
    ''' system. Only then is that user recorded and Anular called. Using disposes the dialog on
    ''' every path.
    ''' </summary>
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        UsuarioVenta = 0
        Using dlg As New AccesoAutorizado()
        dlg.ShowDialog()
        If dlg.Tag = True Then

            Principal.ModuloCodigo = "Ventas"
            If sentFuncion.Entrar_OpciondeMenu(dlg.TextBox1.Tag, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) = False Then
                MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Else
                UsuarioVenta = dlg.TextBox1.Tag
                Anular()
            End If

        Else
            MsgBox("Acceso Denegado... Usted no puede grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        End If
        End Using
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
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

    ''' <summary>
    ''' Puts the keyword "linea" in txtFocus and focuses it, the same step Enter triggers in
    ''' TxtMoneda4 and TxtMoneda6.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' After the product search, focus returns to the code field so the user can continue the
        ' line from there.
        BuscarProductos()
        TextBox9.Focus()
    End Sub


    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frmMsg.ShowDialog()
            If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim x As Integer
                Dim myDataSet As New System.Data.DataSet
                x = Linea - 1
                Linea = 0
                Try
                    detVentas.Rows(x).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' Rewrites Lin from each row's position, so the remaining rows read 1, 2, 3 and so
                ' on after a removal.
                Dim L As Integer = detVentas.Rows.Count - 1
                For x = 0 To L
                    detVentas.Rows(x).Item("Lin") = x + 1
                Next
                EstadoDetalle = 0

                MakeTotales()
                ' The header groups and the client box become editable again only once the last
                ' line has been removed.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox2.ReadOnly = False
                End If

            Else
                ' Declining clears the grid selection and sends the user back to the product code
                ' field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            frmMsg.Dispose()


        End If
        ' This rebinding runs whether or not anything was deleted, so the grid always reflects
        ' detVentas when the method returns.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim L As Integer = detVentas.Rows.Count - 1
            Dim c As DataGridCell = New DataGridCell(L, 0)
            dgDetalle.CurrentCell = c
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Asks for no confirmation and ignores which line was chosen. Once Linea is non-zero, it is
    ''' replaced with the row count, so with 5 rows the row at index 4, the last one, is deleted.
    ''' </summary>
    Private Sub EliminarDetalle2()
        If Linea <> 0 Then

            Linea = detVentas.Rows.Count
            Dim x As Integer
            Dim myDataSet As New System.Data.DataSet
            x = Linea - 1
            Linea = 0
            Try
                detVentas.Rows(x).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try
            Dim L As Integer = detVentas.Rows.Count - 1
            For x = 0 To L
                detVentas.Rows(x).Item("Lin") = x + 1
            Next
            EstadoDetalle = 0

            MakeTotales()
            If detVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                TextBox2.ReadOnly = False
            End If
            limpiarDetalle()


        End If
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim L As Integer = detVentas.Rows.Count - 1
            Dim c As DataGridCell = New DataGridCell(L, 0)
            dgDetalle.CurrentCell = c
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Each icon has a twin that is swapped in on hover and swapped back on leave. Click handlers
    ''' are attached to the hover twins, since those are the ones under the pointer.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' The six line-entry fields all report focus gained (True) and focus lost (False) to
    ''' MoverLinea through these handlers.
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
        ' Sends the command text "agregarNuevoDetalle()" through txtFocus instead of calling a
        ' method directly.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Any character not found in Principal.StringCadena is turned into 0 and swallowed. Enter
    ''' moves on to TextBox26. Asterisk opens the client lookup only while the box is editable; a
    ''' returned key of "0" clears the client, and any other key fills the tag, number and name.
    ''' Plus validates the typed client number and loads that client when a non-zero code comes
    ''' back. Because the filter runs first, plus works only if it appears in StringCadena.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox26.Focus()
            End If
            If keyascii = 42 Then
                If TextBox2.ReadOnly = False Then
                    Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", _
                           "NUMCEDULA", "Cedula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
                    If Campo_clave_tablas = "0" Then
                        TextBox2.Tag = 0
                        TextBox2.Text = ""
                        Label19.Text = ""
                    Else
                        TextBox2.Tag = Campo_clave_tablas
                        TextBox2.Text = Campo_numero_tablas
                        Label19.Text = Campo_descripcion_tablas
                    End If
                End If

                e.Handled = True
            End If
        End If
        If keyascii = 43 Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, Principal.EmpCodigo, True)
            If TextBox2.Tag <> 0 Then
                CargarCliente(1)
                keyascii = 0
            End If
        End If
        ' A key code reduced to 0 by any branch above is suppressed here.
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Asterisk opens the document-type lookup, and the fields change only when a non-zero key
    ''' comes back. Enter moves through the header in the order TextBox3, TextBox4, TextBox5,
    ''' TextBox2.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox4.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", _
                   "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii <> 8 And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If

        If keyascii = 13 Then
            TextBox5.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        ' Inserts "/" before the typed character at lengths 2 and 5, before a digit only. After
        ' "12", typing "3" gives "12/3", and after "12/34", typing "5" gives "12/34/5".
        If keyascii >= 48 And keyascii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If keyascii = 13 Then
            TextBox2.Focus()

        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The two exchange-rate fields chain with Enter from TxtMoneda1 to TxtMoneda2 and then on to
    ''' the client box.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Asterisk opens the product search only while cmdGrabar is enabled and is always swallowed.
    ''' Enter on an empty code keeps focus here; otherwise it moves to the quantity field.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 42 Then
            If cmdGrabar.Enabled = True Then BuscarProductos()

            e.Handled = True
        End If

        If keyascii = 13 Then
            If TextBox9.Text = "" Then
                TextBox9.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If

        If keyascii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Arrow keys move through the line fields in a ring: Up goes to TextBox30 from here, and Down
    ''' steps through TextBox9, TxtMoneda3, TxtMoneda4, TxtMoneda5 and TxtMoneda6, then back to
    ''' TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda4.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the price commits the line through the "linea" keyword. This skips TxtMoneda5 and
    ''' TxtMoneda6, which CargarDetalle fills from the computed amount.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the first amount field only moves to the second; committing the line is left to
    ''' TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TxtMoneda6.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Down from the last amount field wraps round to the product code, which closes the arrow-key
    ''' ring.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

End Class
End Namespace
