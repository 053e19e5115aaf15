' Loads a saved sales quote into the form, fills its detail grid, deletes detail lines and drives
' keyboard and mouse navigation between the entry fields. AsignarDataBindsBuscar binds the header
' controls to a dataset fetched by the code in TextBox1, then removes those bindings so the values
' stay as plain control contents, and then calls CargarDetalle. CargarDetalle uses the line-entry
' controls as a staging area for each detail row before MakeDataSet stores it. The code shares
' form state: detPresupuestoVentas, myDataSet, Linea (the selected 1-based line) and txtFocus,
' whose text names the action to run when it gets focus. Option Compare Text makes string
' comparisons such as the one against cmdGrabar.Text case-insensitive.
Option Compare Text
Imports System
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports stock.Funcion

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fills the header from the quote whose code is in TextBox1 for company EmpCodigo. The
    ''' controls are bound to the new dataset and then unbound again, which leaves the loaded values
    ''' in place without a live link to the dataset.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Existing bindings must be removed first, because WinForms throws when a second binding
        ' targets the same property of a control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        ' The dataset is replaced, not refilled, so the bindings below point at the new instance.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        ' The data member "Table.X" names the column X of the table called "Table". Throughout,
        ' Text holds the visible number and Tag holds the internal code of the same record.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))
        cb_remision.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))
        Chk_Anticipo.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONANTICIPO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CONSULTA"))

        ' Follows the quote to the sale made from it: the sale code comes from PRESUPUESTOVENTAS,
        ' that sale's voucher code comes from VENTAS, and Label23 ends up as "<voucher number>
        ' <sale number>".
        Dim venta As Long = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox1.Text.Trim), EmpCodigo, True)
        Dim comprobantecod As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", venta, EmpCodigo, True)
        Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", comprobantecod, EmpCodigo, True)
        Label23.Text = Label23.Text.Trim + " " + sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", venta, EmpCodigo, True)


        ' Rows(0) is only read when the query returned a row, so an unknown code leaves the
        ' lost-reason combo untouched.
        If dsMoverPresupuestoVentas.Tables(0).Rows.Count > 0 Then
            If Not dsMoverPresupuestoVentas.Tables(0).Rows(0)("CODMOTIVOPRESUPUESTOPERDIDO") = 0 Then
                cbx_motivoPPerdido.SelectedValue = dsMoverPresupuestoVentas.Tables(0).Rows(0)("CODMOTIVOPRESUPUESTOPERDIDO")
            Else
                ' Setting SelectedIndex to -1 after SelectedValue makes the combo show no reason
                ' at all when the stored code is 0.
                cbx_motivoPPerdido.SelectedValue = 0
                cbx_motivoPPerdido.SelectedIndex = -1
            End If
        End If
        ' The bindings are removed a second time, after the values have been read. WinForms keeps
        ' the last bound value in each property, so the fields keep their contents but are no
        ' longer tied to dsMoverPresupuestoVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount control gets its own current text passed back through TextoSQL once the
        ' binding is gone.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        ' A temporary TxtMoneda with 2 decimals converts the CONSULTA value kept in TextBox8.Tag.
        ' When it is nonzero it is put in front of the seller label, e.g. "<value>-<seller>", and
        ' stored in CONSULTADESC.
        Dim consult As New TxtMoneda.TxtMoneda
        consult.TxtMonedaDecimales = 2
        consult.TextoSQL(TextBox8.Tag)
        If consult.Text = 0 Then
        Else
            Label29.Text = consult.Text + "-" + Label29.Text
            CONSULTADESC = consult.Text
        End If
        ' Detail loading runs after the header, because CargarDetalle reads TextBox1 as well.
        CargarDetalle()
        ' A MODALIDADPAGO of 1 selects RadioButton2. Any other value selects RadioButton1, so
        ' exactly one of the two ends up checked.
        If TextBox13.Text = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid from the reader that sentPresupuestoVenta.drDetalle returns for the
    ''' code in TextBox1. Each row is written into the line-entry controls, converted by the product
    ''' quote helpers, appended by MakeDataSet and then cleared. The order inside the loop matters,
    ''' because each step reads what the one before it left in the controls.
    ''' </summary>
    Public Sub CargarDetalle()
        Me.limpiarDetalle()

        ' A new DataSet is created on every call, so rows from an earlier quote are dropped before
        ' MakeTable runs.
        myDataSet = New DataSet
        dr = sentPresupuestoVenta.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()

                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDAD"))
                Dim Precio As Decimal
                ' Quantity and price are read back from the controls after TextoSQL, so the line
                ' amount is computed from the values as the controls hold them.
                Dim Canti As Decimal = TxtMoneda3.Text
                precionetociva = sentFuncion.Ajuste(dr("PRECIONETOIVA"), 2)
                preciobrutosiva = dr("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                Precio = TxtMoneda4.Text
                ' A product with an iva above zero has its amount in TxtMoneda6 and zero in
                ' TxtMoneda5; otherwise the reverse. Example: price 10000, quantity 3 and iva 10
                ' put 30000 in TxtMoneda6 and 0 in TxtMoneda5.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Precio * Canti)
                Else
                    TxtMoneda5.TextoSQL(Precio * Canti)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda20.Text = 0
                TxtMoneda18.Text = dr("costoultimo")
                TxtMoneda19.Text = dr("IVA")
                TxtMoneda21.Text = dr("DESCUENTO")
                TxtMoneda20.Text = dr("COHEFICIENTE")
                precioventalista = dr("precioventalista")
                ' Both quote helpers run after the product's currency has been set in
                ' TextBox10.Tag and before MakeDataSet stores the line.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                ' The staging controls are cleared after each row so no value carries over into
                ' the next one.
                limpiarDetalle()
            End While
        Finally
            ' The Finally block closes the reader even when a row throws, and the grid is
            ' refreshed in every case.
            If Not dr.IsClosed Then
                dr.Close()
            End If
            MakeDataStyleConColor()
            Try
                ' Rows.Count is used as a Boolean here, so any nonzero count is true. With rows,
                ' the grid shows the table and the cursor moves to the first cell of the last
                ' line.
                If detPresupuestoVentas.Rows.Count Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim i As Integer
                    i = detPresupuestoVentas.Rows.Count - 1
                    Dim dgc As New DataGridCell(i, 0)
                    dgDetalle.CurrentCell = dgc
                Else
                    ' With no lines, the table styles and the data source are removed so the grid
                    ' shows nothing.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing


                End If

            Catch ex As Exception
                ' Any error while binding the grid is shown to the user and is not passed on to
                ' the caller.
                MsgBox(ex.ToString)

            End Try

        End Try
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anular()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
        ' The client check runs after Grabar returns. A Tag of 0 means no client was chosen
        ' through the lookups.
        If TextBox2.Tag = 0 Then
            Mensaje("Debe cargar un Cliente válido")
            TextBox2.Focus()
        Else

        End If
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
    ''' Writes the action name "linea" into txtFocus and moves focus to it. Moving focus also fires
    ''' LostFocus on the entry field that had it, so MoverLinea runs first.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' Product search runs in the boutique mode only when the branch code in TextBox17.Tag
        ' equals 24.
        Dim boutique = If(TextBox17.Tag = 24, True, False)
        BuscarProductos(Me.presupuestoboutique, boutique)
        TextBox9.Focus()
    End Sub
    Private Sub EliminarDetalle()

        If Not Me.Linea = 0 Then
            Dim Eliminar As New frmMensaje
            Eliminar.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            Eliminar.ShowDialog()
            If Eliminar.DialogResult = DialogResult.Yes Then

                Dim i As Integer
                Dim temp As DataSet
                temp = New DataSet
                i = Me.Linea - 1

                ' Linea is reset before the delete so no line counts as selected afterwards,
                ' whatever the outcome.
                Me.Linea = 0
                Try
                    ' A bad index ends up in the "select a line" message and does not stop the
                    ' method.
                    detPresupuestoVentas.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For i = 0 To detPresupuestoVentas.Rows.Count - 1
                    detPresupuestoVentas.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' Once the last line is gone, the header groups and the client field become
                ' editable again, so the client can only be changed while the quote has no lines.
                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox2.ReadOnly = False
                End If
            Else
                ' On No, the grid row is unselected and focus goes back to the product code field.
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If
            Me.limpiarDetalle()
            Eliminar.Dispose()
        End If
        ' The grid is re-bound on every path, with the same rules as at the end of CargarDetalle.
        If detPresupuestoVentas.Rows.Count Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim i As Integer
            i = detPresupuestoVentas.Rows.Count - 1
            Dim dgc As New DataGridCell(i, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing


        End If
    End Sub
    ''' <summary>
    ''' Same as EliminarDetalle but without the prompt, and it always removes the last row: Linea is
    ''' replaced by the row count, so with 4 rows index 3 is deleted. It only runs when some line is
    ''' selected.
    ''' </summary>
    Private Sub EliminarDetalle2()

        If Not Me.Linea = 0 Then
            Me.Linea = detPresupuestoVentas.Rows.Count
            Dim i As Integer
            Dim temp As DataSet
            temp = New DataSet
            i = Me.Linea - 1

            Me.Linea = 0
            Try
                detPresupuestoVentas.Rows(i).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try

            For i = 0 To detPresupuestoVentas.Rows.Count - 1
                detPresupuestoVentas.Rows(i)("Lin") = i + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
            If detPresupuestoVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                TextBox2.ReadOnly = False
            End If
            Me.limpiarDetalle()
        End If
        If detPresupuestoVentas.Rows.Count Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim i As Integer
            i = detPresupuestoVentas.Rows.Count - 1
            Dim dgc As New DataGridCell(i, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing


        End If
    End Sub
    ''' <summary>
    ''' Hover effect: each button is a pair of controls with one visible at a time. Moving the mouse
    ''' over the "1" control shows the "2" control, and leaving the "2" control shows the "1"
    ''' control again. Clicks are handled on the "2" controls.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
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
    ''' <summary>
    ''' The six line-entry fields call MoverLinea with True on GotFocus and False on LostFocus.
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
    Private Sub TextBox9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)

    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)

    End Sub
    Private Sub txtmoneda3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub txtmoneda6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub


    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' While a line is being modified (the save button reads "&GrabarMod." and Linea is set), a
        ' new line cannot be started until the current one is applied.
        If Me.cmdGrabar.Text = "&GrabarMod." And Not Linea = 0 Then
            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
        Else
            ' Uses the same txtFocus mechanism as Volcar2, with the action text
            ' "agregarNuevoDetalle()".
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Client field keys. Only digits, "-", "*", "+", Backspace (8) and Enter (13) get through; any
    ''' other key is swallowed. Enter moves to the seller field, "*" opens the client lookup and "+"
    ''' loads the client by the number typed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short
        Dim Cad As String
        c = Asc(e.KeyChar)
        Cad = ("0123456789-*+" + Chr(8) + Chr(13))
        ' InStr returns 0 when the key is not in the allowed set.
        If InStr(Cad, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
            e.Handled = True
        Else
            If c = 13 Then
                TextBox7.Focus()
            End If
            If c = 42 Then
                If TextBox2.ReadOnly = False Then
                    ' The lookup lists clients of the company whose ESTADOCLIENTE is not 1 and
                    ' leaves its result in Campo_clave_tablas, Campo_numero_tablas and
                    ' Campo_descripcion_tablas.
                    Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", " ISNULL(ESTADOCLIENTE,0) <> 1 AND CODEMPRESA = ", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
                    ' A key of "0" means nothing was chosen, so the client fields are cleared and
                    ' Tag goes back to 0.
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
            If c = 43 Then
                ' "+" looks up the code for the typed number. When it is found, the client is
                ' loaded and the "+" is swallowed through c = 0. When it is not found, Tag becomes
                ' 0 and the "+" reaches the text box.
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
                If Not TextBox2.Tag = 0 Then
                    CargarCliente(1)
                    c = 0
                End If

            End If
            If c = 0 Then
                e.Handled = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Voucher field keys: Enter moves to TextBox4 and "*" opens the voucher lookup. The lookup
    ''' only overwrites the current voucher when a nonzero key comes back, and the "*" is always
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            TextBox4.Focus()
        End If
        If c = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            c = 0
            e.Handled = True
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            TextBox2.Focus()
        End If
        ' Asc of a typed key is 0 only for the NUL character, so this guard, repeated in the
        ' handlers below, only swallows that character.
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c >= 48 And c <= 57 Then
            ' Works as a date mask. Before a digit, a "/" is appended when the text
            ' has 2 or 5 characters, before the typed key lands. Typing "3" after "12" gives
            ' "12/3".
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        ' Enter on the date returns focus to the client field.
        If c = 13 Then
            TextBox2.Focus()
        End If

        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

    End Sub
    ''' <summary>
    ''' Enter moves through the quote fields: TxtMoneda1, then TxtMoneda2, then the seller field.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            TxtMoneda2.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            TextBox7.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' "*" opens the product search, but only while saving is enabled. The "*" is swallowed either
    ''' way so it never ends up in the code.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Dim boutique = If(TextBox17.Tag = 24, True, False)
                BuscarProductos(Me.presupuestoboutique, boutique)
            End If
            e.Handled = True
        End If
        If c = 13 Then
            TxtMoneda3.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys move between the line-entry fields: Up goes back toward the seller field and
    ''' Down goes on toward quantity and price.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            TxtMoneda3.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            TxtMoneda4.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter on the price triggers the "linea" action through txtFocus, the same as clicking
    ''' Volcar2.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

#Region " move Items "
#End Region
End Class
End Namespace
