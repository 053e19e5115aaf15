' Handles the buttons, detail lines and keyboard entry of a debit document form.
' CargarDetalle_Debitos reads a sale's stored lines one at a time into the line-entry controls,
' appends each to detVentas through MakeDataSet_Debitos and then binds the grid, while
' EliminarDetalle removes the selected line and renumbers the rest. Most header text boxes filter
' keys against an allowed set, move focus on Enter and open a lookup on '*' through
' Buscar_Tabla_Ultimo, whose chosen key comes back in Campo_clave_tablas. Across the form, a
' control's Tag holds the database key and its Text holds the visible number or description.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the detail grid for the sale number in TextBox1. Each stored line is replayed
    ''' through the same entry controls a user types into, then appended, so the values pass through
    ''' the controls' own formatting before reaching detVentas.
    ''' </summary>
    Sub CargarDetalle_Debitos()
        ' Starts from empty entry controls, so no value left over from the previous line reaches
        ' the first appended line.
        limpiarDetalle()
        myDataSet = New DataSet()
        ' Val returns 0 for non-numeric text, so a blank TextBox1 still calls drDetalle, with 0 as
        ' the argument.
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        ' The detail table has to exist before the loop, because MakeDataSet_Debitos appends one
        ' row to it on every pass.
        MakeTable()

        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA").ToString)
                Dim c As Decimal
                ' The quantity is read back from TxtMoneda3 after TextoSQL has set it, so the
                ' product below is computed from the value the control holds and not from the raw
                ' column.
                Dim d As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO").ToString)
                c = TxtMoneda4.Text
                ' Only one of the two amount fields carries the line total. With quantity 3 and
                ' price 1500, a row whose iva is above zero gets 0 in TxtMoneda5 and 4500 in
                ' TxtMoneda6, and any other row gets the reverse.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(c * d)
                Else
                    TxtMoneda5.TextoSQL((c * d))
                    TxtMoneda6.Text = 0
                End If
                ' The product's currency code goes into TextBox10.Tag before
                ' DecimalCotizacionProducto and CotizacionMonedaProducto run further down.
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo").ToString)
                TxtMoneda28.TextoSQL(dr.Item("costopromedio").ToString)
                TxtMoneda19.TextoSQL(dr.Item("IVA").ToString)
                TxtMoneda29.TextoSQL(dr.Item("DESC").ToString)
                TxtMoneda21.TextoSQL(dr.Item("DESC").ToString)
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE").ToString)
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI").ToString)
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' The stored LINEAPEDIDO is passed with the appended row, and the entry controls
                ' are cleared straight after so the next row starts empty.
                MakeDataSet_Debitos(dr.Item("LINEAPEDIDO"))
                limpiarDetalle()
            End While
        Finally
            ' The Finally block closes the reader and styles the grid even when reading a row
            ' throws.
            dr.Close()
            MakeDataStyle()
            Try
                ' The grid is bound only when at least one line exists. With no lines, its table
                ' styles are cleared and it is unbound, so an empty grid shows no columns.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try
        TextBox3.Focus()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
        Modificar_Debitos(True)
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' Unless GroupBox10.Tag equals FCOBRO, MostrarDataGridCaja runs before Grabar is called.
        If GroupBox10.Tag <> FCOBRO Then MostrarDataGridCaja()

        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
        Modificar_Debitos(True)
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the grid line whose 1-based number is held in Linea, after the user confirms through
    ''' frmMensaje.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim NewIndex As Integer
        Dim nuevoindex As Integer
        ' Linea is used both as a flag and as a line number, so a value of zero means no line is
        ' selected and skips straight to rebinding the grid.
        If Me.Linea Then
            Dim objResp As New frmMensaje
            objResp.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            objResp.ShowDialog()

            If objResp.DialogResult = DialogResult.Yes Then
                ' si estamos en una fila  ...
                ' ... preguntar si está seguro de su accion...
                ' ... ¿Presionó que SI? ...
                NewIndex = Me.Linea - 1
                ' ... entonces borra la fila actual …
                Linea = False
                Try
                    ' A failed delete only shows a message, and the renumbering below still runs.
                    detVentas.Rows(NewIndex).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' ... actualizamos la columna linea
                For nuevoindex = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(nuevoindex).Item("Lin") = nuevoindex + 1
                Next
                EstadoDetalle = 0
                ' The totals are recomputed from the remaining rows after renumbering.
                MakeTotales()

                ' y habilitamos los campos de factura
                If detVentas.Rows.Count = 0 Then
                    ' Only an empty detail re-enables GroupBox2 and GroupBox7.
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True

                End If
            Else
                ' On No, the grid selection is dropped and entry goes back to the product code
                ' box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            objResp.Dispose()
        End If
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim ultimoindex As Integer = detVentas.Rows.Count - 1
            ' The current cell moves to column 0 of the last row: with 4 rows, that is row index
            ' 3.
            Dim c As New DataGridCell(ultimoindex, 0)
            dgDetalle.CurrentCell = c
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The six mouse handlers below swap each button's two images: the MouseMove handler on the
    ''' first image shows the second, and the MouseLeave handler on the second restores the first.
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
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' Every line-entry control calls MoverLinea with True when it gains focus and with False
        ' when it loses it, so the two calls always come in pairs.
        Me.MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        Me.MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        Me.MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        Me.MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        Me.MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        Me.MoverLinea(sender, True)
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
    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The request is passed on by placing a text in txtFocus and moving focus there, instead
        ' of being called here directly.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Keys that are missing from StringCadena are discarded. Enter becomes Tab, and '*' opens the
    ''' client lookup.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent from StringCadena, and the Handled check at
        ' the end then discards the key.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                e.Handled = True
                ' Enter is turned into a Tab keystroke, so focus follows the form's tab order
                ' rather than a fixed target.
                SendKeys.Send("{TAB}")
            End If
            ' While the box is editable, '+' is discarded by setting tecla to 0, which the final
            ' check turns into Handled.
            If tecla = 43 And TextBox2.ReadOnly = False Then
                tecla = 0
            End If
            If tecla = 42 And TextBox2.ReadOnly = False Then
                'NOMBRE DE LA TABLA, DESCRIPCION, CLAVE PRIMARIA, COLUMNA DE BUSQUEDA, DESCRIPCION DEL BUSCADOR, FILTROS
                Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "")
                ' A result of 0 means the lookup returned no client. Every client-dependent field
                ' is cleared, and RadioButton9 is checked, matching a stored exemption flag other
                ' than "1".
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""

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
                    TextBox2.Tag = Campo_clave_tablas
                    ' Each client column is fetched by its own Descripcion_Tabla call, which
                    ' filters on CODCLIENTE and EmpCodigo.
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label31.Text = "RUC: " & sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(RUC))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label56.Text = sentFuncion.Descripcion_Tabla("BARRIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                    Label57.Text = sentFuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                    TextBox17.Text = sentFuncion.Descripcion_Tabla("RECORDATORIO", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    ' The city code is stored in TextBox27.Tag first, because the next two lookups
                    ' read the city number and name from that Tag.
                    TextBox27.Tag = sentFuncion.Descripcion_Tabla("CODCIUDAD", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    TextBox27.Text = sentFuncion.Descripcion_Tabla("NUMCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)
                    Label54.Text = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", TextBox27.Tag, EmpCodigo)

                    ' controlar si el cliente es exento de impuesto aqui
                    GroupBox14.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CLIENTEEXENTO,0)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                    ' The flag is compared as the string "1". Only then is RadioButton10 checked;
                    ' any other value checks RadioButton9.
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

        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Same key filter as TextBox2. Enter moves to TextBox7 without marking the key handled,
        ' and '*' opens the CIUDAD lookup.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox7.Focus()
            End If

            If tecla = 42 Then
                'NOMBRE DE LA TABLA, DESCRIPCION, CLAVE PRIMARIA, COLUMNA DE BUSQUEDA, DESCRIPCION DEL BUSCADOR, FILTROS
                Buscar_Tabla_Ultimo("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona Impositiva", "", "", "", "", "", "", "", "", "", "", "")
                ' No selection clears the city code, number and name together, so Tag and text
                ' never disagree.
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
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox44.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Enter focuses GroupBox4 and then RadioButton1, which places focus on that radio button
        ' inside the group.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                GroupBox4.Focus()
                RadioButton1.Focus()
            End If
            If tecla = 42 Then
                'NOMBRE DE LA TABLA, DESCRIPCION, CLAVE PRIMARIA, COLUMNA DE BUSQUEDA, DESCRIPCION DEL BUSCADOR, FILTROS
                Buscar_Tabla_Ultimo("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox44.Tag = 0
                    TextBox44.Text = ""
                    Label140.Text = ""
                Else
                    TextBox44.Tag = Campo_clave_tablas
                    TextBox44.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSALCOB", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, EmpCodigo)
                    Label140.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSALCOB)", "SUCURSAL_COB", "CODSUCURSALCOB", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If

        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        ' Up and Down arrows move between Fecha2 and RadioButton7, mirroring the Enter target in
        ' the KeyPress handler.
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : RadioButton7.Focus()
        End Select
    End Sub
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then RadioButton7.Focus()
            If tecla = 42 Then
                'NOMBRE DE LA TABLA, DESCRIPCION, CLAVE PRIMARIA, COLUMNA DE BUSQUEDA, DESCRIPCION DEL BUSCADOR, FILTROS
                Buscar_Tabla_Ultimo("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox31.Tag = 0
                    TextBox31.Text = ""
                    Label90.Text = ""
                Else
                    TextBox31.Tag = Campo_clave_tablas
                    TextBox31.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, EmpCodigo)
                    Label90.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOBRADOR)", "COBRADOR", "CODCOBRADOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Both radio buttons share this handler, and Enter on either moves to TextBox35.
    ''' </summary>
    Private Sub AMPM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton8.KeyPress, RadioButton7.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then TextBox35.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Keys are not filtered against an allowed set here. Enter moves to TextBox6, and '*' opens
    ''' the TIPOCOMPROBANTE lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)


        If tecla = 13 Then TextBox6.Focus()
        If tecla = 42 Then
            'NOMBRE DE LA TABLA, DESCRIPCION, CLAVE PRIMARIA, COLUMNA DE BUSQUEDA, DESCRIPCION DEL BUSCADOR, FILTROS
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the client lookup, a zero result leaves the current comprobante fields
            ' unchanged. A selection takes its number and description from Campo_numero_tablas and
            ' Campo_descripcion_tablas rather than querying again.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short
        ' Accepts digits, Enter, Backspace and '*' only.
        Dim cadena = "0123456789" + vbCr + "" + vbBack + "*"
        tecla = Asc(e.KeyChar)

        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla <> 8 Then
                ' Stops at 15 characters, unless text is selected and will be replaced by the
                ' typed key.
                If TextBox4.Text.Length = 15 And TextBox4.SelectedText.Length = 0 Then e.Handled = True
            End If

            ' A hyphen is appended when the length reaches 3 or 7, before the typed character is
            ' inserted. Typing 0011231234567 gives 001-123-1234567, exactly 15 characters.
            If tecla <> 8 And (TextBox4.Text.Length = 3 Or TextBox4.Text.Length = 7) Then TextBox4.AppendText("-")
            If tecla = 13 Then
                ' Enter runs Modificar only when the box holds non-blank text.
                If TextBox4.Text.Trim <> "" Then
                    Modificar()
                End If
            End If
        End If
        ' '*' is checked outside the filter branch and calls cmdBuscar_Click with no sender or
        ' arguments.
        If tecla = 42 Then
            cmdBuscar_Click(Nothing, Nothing)
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox45_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.GotFocus
        ' Only while saving is possible and the box is blank, it is prefilled with the NROTIMBRADO
        ' of the VENTAS row with the highest CODVENTA.
        If cmdGrabar.Enabled = True Then
            If TextBox45.Text.Trim = "" Then
                Dim Max As String = funcion.Maximo("CODVENTA", "VENTAS")
                TextBox45.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "VENTAS", "CODVENTA", Max, EmpCodigo)
            End If
        End If
        ' The whole text is selected so the next keystroke replaces a prefilled value.
        TextBox45.SelectAll()
    End Sub
    Private Sub TextBox45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim tecla As Short
        Dim cadena = "0123456789" + vbCr + "" + vbBack + ""
        tecla = Asc(e.KeyChar)

        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla <> 8 Then
                ' Limits the number to 8 characters unless a selection is being replaced.
                If TextBox45.Text.Length = 8 And TextBox45.SelectedText.Length = 0 Then e.Handled = True
            End If
            If tecla = 13 Then
                ' With RadioButton1 checked, Enter goes to RadioButton5 inside GroupBox10.
                ' Otherwise RadioButton5 is checked first and focus jumps to Fecha1.
                If RadioButton1.Checked = True Then
                    GroupBox10.Focus()
                    RadioButton5.Focus()
                Else
                    RadioButton5.Checked = True
                    Fecha1.Focus()
                End If

            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        Dim cadena = "0123456789" + vbCr + "" + vbBack + ""
        tecla = Asc(e.KeyChar)

        If InStr(cadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' A slash is appended before a digit typed at length 2 or 5: typing 12 and then 3
            ' gives 12/3, and eight digits give dd/mm/yyyy.
            If tecla >= 48 And tecla <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")

            If tecla = 13 Then
                TextBox30.Focus()
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdGrabar.Focus()
        End If
        ' '*' shows the message text held by Fecha1 instead of opening a lookup.
        If tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        ' The currency lookup opens only while TextBox6 is editable, and the '*' is consumed
        ' either way.
        If tecla = 42 And TextBox6.ReadOnly = False Then
            'NOMBRE DE LA TABLA, DESCRIPCION, CLAVE PRIMARIA, COLUMNA DE BUSQUEDA, DESCRIPCION DEL BUSCADOR, FILTROS
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero result leaves the current currency unchanged. A selection fills the key,
            ' number and description from the shared lookup fields.
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Enter moves from the first exchange-rate box to the second, and from there to TextBox2.
        If tecla = 13 Then TxtMoneda2.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then TextBox2.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' '*' opens product search only while cmdGrabar is enabled, and the key is consumed either
        ' way.
        If tecla = 42 And TextBox9.ReadOnly = False Then
            If cmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        If tecla = 13 And TextBox9.ReadOnly = False Then
            ' Enter on a blank product code ends line entry: Yes saves as a cash sale through
            ' Button2_Click and checks RadioButton1, and No switches to instalments.
            If TextBox9.Text.Trim = "" Then
                If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                    Button2_Click(Nothing, Nothing)
                    cmdGrabar.Focus()
                    RadioButton1.Checked = True
                Else
                    ' The credit path is refused when Label19 holds the exact text CLIENTE
                    ' GENERAL. Otherwise RadioButton2 is checked, cuotas runs, focus goes to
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
                ' etiquetaPesable is reset to "0" for every code and keeps the first two
                ' characters only of a 13-character code.
                etiquetaPesable = "0"
                If TextBox9.Text.Length = 13 Then
                    etiquetaPesable = TextBox9.Text.Substring(0, 2)

                    ' Only a 13-character code starting with "20" goes through CodigoBarra before
                    ' focus moves to the quantity. For 2001234005000 the prefix is "20", and any
                    ' other code goes straight to TxtMoneda3.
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
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            ' Arrow keys move between TextBox18, TextBox9 and TxtMoneda3, so line entry can be
            ' walked without Enter.
            Case Keys.Up : TextBox18.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        If tecla = 13 Then TxtMoneda3.Focus()

        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Enter on the quantity moves on to the price box TxtMoneda4.
        If tecla = 13 Then TxtMoneda4.Focus()
        If tecla = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
