' Loads a stored sales quote into the form and runs the editing screen's buttons, hover images and
' keyboard shortcuts. The quote code in TextBox1 drives everything: AsignarDataBinds fetches that
' quote's header through sentPresupuestoVenta.DsRecorrerDescripcion and binds it to the header
' controls. It then resolves the label of the linked sale, drops the bindings and calls
' CargarDetalle. CargarDetalle pushes each stored line through the detail entry controls and
' appends it to detPresupuestoVentas via MakeDataSet. Form-level state (dsMoverPresupuestoVentas,
' myDataSet, dr, Linea, detPresupuestoVentas, txtFocus) is shared across these steps. Option
' Compare Text makes string comparisons such as the cmdGrabar caption check ignore case.
Option Compare Text
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports stock.sentPresupuestoVenta
Imports stock.sentFuncion

Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form


#Region "Metodos"
    ''' <summary>
    ''' Fills the header from the quote chosen in dslocal. Only TextBox1 is bound to dslocal. Every
    ''' other field comes from a fresh DataSet keyed on TextBox1's value, so the TextBox1 binding
    ''' must be added first for TextBox1.Text to hold the current code when it is read.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        Dim Valor1, Valor2 As Long
        ' Existing bindings are removed first because DataBindings.Add raises an exception when a
        ' control property is already bound, and this method runs again on every record change.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        'apis
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        ' Val returns 0 for empty or non-numeric text, so a blank TextBox1 requests quote code 0.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        'campos
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        ' Lookup fields bind two properties: Text shows the user-facing number and Tag keeps the
        ' internal key, which later code such as the client lookup reads and writes.
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))

        Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))

        ' These are called after the currency fields are bound and before the quotation and total
        ' fields are bound, keeping that order relative to the amount bindings.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        ' Follows the chain quote → sale → voucher type. Valor1 is the sale code stored on the
        ' quote, and Valor2 is that sale's voucher code. For example, a type number "FC" and sale
        ' number "150" make Label23 read "FC 150".
        Valor1 = Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox1.Text.Trim), EmpCodigo, True)
        Valor2 = Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Valor1, EmpCodigo, True)
        Label23.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Valor2, EmpCodigo, True)
        ' The type number is trimmed before the space is added, so padded values from the lookup
        ' do not widen the gap.
        Label23.Text = Label23.Text.Trim + " " + Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Valor1, EmpCodigo, True)


        'detalle
        LimpiarDatabinds()
        ' After the bindings are cleared, the controls keep the text last shown but are no longer
        ' tied to dsMoverPresupuestoVentas.
        LimpiarDatabindsMoneda()

        ' Each amount control receives its own current text through TextoSQL again, now that no
        ' binding drives it.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' The detail is loaded only after the header is unbound, because CargarDetalle clears and
        ' refills controls repeatedly while it reads rows.
        CargarDetalle()

        ' TextBox13 holds MODALIDADPAGO. The text is compared with the number 1, and a match
        ' checks RadioButton2 and clears RadioButton1. Any other value does the reverse.
        If TextBox13.Text = 1 Then 'al contado
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
    End Sub

    ''' <summary>
    ''' Runs the same header, sale-label and detail sequence as AsignarDataBinds. It does not rebind
    ''' TextBox1, so it relies on TextBox1 already holding the quote code to load.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Dim Valor1, Valor2 As Long
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        'apis
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        'campos
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))

        Label21.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        Valor1 = Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox1.Text.Trim), EmpCodigo, True)
        Valor2 = Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Valor1, EmpCodigo, True)
        Label23.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Valor2, EmpCodigo, True)
        Label23.Text = Label23.Text.Trim + " " + Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Valor1, EmpCodigo, True)


        'detalle
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        CargarDetalle()

        If TextBox13.Text = 1 Then 'al contado
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid for the quote in TextBox1. A new myDataSet and table are created,
    ''' and each reader row is written into the entry controls. MakeDataSet then copies those
    ''' controls into a new row, and limpiarDetalle clears them for the next one.
    ''' </summary>
    Public Sub CargarDetalle()

        limpiarDetalle()

        myDataSet = New DataSet()
        ' The reader stays open through the whole loop and is closed only in the Finally block
        ' below.
        dr = sentPresupuestoVenta.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                ' Quantity and price are written through TextoSQL and then read back from the
                ' controls. The multiplication therefore uses the values the controls hold, not
                ' the raw column values.
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))

                Dim Cantidad, PrecioVenta As Decimal
                Cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                PrecioVenta = TxtMoneda4.Text

                ' A positive iva puts the line amount in TxtMoneda6 and zero in TxtMoneda5.
                ' Otherwise the amount goes to TxtMoneda5 and TxtMoneda6 is zero. With quantity 3,
                ' price 10 and iva 10, TxtMoneda6 shows 30 and TxtMoneda5 shows 0.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(PrecioVenta * Cantidad)
                Else
                    TxtMoneda5.TextoSQL(PrecioVenta * Cantidad)
                    TxtMoneda6.Text = 0
                End If

                ' The product's currency code is kept in TextBox10.Tag, where the per-product
                ' quotation steps below can read it.
                TextBox10.Tag = dr.Item("codmoneda")

                TxtMoneda20.Text = 0
                TxtMoneda18.Text = dr.Item("costoultimo")
                TxtMoneda19.Text = dr.Item("IVA")
                TxtMoneda21.Text = dr.Item("DESCUENTO")
                TxtMoneda20.Text = dr.Item("COHEFICIENTE")
                precioventalista = dr.Item("precioventalista")

                ' Order matters here. The quotation steps and MakeDataSet must run only after
                ' every control for this row is filled, and limpiarDetalle must follow so values
                ' do not leak into the next row.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The Finally block closes the reader and applies the grid style even if a conversion
            ' fails partway through a row.
            dr.Close()
            MakeDataStyleConColor()
            Try
                ' With rows present, the grid is bound and the current cell moves to the last row,
                ' column 0 (for 5 rows, index 4). With none, styles and data source are cleared so
                ' no empty table is shown.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim a As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim c As New DataGridCell(a, 0)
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
#End Region

    ''' <summary>
    ''' Each toolbar button only delegates to the form method of the same action.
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
    ''' Writes the marker "linea" into txtFocus and moves focus there. The work is left to whatever
    ''' responds to txtFocus gaining focus, not run in this handler.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Opens the product search and then returns focus to the barcode field TextBox9.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Removes the selected detail line after confirmation. Linea is the 1-based selected line and
    ''' 0 means none, so nothing is asked when no line is selected. Linea is reset to 0 before the
    ''' delete, so a failed delete still leaves no line selected.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim dlgMensaje As New frmMensaje
            dlgMensaje.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            dlgMensaje.ShowDialog()
            If dlgMensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Dim item As Integer
                Dim ds As New DataSet
                item = Me.Linea - 1
                Me.Linea = 0
                Try
                    detPresupuestoVentas.Rows(item).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                Dim a As Integer
                For a = 0 To detPresupuestoVentas.Rows.Count - 1
                    detPresupuestoVentas.Rows(a)("Lin") = a + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
                ' When the last line is gone, the header groups and the client field become
                ' editable again so the quote header can be changed.
                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox2.ReadOnly = False
                End If
            Else
                ' On "No", the highlighted grid row is deselected and entry resumes at TextBox9.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            dlgMensaje.Dispose()
        End If
        ' The grid is rebound whether or not a line was removed, using the same last-row
        ' positioning and empty-grid clearing as CargarDetalle.
        If detPresupuestoVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim limite As Integer = detPresupuestoVentas.Rows.Count() - 1
            Dim Posicion As New DataGridCell(limite, 0)
            dgDetalle.CurrentCell = Posicion
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each button has two overlapping images. Moving over the "1" image hides it and shows the "2"
    ''' image, and leaving the "2" image swaps them back. Click handlers are therefore attached to
    ''' the "2" controls, which are the ones under the pointer.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Each detail entry control calls MoverLinea with True when it gains focus and False when it
    ''' loses it, passing itself as sender.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub txtmoneda6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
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
        ' In modify mode (caption "&GrabarMod.", compared case-insensitively) with a line
        ' selected, a new line is refused until that line is updated. Otherwise the marker
        ' "agregarNuevoDetalle()" is passed through txtFocus as in Volcar2_Click.
        If cmdGrabar.Text = "&GrabarMod." And Linea <> 0 Then
            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
        Else
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Client field keys: characters not found in StringCadena are zeroed and swallowed, Enter
    ''' moves to TextBox7, '*' (42) opens the client lookup and '+' (43) loads the client whose
    ''' number was typed. '*' and '+' are only seen if StringCadena contains them, because any other
    ''' character was already set to 0.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            If Not TextBox2.ReadOnly Then
                ' The lookup is skipped when TextBox2 is read-only, which EliminarDetalle lifts
                ' once the detail is empty. The '*' itself is always swallowed.
                Call Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
                ' A key of "0" means nothing was chosen, so the client number, key and name are
                ' cleared.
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
        If KeyAscii = 43 Then
            ' Converts the typed client number into its CODCLIENTE key. A nonzero key loads the
            ' client through CargarCliente(1) and swallows the '+'.
            TextBox2.Tag = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            If TextBox2.Tag <> 0 Then
                CargarCliente(1)
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type field: Enter moves to TextBox4, and '*' opens the voucher lookup. Fields are
    ''' updated only when a nonzero key comes back, and the '*' is always swallowed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in TextBox4 moves to the date field TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A digit adds a slash after the 2nd and 5th characters. Typing 12345678
        ' therefore shows as 12/34/5678. The slash is appended at the end of the text.
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            ' The length is checked before the typed digit is inserted, so the slash lands ahead
            ' of the third and sixth digits.
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        ' Enter on the date returns to TextBox2, so the Enter sequence runs TextBox3 → TextBox4 →
        ' TextBox5 → TextBox2 → TextBox7.
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
    End Sub

End Class
End Namespace
