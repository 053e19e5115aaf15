' Handles the buttons, hover images, keyboard navigation and field validation of the sales quote
' form, and loads a saved quote's lines into the detail grid. CargarDetalle reads the stored
' lines, pushes each one through the line-entry fields and MakeDataSet, then binds dgDetalle to
' the detPresupuestoVentas table. Key handlers move focus on Enter and arrows and open lookups on
' asterisk, while the Validated handlers turn typed numbers into codes through sentFuncion and
' fill the description labels. cmdGrabar's Enabled state and its caption ("&Grabar" or
' "&GrabarMod.") act as the form's mode flags, and Linea holds the 1-based selected detail line.
' Several actions are started by writing a keyword such as "linea" into txtFocus and moving focus
' to it.
Imports MetroFramework
Imports Funcion._Funcion
Imports System.Data.SqlClient
Namespace stock
Partial Public Class PresupuestoVenta
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the detail grid for the quote whose key is in TextBox1. Each reader row is written
    ''' into the same line-entry controls a user would fill, then stored by MakeDataSet, so stored
    ''' lines pass through the same formatting and currency steps as typed ones.
    ''' </summary>
    Sub CargarDetalle()
        Call limpiarDetalle()
        myDataSet = New DataSet
        ' Val gives 0 for empty or non-numeric text, so a blank key still runs the query, using 0.
        dr = sentPresupuestoVenta.drDetalle(Val(TextBox1.Text))
        Call MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                Dim precio As Decimal
                Dim cantidad As Decimal
                ' Quantity and price are read back from the textboxes rather than from the reader,
                ' so the line amount uses whatever value the controls hold after TextoSQL.
                cantidad = CDec(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                precio = CDec(TxtMoneda4.Text)
                'Por la cotizacion precio del iva al subtotal

                If dr.Item("iva") > 0 Then
                    ' A positive iva puts the line amount in TxtMoneda6 and zeroes TxtMoneda5;
                    ' zero iva does the reverse. Example: precio 10, cantidad 3, iva 10 gives
                    ' TxtMoneda6 = 30 and TxtMoneda5 = 0.
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cantidad)
                Else
                    TxtMoneda5.TextoSQL(precio * cantidad)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda20.Text = 0
                TxtMoneda18.Text = dr.Item("costoultimo")
                TxtMoneda19.Text = dr.Item("IVA")
                TxtMoneda21.Text = dr.Item("DESCUENTO")
                TxtMoneda20.Text = dr.Item("COHEFICIENTE")
                ' Kept in a form-level field, not a control, so it is available to the routines
                ' called next.
                precioventalista = dr.Item("precioventalista")
                ' These run only after every field of the row is set and before MakeDataSet, so
                ' the stored row reflects their results.
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()
                Call MakeDataSet()
                ' Clears the entry fields so the next row starts empty and the form ends with
                ' blank line fields.
                Call limpiarDetalle()
            End While
        Finally
            ' The reader is closed even when a field conversion in the loop throws.
            dr.Close()
            Call MakeDataStyle()
            Try
                ' With rows present the grid selects the last line, e.g. 3 rows put the current
                ' cell at (2, 0); with none the styles and binding are removed so the grid shows
                ' nothing.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim a As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim myCurrentCell As DataGridCell = New DataGridCell(a, 0)
                    dgDetalle.CurrentCell = myCurrentCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Grid binding errors are shown in full but do not stop the form.
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons delegate straight to the form's record routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anular()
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
    ''' Has the same effect as pressing Enter in TxtMoneda4 or TxtMoneda6: "linea" is written to
    ''' txtFocus and focus is moved there.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub


    ''' <summary>
    ''' Focus returns to the barcode field after the product search.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom2.Click
        Call BuscarProductos()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the selected line after a Yes/No confirmation. Linea is 1-based and 0 means no line
    ''' is selected, in which case only the grid rebinding at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim frmMensaje As New frmMensaje
            frmMensaje.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = DialogResult.Yes Then
                Dim myDS As DataSet
                Dim registro As Integer
                myDS = New Data.DataSet
                ' Converts the 1-based line to a row index. Linea is reset first, so no line stays
                ' selected whatever the Delete does.
                registro = Linea - 1
                Linea = 0
                Try
                    detPresupuestoVentas.Rows(registro).Delete()
                Catch ex As Exception
                    ' A failed Delete only shows a message; renumbering and totals still run.
                    Mensaje("Seleccione una linea!")
                End Try
                For registro = 0 To detPresupuestoVentas.Rows.Count - 1
                    detPresupuestoVentas.Rows(registro)("Lin") = registro + 1
                Next
                EstadoDetalle = 0
                Call MakeTotales()
                ' With no lines left, the two header groups are unlocked again.
                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On No, the grid selection is dropped and the cursor goes back to the barcode
                ' field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            Call limpiarDetalle()
            frmMensaje.Dispose()
        End If
        ' Same grid binding rule as at the end of CargarDetalle: select the last row, or unbind
        ' when empty.
        If detPresupuestoVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim a As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim myCurrentCell As DataGridCell = New DataGridCell(a, 0)
            dgDetalle.CurrentCell = myCurrentCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Each image button is a pair: the "1" control shows at rest and the "2" control replaces it
    ''' under the pointer. Clicks are handled on the "2" controls because those are the visible ones
    ''' when clicked.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' Every line-entry field calls MoverLinea with True on entering and False on leaving.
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

    ''' <summary>
    ''' In modify mode with a line selected, a new line is refused until that line is updated.
    ''' Otherwise the keyword is written to txtFocus to start a new line.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Nuevo2.Click
        If cmdGrabar.Text = "&GrabarMod." And Linea <> 0 Then
            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
            Exit Sub
        End If
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Characters not found in StringCadena are dropped. Asterisk must be in that set to reach the
    ''' client lookup, because this filter runs first.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'INTRO 
                TextBox7.Focus()
            End If
            If KeyAscii = 42 Then 'ASTERISCO 
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "")
                ' The lookup leaves "0" in Campo_clave_tablas when nothing is chosen; otherwise
                ' the key goes to Tag, the client number to Text and the name to Label19.
                If Campo_clave_tablas = "0" Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label19.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Asterisk opens the voucher-type lookup; the number and description are then fetched again by
    ''' the chosen code.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then 'ASTERISCO 
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Header Enter order is TextBox3, TextBox4, TextBox5, TextBox2, TextBox7.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Digit keys insert a slash when the text has 2 or 5 characters, before the digit is
        ' added, building dd/mm/yyyy. For example, "12" plus "0" becomes "12/0".
        If KeyAscii >= 48 And KeyAscii <= 57 Then 'BACKSPACE 
            If (Me.TextBox5.Text.Length = 2 Or Me.TextBox5.Text.Length = 5) Then
                Me.TextBox5.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then 'INTRO 
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

    End Sub

    ''' <summary>
    ''' Enter moves from the first exchange-rate field to the second, then on to TextBox7.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TextBox7.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Asterisk is always swallowed, but the product search runs only while cmdGrabar is
        ' enabled.
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                Call BuscarProductos()
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then 'INTRO 
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Arrow keys step through the line fields: TextBox9, TxtMoneda3, TxtMoneda4, TxtMoneda5,
    ''' TxtMoneda6. Down from TxtMoneda6 wraps back to TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter on the price field commits the line through txtFocus, skipping TxtMoneda5 and
    ''' TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO 
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'INTRO            
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Runs only in new or modify mode. The client number is resolved to its code, and a code of 0
    ''' (unknown client) hands over to CargarCliente.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label19.Text = ""
                If TextBox2.Text <> "" Then
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    If TextBox2.Tag = 0 Then
                        CargarCliente()
                    Else
                        Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        ' The exempt label shows only when the client's CLIENTEEXENTO is exactly
                        ' 1.
                        If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 1 Then
                            Label22.Visible = True
                        Else
                            Label22.Visible = False
                        End If
                        TextBox7.Text = ""
                        Label29.Text = ""
                        ' The seller defaults from the client record. A client with no seller code
                        ' (0) gets a message and focus moves to the seller field. The seller name
                        ' is then looked up by number, not by code.
                        TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                        If TextBox7.Tag = 0 Then
                            Mensaje("Codigo no existe...Verifique!!!")
                            TextBox7.Focus()
                        Else
                            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        End If
                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                    TextBox2.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the voucher type and, if it is set, resets the currency to the default. It then reads
    ''' the numbering record for this type, machine, company and branch.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If TextBox3.Text <> "" Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                Call MonedaPredeterminadaDetalle()
                nomImpresora = ""
                If cmdGrabar.Text = "&Grabar" Then TextBox4.Text = ""
                Try
                    ' The outer Try catches a failing Ultimo call; the inner one closes the reader
                    ' even if a row cannot be read.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            If cmdGrabar.Text = "&Grabar" Then
                                ' In new mode the next number is the stored last plus one, e.g.
                                ' 150 gives 151. The printer name comes from the last row read.
                                numero = dr.Item("ultimo") + 1
                                TextBox4.Text = numero
                            End If
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try
                ' An empty number means no numbering row was found. In modify mode TextBox4 is not
                ' cleared, so this check only fails there if it was already empty.
                If TextBox4.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            Else
                Mensaje("No existe tipo de comprobante")
                TextBox3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' In new mode a typed number that already exists for the voucher type loads that quote. With
    ''' cmdGrabar disabled, the number works as a search that also requires a voucher type and
    ''' matches tipoPrecio.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim codigo As Long
        Dim codigoComp As Long
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    codigoComp = TextBox3.Tag
                    ' The company argument carries an extra AND condition, so the lookup is
                    ' limited to the selected voucher type.
                    codigo = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codigoComp & " ")
                    If codigo = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            ' A number already in use switches the form to that stored quote: its
                            ' key goes to TextBox1, then its header and lines are loaded.
                            TextBox1.Text = codigo
                            If cmdGrabar.Enabled Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            HabilitarBotones()
                            Call AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
                            Call CargarDetalle()
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                codigoComp = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                codigo = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codigoComp & " AND TIPOPRECIO = " & tipoPrecio & " ")
                ' TextBox1 receives the code even when it is 0, i.e. not found.
                TextBox1.Text = codigo
                If codigo = 0 Then
                    Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")
                Else
                    HabilitarBotones()
                    Call AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    Call CargarDetalle()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An unknown currency number clears the currency and both exchange-rate fields. A valid one
    ''' sets the label and recomputes decimals and rate.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If cmdGrabar.Enabled Then
            Dim codigo As Long
            Dim des As String
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                des = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label21.Text = des
                Call DecimalMoneda()
                Call DecimalCotizacion()
                Call MonedaCotizacion()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Binds the currency fields to the first row of the default-currency query, ordered by the
    ''' "PRIORIDAD" argument. Existing bindings are cleared first, since binding the same property
    ''' twice throws.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Dim myDS As DataSet
        Try
            myDS = New DataSet
            myDS = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", myDS, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", myDS, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", myDS, "Table.CODMONEDA"))
            ' codmoneda is read from the Tag after binding, so it holds the default currency's
            ' code.
            codmoneda = TextBox6.Tag
            Call DecimalCotizacion()
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
            ' On any failure the currency fields are left empty, with Tag 0.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

End Class
End Namespace
