' Loads a saved sales budget into the form's header and detail controls, and connects the toolbar
' buttons, hover images and detail-entry focus events to the form's other routines. Header loading
' clears earlier bindings, binds the controls to a freshly fetched DataSet, calls the clearing
' routines again once the values are in place, reformats the amount boxes and rebuilds the detail
' grid through CargarDetalle. CargarDetalle replays each stored line through the same entry
' controls and MakeDataSet, so detPresupuestoVentas, myDataSet, dr and Linea are state shared with
' the rest of the partial class. Deleting a line renumbers the remaining lines and recomputes
' totals. Option Compare Text makes string comparisons here, such as the cmdGrabar caption check,
' ignore case.
Option Compare Text

Imports Funcion.sentFuncion
Imports System.Drawing.Image
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Namespace stock
Partial Public Class PresupuestoVentaDolar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the budget code from the current row of dslocal by binding TextBox1 to it, then
    ''' refetches the full header for that code and EmpCodigo into dsMoverPresupuestoVentas and
    ''' copies it into the header controls. Callers must pass a DataSet containing a table named
    ''' Table with a codpresupuesto column, because the binding path depends on it.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' ************************ ASIGNACION DE CONTROLES
        LimpiarDatabinds()

        ' Both clearing routines run before any Add, because WinForms rejects a second binding on
        ' the same control property and the same controls are bound again on every load.
        LimpiarDatabindsMoneda()

        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codpresupuesto"))
        ' The previous DataSet is disposed and cleared before its reference is replaced. The
        ' reload key comes from TextBox1, so this step depends on the binding above having already
        ' pushed the code into that box.
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        ' Several controls get two bindings: the displayed number goes into Text and the internal
        ' code goes into Tag.
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        ' DecimalMoneda and DecimalCotizacion run after the currency number and code are bound,
        ' and before the exchange-rate and total boxes receive their bindings.
        DecimalMoneda()
        DecimalCotizacion()
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        ' These checkboxes bind Checked, so CONREMISION and CONANTICIPO must hold values the
        ' binding can convert to Boolean.
        Me.cb_remision.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))

        Me.ChkAnticipo.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONANTICIPO"))
        Dim Cod_ventas As Long

        ' The linked sale is found in two steps. The budget code gives Cod_ventas from
        ' PRESUPUESTOVENTAS, and that value is the key for reading Cod_Comprobante from VENTAS.
        ' Both lookups pass EmpCodigo and True.
        Cod_ventas = Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)

        Dim Cod_Comprobante As Long

        Cod_Comprobante = Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Cod_ventas, EmpCodigo, True)

        ' Label23 joins two lookups with one space after trimming the first. For example, a
        ' voucher type "FC " and a sale number "150" display as "FC 150".
        Me.Label23.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Cod_Comprobante, EmpCodigo, True)
        Me.Label23.Text = Me.Label23.Text.Trim & " " & Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Cod_ventas, EmpCodigo, True)

        ' The same clearing routines run again now that every bound value has reached its control.
        ' The TextoSQL calls that follow then work on the values left in those boxes.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box is passed its own current text through TextoSQL. TxtMoneda9 and
        ' TxtMoneda12 are included even though nothing above binds them, so they are reprocessed
        ' with whatever text they already held.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' CargarDetalle also reads its key from TextBox1, so it has to run after the header is
        ' loaded.
        CargarDetalle()
        ' TextBox13 holds MODALIDADPAGO. The comparison with the number 1 converts the text to a
        ' number: 1 selects RadioButton2, and any other value selects RadioButton1.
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
    ''' Loads the same header and detail as AsignarDataBinds but does not bind TextBox1 first. The
    ''' record is refetched with whatever code TextBox1 already holds, so the caller must put the
    ''' code there before calling.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' ************************ ASIGNACION DE CONTROLES
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMPRESUPUESTO"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.FECHAPRESUPUESTO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.MODALIDADPAGO"))
        Me.TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.PORCENTAJEDESCUENTO"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESSUCURSAL"))

        Me.cb_remision.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONREMISION"))

        Me.ChkAnticipo.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dsMoverPresupuestoVentas, "Table.CONANTICIPO"))
        Dim Cod_ventas As Long

        Cod_ventas = Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)

        Dim Cod_Comprobante As Long

        Cod_Comprobante = Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Cod_ventas, EmpCodigo, True)

        ' Label23, the amount reformatting, the detail reload and the radio buttons are handled
        ' exactly as in AsignarDataBinds, so any change to that sequence has to be made in both
        ' methods.
        Me.Label23.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Cod_Comprobante, EmpCodigo, True)
        Me.Label23.Text = Me.Label23.Text.Trim & " " & Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Cod_ventas, EmpCodigo, True)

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
    ''' Rebuilds the detail grid from the stored lines of the budget whose code is in TextBox1. Each
    ''' line is written into the entry controls and passes through DecimalCotizacionProducto and
    ''' CotizacionMonedaProducto before MakeDataSet runs on it.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        ' myDataSet is replaced and MakeTable is called before any row is read. drDetalle receives
        ' only the budget code, not EmpCodigo.
        myDataSet = New DataSet
        dr = sentPresupuestoVenta.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")

                TxtMoneda3.TextoSQL(dr("CANTIDAD"))
                Dim c As Decimal
                Dim preciov As Decimal


                ' c and preciov are read back from the boxes after TextoSQL, so the arithmetic
                ' uses the processed box values rather than the raw columns.
                c = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                preciov = TxtMoneda4.Text

                ' A line whose iva is greater than zero puts its amount in TxtMoneda6 and zero in
                ' TxtMoneda5; otherwise the reverse happens. For example, CANTIDAD 3 and
                ' PRECIOVENTABRUTO 10 with iva 10 give TxtMoneda6 = 30 and TxtMoneda5 = 0, while
                ' iva 0 puts the 30 in TxtMoneda5.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(preciov * c)
                Else
                    TxtMoneda5.TextoSQL(preciov * c)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr("codmoneda")
                ' TxtMoneda20 is zeroed and then overwritten with COHEFICIENTE a few steps later,
                ' so the row's coefficient is the value in place when MakeDataSet runs.
                TxtMoneda20.Text = 0
                TxtMoneda18.Text = dr("costoultimo")
                TxtMoneda19.Text = dr("IVA")
                TxtMoneda21.Text = dr("DESCUENTO")
                TxtMoneda20.Text = dr("COHEFICIENTE")
                ' precioventalista is a form-level field, set from the row before the product
                ' currency routines run.
                precioventalista = dr("precioventalista")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' MakeDataSet runs on the filled controls, and limpiarDetalle empties them before
                ' the next row is read.
                MakeDataSet()
                limpiarDetalle()
            Loop
        Finally
            ' The Finally block closes the reader and refreshes the grid even if a row fails. An
            ' exception from the loop is not caught here and still reaches the caller after the
            ' grid refresh.
            dr.Close()

            MakeDataStyleConColor()

            Try
                ' When lines are present, the grid is bound and the current cell moves to the
                ' first column of the last line; with 5 lines that is row index 4. When there are
                ' none, the table styles and data source are cleared. Errors in this block are
                ' only shown in a message box.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim iX As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim dg As New DataGridCell(iX, 0)
                    dgDetalle.CurrentCell = dg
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
    ''' Each toolbar handler only forwards to the routine with the matching role; the actual work
    ''' happens in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

        Nuevo()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Anular()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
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

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' A marker string is written into txtFocus before focus moves there. Nuevo2_Click uses the
        ' same pattern with a different string, so the text txtFocus holds when it gains focus is
        ' what tells the two actions apart.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the line selected through Linea after a confirmation dialog. Linea is 1-based and 0
    ''' means no selection; in that case nothing is deleted, but the grid is still refreshed.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then
        Else
            Dim Frm As New frmMensaje
            Frm.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            Frm.ShowDialog()

            If Frm.DialogResult = DialogResult.Yes Then
                Dim IX As Integer
                Dim dst As New DataSet

                ' Linea is turned into a 0-based row index and reset to 0 before the delete, so
                ' the selection is cleared whether or not the delete succeeds.
                IX = Linea - 1
                Linea = 0
                Try
                    detPresupuestoVentas.Rows(IX).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For IX = 0 To detPresupuestoVentas.Rows.Count - 1
                    detPresupuestoVentas.Rows(IX).Item("Lin") = IX + 1
                Next
                EstadoDetalle = 0
                MakeTotales()

                ' Once the last line is gone, the header groups and TextBox2 become editable
                ' again.
                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox2.ReadOnly = False
                End If
            Else
                ' On any answer other than Yes, the grid selection is dropped and focus returns to
                ' the product code box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            ' limpiarDetalle and disposal of the dialog happen for both answers.
            limpiarDetalle()
            Frm.Dispose()
        End If

        ' This grid refresh repeats the closing step of CargarDetalle.
        If detPresupuestoVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim iX As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim dg As New DataGridCell(iX, 0)
            dgDetalle.CurrentCell = dg
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deletes the last line without asking. Linea only has to be non-zero; it is then replaced by
    ''' the row count, so 4 lines give row index 3.
    ''' </summary>
    Private Sub EliminarDetalle2()
        If Linea = 0 Then
        Else
            Linea = detPresupuestoVentas.Rows.Count

            Dim IX As Integer
            Dim dst As New DataSet

            IX = Linea - 1
            Linea = 0

            Try
                detPresupuestoVentas.Rows(IX).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try

            For IX = 0 To detPresupuestoVentas.Rows.Count - 1
                detPresupuestoVentas.Rows(IX).Item("Lin") = IX + 1
            Next

            EstadoDetalle = 0
            MakeTotales()

            If detPresupuestoVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                TextBox2.ReadOnly = False
            End If

            limpiarDetalle()
        End If

        If detPresupuestoVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim iX As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim dg As New DataGridCell(iX, 0)
            dgDetalle.CurrentCell = dg
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each image pair swaps visibility on hover. The "2" control appears on mouse move over the
    ''' "1" control, and the leave event is watched on the "2" control because it is the one under
    ''' the pointer. For that reason, clicks are handled on Nuevo2, Zoom2, Volcar2 and Borrar2.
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
    ''' Each detail entry control calls MoverLinea with itself and True when it gains focus, and
    ''' with False when it loses focus.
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
        ' Adding a line is refused while cmdGrabar shows "&GrabarMod." and a line is selected.
        ' Under Option Compare Text this caption check ignores case.
        If cmdGrabar.Text = "&GrabarMod." And Me.Linea <> 0 Then
            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
        Else
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Borrar2 uses the confirmed EliminarDetalle, not EliminarDetalle2.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
End Class
End Namespace
