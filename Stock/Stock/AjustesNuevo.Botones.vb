' Loads one stock adjustment into the form and wires up its buttons, hover images and keyboard
' navigation. AsignarDataBindsBuscar fills the header controls from the record whose number is in
' TextBox1. It then calls CargarDetalle for the detail lines and loads the serial, card and
' generated-range grids. Detail lines pass through the entry controls TextBox9, TextBox10 and the
' TxtMoneda fields, which act as a staging area before MakeDataSet is called for each line.
' EliminarDetalle removes the selected line together with the rows in detSimcard, detDsn and
' detTarjetas that share its product code. Key handlers move focus in a fixed order: Enter goes
' forward, Up and Down step through the fields, and '*' opens a lookup.
Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both clear calls run first so that no binding from a previously shown record is still
    ''' attached when new ones are added. The record is chosen by the number typed in TextBox1,
    ''' together with EmpCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        ' The whole descriptive row set is replaced with a fresh query result, and every binding
        ' below points at this new table.
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo).Tables(0)
        ' Binding to a DataTable puts the current row's values into each control's Text or Tag.
        ' Code-type columns go to Tag and visible numbers or descriptions go to Text, so later
        ' lookups can read the hidden code from Tag.
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMAJUSTE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENCIMIENTO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox41.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODUSUARIO"))
        ' TextBox41.Tag must already hold CODUSUARIO from the binding above, because this lookup
        ' keys on it.
        Dim NIVELCUENTA As String = funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox41.Tag, EmpCodigo)
        ' The numeric level becomes a role name: 1 gives Administrador, 2 gives Supervisor, and
        ' any other value, including a blank that Val turns into 0, gives Operador.
        If Val(NIVELCUENTA) = 1 Then
            NIVELCUENTA = "Administrador"
        ElseIf Val(NIVELCUENTA) = 2 Then
            NIVELCUENTA = "Supervisor"
        Else
            NIVELCUENTA = "Operador"
        End If
        ' The result shows the user description, then " - ", then the role, for example a user at
        ' level 2 appears as the description followed by " - Supervisor".
        TextBox41.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox41.Tag, EmpCodigo) & " - " & New String(NIVELCUENTA.ToCharArray)
        ' The decimal setup runs after the currency code is bound into TextBox6.Tag and before the
        ' amount fields are bound, so the amounts are shown with the right format.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOAJUSTE"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCOSTOAJUSTE"))

        ' The bindings are removed once the values have been copied into the controls. The
        ' controls keep the loaded text, and later edits are no longer tied to dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount field is passed its own current text again through TextoSQL once its binding
        ' is gone.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The detail grid is filled before the dependent grids below, and the radio buttons are
        ' locked because this adjustment already has lines.
        CargarDetalle()

        'Inhabilitamos los radio buttons
        RadioButton1.Enabled = False : RadioButton2.Enabled = False

        ' These loaders fill the grids that hang off the detail lines; EliminarDetalle later
        ' filters and deletes their rows by product code.
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarTpyBinds()
        CargarRangoGenerados()

    End Sub

    ''' <summary>
    ''' Nothing is queried when TextBox1 is blank. If no ranges come back, the grid is emptied so
    ''' rows from a previous record do not stay on screen.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then
            detRango = sentAjustes.CargarRangosGenerados(TextBox1.Text)
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The style is built from scratch and replaces any earlier one. Its MappingName must equal the
    ''' name of the DataTable bound to dgRangosGenerados, or the DataGrid ignores the style and
    ''' shows default columns.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim tablasts As New DataGridTableStyle

        tablasts.MappingName = "Rangos"
        tablasts.AlternatingBackColor = Color.LightGray
        tablasts.AllowSorting = False

        Dim columtbl As New DataGridTextBoxColumn

        'Creamo las columnas 
        columtbl = New DataGridTextBoxColumn
        columtbl.MappingName = "NUMAJUSTE"
        columtbl.HeaderText = "Compra Nro."
        columtbl.Width = 80
        tablasts.GridColumnStyles.Add(columtbl)

        columtbl = New DataGridTextBoxColumn
        columtbl.MappingName = "CodigoBarra"
        columtbl.HeaderText = "Cod. Producto"
        columtbl.Width = 90
        tablasts.GridColumnStyles.Add(columtbl)

        columtbl = New DataGridTextBoxColumn
        columtbl.MappingName = "Rango1"
        columtbl.HeaderText = "Desde"
        columtbl.Width = 120
        tablasts.GridColumnStyles.Add(columtbl)

        columtbl = New DataGridTextBoxColumn
        columtbl.MappingName = "Rango2"
        columtbl.HeaderText = "Hasta"
        columtbl.Width = 120
        tablasts.GridColumnStyles.Add(columtbl)

        columtbl = New DataGridTextBoxColumn
        columtbl.MappingName = "Cantidad"
        columtbl.HeaderText = "Cantidad"
        columtbl.Width = 85
        tablasts.GridColumnStyles.Add(columtbl)

        'asignamos colores cuando se selecciona va a variar
        tablasts.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, and clearing TableStyles first keeps only one style in the
        ' collection.
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(tablasts)
    End Function

    ''' <summary>
    ''' Rebuilds the detail table from the data reader for the adjustment in TextBox1. Each reader
    ''' row is written into the line-entry controls, MakeDataSet is called, and then the controls
    ''' are cleared for the next row. The entry controls therefore double as the staging area for
    ''' loaded lines.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        ' MakeTable runs after the reader is opened but before the first Read, so the target table
        ' exists before any row is staged.
        dr = sentAjustes.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                CodigoLinea.Text = dr.Item("CODLINEA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox10.Tag = dr.Item("CODMONEDA")

                ' The expiry date and lot are copied as stored, so a product without expiry
                ' control brings whatever the row holds in those columns.
                Fecha3.Text = dr.Item("FECHAVCTO")
                TextBox45.Text = dr.Item("LOTE")
                ' The product's decimals and exchange rate are set from TextBox10.Tag, the row's
                ' currency, before the amounts below are formatted.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADAJUSTE"))
                TxtMoneda4.TextoSQL(dr.Item("COSTOULTIMO"))
                TxtMoneda18.TextoSQL(dr.Item("COSTOULTIMO"))
                TxtMoneda19.TextoSQL(dr.Item("COSTOPROMEDIO"))
                ' The line total is quantity times last cost, for example a quantity of 4 at 2.50
                ' gives 10.00. It is computed from the controls' text, so the two fields above
                ' must already hold values that CDec can convert.
                TxtMoneda6.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The Finally block closes the reader even if reading a row throws, and the grid style
            ' is always rebuilt.
            dr.Close()
            MakeDataStyle()
            Try
                ' With lines present, the grid is bound and the cursor is put on the last row. For
                ' example, 5 lines select row index 4 in column 0. With no lines, the style and
                ' source are cleared so the grid shows nothing.
                If detAjustes.Rows.Count <> 0 Then
                    dgDetalle.DataSource = (detAjustes)
                    Dim UnaFila As Integer = detAjustes.Rows.Count - 1
                    Dim Mover As New DataGridCell(UnaFila, 0)
                    dgDetalle.CurrentCell = Mover
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                cmdNuevo.Focus()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' The command buttons only forward to the form's record actions, so each action is the same
    ''' whether it comes from a click or from another caller.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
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

    ''' <summary>
    ''' After each navigation step the expiry check runs on the record just shown.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        Controlar_vencimiento()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        Controlar_vencimiento()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        Controlar_vencimiento()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        Controlar_vencimiento()
    End Sub

    ''' <summary>
    ''' This routine has no Handles clause, so it only runs if it is called or attached somewhere
    ''' else. Volcar2_Click1 below does the same thing for the actual click.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea" : txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProducto()
    End Sub

    ''' <summary>
    ''' Opens the product lookup over products joined to their line and rubro, filtered by company
    ''' and seeded with the barcode typed in TextBox9.
    ''' </summary>
    Public Sub BuscarProducto()
        Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", _
        "P.DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", TextBox9.Text.Trim)
        ' A key of 0 means nothing was chosen, so the current product fields stay as they were.
        ' Focus returns to TextBox9 in either case.
        If Campo_clave_tablas <> 0 Then
            TextBox9.Tag = Campo_clave_tablas
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea is the 1-based number of the selected detail line, and 0 means no line is selected.
    ''' The confirmation dialog only appears when a line is selected. The empty-or-not grid state at
    ''' the end is refreshed in either case.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim D = New frmMensaje
            D.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            D.ShowDialog()
            If D.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim i, w As Integer
                Dim dt As New DataSet
                Dim TotalLinea As Long
                Dim CodPro As Long
                ' The row index is one less than the line number. Linea is reset to 0 right away,
                ' so a second click cannot delete another row without a new selection.
                i = Linea - 1
                Linea = 0
                Try
                    detAjustes.Rows(i).Delete()


                    'detParcialTele
                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' Each view is filtered to the product in TextBox9.Tag, and its matching rows
                    ' are removed one at a time through the view. After a delete the next match
                    ' moves to index 0, so the counter is stepped back to stay there. With three
                    ' matches, TotalLinea starts at 2 and falls to 1, 0 and -1 as index 0 is
                    ' deleted three times; the check 0 <= -1 then fails and the loop exits.
                    TotalLinea = detSimcard.DefaultView.Count - 1
                    'PARA HACER QUE ENTRE EN LOOP AL MENOS 1 VEZ
                    For CodPro = 0 To TotalLinea
                        If CodPro <= TotalLinea Then
                            detSimcard.DefaultView.Delete(CInt(CodPro))
                            'Borro la Linea del parecial selecte
                            TotalLinea = TotalLinea - 1
                            CodPro = CodPro - 1
                        Else
                            Exit For
                        End If
                    Next CodPro
                    ' The filter is cleared so the grid shows all remaining rows again. Lin is
                    ' then renumbered 1 to n to close the gap left by the deleted rows.
                    detSimcard.DefaultView.RowFilter = ""


                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        For i = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(i).Item("Lin") = i + 1
                        Next i
                    End If
                    'detParcialDsn
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' This is the same filtered delete as for detSimcard, applied to the rows for
                    ' the same product in detDsn.
                    TotalLinea = detDsn.DefaultView.Count - 1
                    'PARA HACER QUE ENTRE EN LOOP AL MENOS 1 VEZ
                    For CodPro = 0 To TotalLinea
                        If CodPro <= TotalLinea Then
                            detDsn.DefaultView.Delete(CInt(CodPro))
                            'Borro la Linea del parecial selecte
                            TotalLinea = TotalLinea - 1
                            CodPro = CodPro - 1
                        Else
                            Exit For
                        End If
                    Next CodPro
                    detDsn.DefaultView.RowFilter = ""


                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        For i = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(i).Item("Lin") = i + 1
                        Next i
                    End If
                    'detParcialTarjeta
                    detTarjetas.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' This is the same filtered delete again, here for the card rows of the same
                    ' product.
                    TotalLinea = detTarjetas.DefaultView.Count - 1
                    'PARA HACER QUE ENTRE EN LOOP AL MENOS 1 VEZ
                    For CodPro = 0 To TotalLinea
                        If CodPro <= TotalLinea Then
                            detTarjetas.DefaultView.Delete(CInt(CodPro))
                            'Borro la Linea del parecial selecte
                            TotalLinea = TotalLinea - 1
                            CodPro = CodPro - 1
                        Else
                            Exit For
                        End If
                    Next CodPro
                    detTarjetas.DefaultView.RowFilter = ""


                    If detTarjetas.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        For i = 0 To detTarjetas.Rows.Count - 1
                            detTarjetas.Rows(i).Item("Lin") = i + 1
                        Next i
                    End If


                Catch ex As Exception
                    ' Any failure while deleting, such as an index with no row behind it, is
                    ' reported as a request to pick a line. The renumbering and totals below still
                    ' run.
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                ' The remaining detail lines are renumbered 1 to n so that Linea values stay
                ' aligned with row positions. The detail state is then reset and the totals are
                ' recalculated.
                For w = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(w).Item("Lin") = w + 1
                Next w
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' If the user answers no, the grid selection is dropped and focus goes back to the
                ' product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()

            D.Dispose()
        End If


        ' After a delete the grid is rebound with the last row selected. The radio buttons unlock
        ' only when no lines are left, so the choice they hold cannot change while lines exist.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = (detAjustes)
            Dim UnaFila As Integer = detAjustes.Rows.Count - 1
            Dim Mover As New DataGridCell(UnaFila, 0)
            dgDetalle.CurrentCell = Mover
            RadioButton1.Enabled = False : RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True : RadioButton2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each icon is a pair of controls: the first shows at rest and the second on hover. Moving
    ''' over the first swaps in the second, and leaving the second swaps back. Clicks are handled
    ''' only on the hover control.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False : Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True : Nuevo2.Visible = False
    End Sub

    Private Sub _MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False : Borrar2.Visible = True
    End Sub

    Private Sub _MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True : Borrar2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False : Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True : Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False : Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True : Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Focus entering or leaving any line-entry field calls MoverLinea, with True on entry and
    ''' False on exit.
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

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' txtFocus carries a command string. The text is set before focusing it, so the command is
    ''' already in place when focus arrives.
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()" : txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea" : txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' The delete icon removes the line that is currently selected, as recorded in Linea.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the voucher type, and '*' (42) opens the branch lookup. A chosen
    ''' branch fills the code in Tag, the number in Text and the description in Label1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The lookup key is compared with "0" here to tell whether a row was picked. Marking
            ' the key handled keeps the '*' out of the text box.
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A null character is swallowed so nothing is inserted into the field.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move through the header fields in a cycle, so Up from the branch goes to the
    ''' concept field TextBox7.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to the adjustment date, and '*' opens the voucher-type lookup, which fills
    ''' TextBox3 and Label20 in the same way as the branch lookup.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it only runs if it is attached elsewhere.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter in the adjustment date moves to the concept field TextBox7.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In the product code, '*' opens the product search only while cmdGrabar is enabled. The '*'
    ''' is always swallowed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then BuscarProducto()
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            ' On Enter, the product's MANEJAVENC flag, looked up by barcode, decides the next
            ' field. A value of 1 unlocks the expiry date and lot and goes to the date. Any other
            ' value locks and blanks both fields and jumps to the quantity.
            If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo) = 1 Then
                Fecha3.ReadOnly = False
                TextBox45.ReadOnly = False
                Fecha3.Focus()
            Else
                Fecha3.ReadOnly = True
                TextBox45.ReadOnly = True
                Fecha3.Text = "" : TextBox45.Text = ""
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                ' The Down arrow makes the same expiry check but looks the product up by the code
                ' in TextBox9.Tag, not the typed barcode. It also leaves the ReadOnly state of the
                ' date and lot as it is.
                If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 1 Then
                    Fecha3.Focus()
                Else
                    Fecha3.Text = "" : TextBox45.Text = ""
                    TxtMoneda3.Focus()
                End If
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the quantity field sends the "linea" command through txtFocus, the same command the
    ''' Volcar icon sends.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea" : txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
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
    ''' Enter in the cost field moves to the line total, TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the line total also sends the "linea" command, so a line can be completed from
    ''' either the quantity or the total.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txtFocus.Text = "linea" : txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down from the line total wraps back to the product code, so the arrows cycle through the
    ''' detail fields.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

End Class
End Namespace
