' Loads a stored sales budget into the form and handles its toolbar, line-entry and detail-delete
' events. The budget code in TextBox1 drives each step. AsignarDataBinds or AsignarDataBindsBuscar
' fetch the header into dsMoverPresupuestoVentas and bind it to the controls. They then copy the
' linked sale label, remove every binding again and call CargarDetalle. CargarDetalle rebuilds
' myDataSet by passing each detail line through the line-entry controls before appending it. The
' delete routines act on the shared detPresupuestoVentas table and the selected line number Linea,
' then renumber and rebind the grid. Option Compare Text makes the = string comparisons below
' case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class PresupuestoUnif2023
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the budget at the current position of dslocal. TextBox1 is bound first so its Text
    ''' carries that record's codpresupuesto, and this code then keys the descriptive header query.
    ''' The bindings only move values into the controls; they are removed again before the method
    ''' ends.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Both clears run before any Add because WinForms throws ArgumentException when a second
        ' binding is added for a property that is already bound.
        Me.LimpiarDatabinds()
        Me.LimpiarDatabindsMoneda()
        '_____________________________________
        'cabecera
        Me.TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))
        ' The previous header dataset is discarded and replaced by a new one from
        ' DsRecorrerDescripcion, keyed by the code now in TextBox1 and the company EmpCodigo. Val
        ' reads only leading digits, so empty text gives 0.
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        ' Code-and-description fields bind the visible number to Text and the internal key to Tag,
        ' so the same control exposes both NUMCLIENTE and CODCLIENTE.
        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        ' DecimalMoneda and DecimalCotizacion are called once the currency fields are bound and
        ' before the cotización and total fields; keep this position if fields are added.
        Call DecimalMoneda()
        Call DecimalCotizacion()
        Me.TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        '_____________________________________
        'totales
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        ' The checkbox binds Checked, so CONREMISION must hold a value the binding can convert to
        ' Boolean.
        Me.cb_remision.DataBindings.Add(New Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))

        '_____________________________________
        Dim Presv, compro As Long
        ' Follows the link from this budget to the sale made from it: the budget's CODVENTAS, then
        ' that sale's CODCOMPROBANTE. Label23 becomes the voucher type number, a space and the
        ' sale number, e.g. type 3 and sale 150 give "3 150".
        Presv = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)
        compro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Presv, EmpCodigo, True)
        Me.Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", compro, EmpCodigo, True)
        Me.Label23.Text = Me.Label23.Text.Trim & " " & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Presv, EmpCodigo, True)
        '_____________________________________

        Me.LimpiarDatabinds()
        Me.LimpiarDatabindsMoneda()
        ' Each amount box reformats its own text through TextoSQL now that it is unbound.
        ' TxtMoneda9 and TxtMoneda12 are not bound above and are reformatted from whatever they
        ' already hold.
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)

        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        '_____________________________________
        Call CargarDetalle()
        '_____________________________________
        If Me.TextBox13.Text = 1 Then
            ' MODALIDADPAGO equal to 1 selects RadioButton2 and any other number selects
            ' RadioButton1, so exactly one of the pair ends up checked.
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        '_____________________________________
        IvaPredeterminado()
        '_____________________________________
    End Sub

    ''' <summary>
    ''' Performs the same load as AsignarDataBinds without a source dataset. TextBox1 is not bound
    ''' here, so it must already contain the code of the budget to show.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Me.LimpiarDatabinds()
        Me.LimpiarDatabindsMoneda()
        '_____________________________________
        'cabecera
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        ' The fields are bound one by one as in AsignarDataBinds, so a change to the list or order
        ' there has to be repeated here.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim), EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        Call DecimalMoneda()
        Call DecimalCotizacion()
        Me.TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        '_____________________________________
        'totales
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))
        Me.cb_remision.DataBindings.Add(New Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))
        '_____________________________________
        Dim Presv, compro As Long
        Presv = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)
        compro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Presv, EmpCodigo, True)
        Me.Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", compro, EmpCodigo, True)
        Me.Label23.Text = Me.Label23.Text.Trim & " " & sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Presv, EmpCodigo, True)
        '_____________________________________
        Me.LimpiarDatabinds()
        Me.LimpiarDatabindsMoneda()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        '_____________________________________
        Call CargarDetalle()
        '_____________________________________
        If Me.TextBox13.Text = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        '_____________________________________
        IvaPredeterminado()
        '_____________________________________
    End Sub
    '############################################################
    '##################RECORRIENDO EL DETALLE####################
    '############################################################
    Public Sub CargarDetalle()
        ' Rebuilds the detail grid for the budget whose code is in TextBox1. A fresh DataSet is
        ' prepared and each line from drDetalle is staged in the line-entry controls, then added
        ' through MakeDataSet. The grid is rebound at the end.
        limpiarDetalle()
        ' A new DataSet replaces the previous one before MakeTable runs, so lines of a previously
        ' shown budget do not carry over.
        myDataSet = New DataSet
        ' CLng(Val(...)) turns empty or non-numeric text into 0 instead of raising.
        dr = sentPresupuestoVenta.drDetalle(CLng(Val(Me.TextBox1.Text)))
        Call MakeTable()
        Try

            ' Each pass fills the entry controls with one line, calls MakeDataSet and clears them
            ' with limpiarDetalle. The next line therefore starts from empty controls.
            Do While dr.Read
                'le paso los datos al textbox
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                ' Quantity and later price are read back from the boxes after TextoSQL has
                ' formatted them, so the line amount uses the values as the boxes hold them.
                Dim cant As Decimal = TxtMoneda3.Text
                Dim pasaprecv As Decimal
                ' Only precionetociva goes through Ajuste with 2; preciobrutosiva keeps the raw
                ' reader value.
                precionetociva = sentFuncion.Ajuste(dr.Item("PRECIONETOIVA"), 2)
                preciobrutosiva = dr.Item("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                pasaprecv = TxtMoneda4.Text
                'iva normal
                If dr.Item("iva") > 0 Then
                    ' A line whose IVA is above zero puts price times quantity in TxtMoneda6 and 0
                    ' in TxtMoneda5, otherwise the reverse. E.g. price 50 and quantity 4 give 200
                    ' in TxtMoneda6 with IVA 10, and 200 in TxtMoneda5 with IVA 0.
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(pasaprecv * cant)
                Else
                    'sin iva
                    TxtMoneda5.TextoSQL(pasaprecv * cant)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda20.Text = 0
                TxtMoneda18.Text = dr.Item("costoultimo")
                TxtMoneda19.Text = dr.Item("IVA")
                TxtMoneda21.Text = dr.Item("DESCUENTO")
                TxtMoneda20.Text = dr.Item("COHEFICIENTE")
                precioventalista = dr.Item("precioventalista")
                '_____________________________________
                'Cotizacion
                Call DecimalCotizacionProducto()
                ' Both cotización routines run after every field of the line is set and before
                ' MakeDataSet, so whatever they change in the staged line is in place when the row
                ' is appended.
                Call CotizacionMonedaProducto()
                Call MakeDataSet()
                '_____________________________________
                Call limpiarDetalle()
            Loop
        Finally
            ' Finally closes the reader even when a line fails to convert. That exception still
            ' leaves the method after the grid is refreshed, because the outer Try has no Catch.
            dr.Close()
            Call MakeDataStyleConColor()
            Try
                ' With rows present the grid is bound and the cursor placed on the last line,
                ' column 0. With none, styles and source are cleared so no stale lines stay
                ' visible. Errors here go to a message box instead of being raised.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim i1 As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim MiCell As New DataGridCell(i1, 0)
                    dgDetalle.CurrentCell = MiCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar button handlers only delegate to the form's record methods of the same name.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.Nuevo()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anular()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Me.Grabar()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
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
        ' The command "linea" is passed through txtFocus.Text and focus moves to txtFocus, leaving
        ' the action to that control's focus handling.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' After the product search the cursor returns to TextBox9, the barcode box of the entry
        ' line.
        Me.BuscarProductos()
        TextBox9.Focus()
    End Sub
    '############################################################
    '#######################BORRANDO LA LINEA####################
    '############################################################
    Private Sub EliminarDetalle()
        ' Linea is the 1-based number of the selected line, 0 meaning none. Nothing is deleted
        ' without a selection and a Yes from the dialog, but the grid is rebound below in every
        ' case.
        If Me.Linea <> 0 Then
            Dim DlgMenJModifi As New frmMensaje
            DlgMenJModifi.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            DlgMenJModifi.ShowDialog()
            If DlgMenJModifi.DialogResult() = DialogResult.Yes Then
                Dim lin, pos As Integer
                Dim dset As New DataSet
                ' pos turns the 1-based line into a row index. Linea is reset before the delete,
                ' so a failed delete also leaves no line selected.
                pos = Me.Linea - 1
                Me.Linea = 0

                Try
                    ' A bad index, e.g. Linea larger than the row count, is caught and reported as
                    ' "Seleccione una linea!".
                    detPresupuestoVentas.Rows(pos).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For lin = 0 To Me.detPresupuestoVentas.Rows.Count - 1
                    Me.detPresupuestoVentas.Rows.Item(lin)("Lin") = lin + 1
                Next
                ' The edit state is reset and MakeTotales is called only after renumbering, so it
                ' sees the final set of lines.
                Me.EstadoDetalle = 0

                Me.MakeTotales()
                ' Once the last line is gone, GroupBox2, GroupBox7 and the client box TextBox2
                ' become editable again.
                If Me.detPresupuestoVentas.Rows.Count = 0 Then
                    Me.GroupBox2.Enabled = True
                    Me.GroupBox7.Enabled = True
                    Me.TextBox2.ReadOnly = False
                End If
            Else
                ' On No, the current grid row is unselected and focus goes back to the barcode
                ' entry.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If
            Call Me.limpiarDetalle()
            DlgMenJModifi.Dispose()
        End If

        ' Runs whether or not a line was deleted: it rebinds and selects the last line, or clears
        ' the grid when the table is empty.
        If Me.detPresupuestoVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim fila As Integer = Me.detPresupuestoVentas.Rows.Count - 1
            Dim MiCell As New DataGridCell(fila, 0)
            Me.dgDetalle.CurrentCell = MiCell
        Else
            dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
    End Sub
    'Borrar detalle directo sin mensaje
    Private Sub EliminarDetalle2()
        If Me.Linea <> 0 Then
            ' Without asking, and whatever line Linea pointed at, Linea is replaced by the row
            ' count, so the last row is always the one removed. With 4 rows and Linea = 2, pos
            ' becomes 3; with no rows pos is -1 and the caught error shows the message.
            Me.Linea = Me.detPresupuestoVentas.Rows.Count
            Dim lin, pos As Integer
            Dim dset As New DataSet
            pos = Me.Linea - 1
            Me.Linea = 0
            Try
                detPresupuestoVentas.Rows(pos).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try
            For lin = 0 To Me.detPresupuestoVentas.Rows.Count - 1
                Me.detPresupuestoVentas.Rows.Item(lin)("Lin") = lin + 1
            Next
            Me.EstadoDetalle = 0
            Me.MakeTotales()
            If Me.detPresupuestoVentas.Rows.Count = 0 Then
                Me.GroupBox2.Enabled = True
                Me.GroupBox7.Enabled = True
                Me.TextBox2.ReadOnly = False
            End If
            Call Me.limpiarDetalle()
        End If
        If Me.detPresupuestoVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim fila As Integer = Me.detPresupuestoVentas.Rows.Count - 1
            Dim MiCell As New DataGridCell(fila, 0)
            Me.dgDetalle.CurrentCell = MiCell
        Else
            dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        ' Each button is a pair of images. Hovering the "1" image swaps in the "2" image, leaving
        ' the "2" image swaps back, and clicks are handled on the "2" images.
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The six line-entry controls call MoverLinea with True on entering and False on leaving,
        ' so entering and leaving are paired per control.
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
        Me.MoverLinea(sender, False)

    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        Me.MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        Me.MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        Me.MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        Me.MoverLinea(sender, False)

    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        Me.MoverLinea(sender, False)

    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' The caption test is case-insensitive under Option Compare Text. While cmdGrabar reads
        ' "&GrabarMod." and a line is selected, no new line may be started until that line is
        ' saved.
        If (Me.cmdGrabar.Text = "&GrabarMod.") And (Linea <> 0) Then
            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
        Else
            ' Otherwise the request is handed over as the text "agregarNuevoDetalle()" in
            ' txtFocus, followed by giving that control focus.
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        ' The delete button uses the confirming EliminarDetalle, which removes the selected line
        ' rather than the last one.
        Me.EliminarDetalle()
    End Sub


End Class
End Namespace
