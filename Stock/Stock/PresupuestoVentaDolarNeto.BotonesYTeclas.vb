' Loads a saved sales budget into the form and handles the buttons and keys used to move through
' it and edit its detail lines. AsignarDataBindsBuscar binds the header controls to a dataset
' fetched by the code in TextBox1, copies the values, then removes the bindings. It then calls
' CargarDetalle, which replays each stored detail row through the same entry controls used for
' typing a line, appending it with MakeDataSet. The detail table detPresupuestoVentas, myDataSet
' and the selected line number Linea are shared by loading, deleting and the grid refresh. Several
' handlers put a command word in txtFocus before focusing it, so the word is in place when focus
' arrives.
Option Compare Text

Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports MetroFramework


Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads the budget whose code is in TextBox1.Text, not the one given by the argument; Val
    ''' turns non-numeric text into 0.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Int64)

        ' Existing bindings must go first: Windows Forms throws if a second binding is added for a
        ' property that is already bound, such as Text.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()

        ' Every binding path below starts with "Table.", so the returned dataset must name its
        ' table "Table" or each Add call fails.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(CType(Val(TextBox1.Text.Trim), Long), EmpCodigo)

        ' Text shows the visible number and Tag holds the internal code; the client, voucher,
        ' currency, seller and branch fields all follow this pairing.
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

        ' Runs once the currency controls already hold the loaded record's values, because adding
        ' a binding pushes the current row into the control.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))

        'cotizacion y monedas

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

        Dim CodigoVentas As Long

        ' Follows the budget to its linked sale, then to that sale's voucher type, so Label23 ends
        ' up as the voucher number, a space, and the sale number.
        CodigoVentas = sentFuncion.Validar_Tabla("CODVENTAS", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(Val(TextBox1.Text.Trim)), EmpCodigo, True)

        Dim codcomprobante As Long
        codcomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", CodigoVentas, EmpCodigo, True)

        Label23.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, EmpCodigo, True)
        Label23.Text = Label23.Text.Trim + " " + sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", CodigoVentas, EmpCodigo, True)
        ' With no row loaded, the combo keeps whatever it showed for the previous record.
        If dsMoverPresupuestoVentas.Tables(0).Rows.Count > 0 Then
            If dsMoverPresupuestoVentas.Tables(0).Rows(0).Item("CODMOTIVOPRESUPUESTOPERDIDO") <> 0 Then
                cbx_motivoPPerdido.SelectedValue = dsMoverPresupuestoVentas.Tables(0).Rows(0).Item("CODMOTIVOPRESUPUESTOPERDIDO")
            Else
                ' A zero reason leaves no item chosen; SelectedIndex -1 blanks the combo even if
                ' some item has value 0.
                cbx_motivoPPerdido.SelectedValue = 0
                cbx_motivoPPerdido.SelectedIndex = -1
            End If
        End If
        ' Unbinding here keeps the copied text in the controls, stops later edits from writing
        ' back into dsMoverPresupuestoVentas, and lets the next search bind again.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextoSQL re-formats each money box from its current text; TxtMoneda9 and TxtMoneda12
        ' were not bound above, so they are re-formatted from whatever they already held.
        TxtMoneda1.TextoSQL(DirectCast(TxtMoneda1, TextBox).Text)
        TxtMoneda2.TextoSQL(DirectCast(TxtMoneda2, TextBox).Text)
        TxtMoneda7.TextoSQL(DirectCast(TxtMoneda7, TextBox).Text)
        TxtMoneda8.TextoSQL(DirectCast(TxtMoneda8, TextBox).Text)
        TxtMoneda9.TextoSQL(DirectCast(TxtMoneda9, TextBox).Text)
        TxtMoneda10.TextoSQL(DirectCast(TxtMoneda10, TextBox).Text)
        TxtMoneda11.TextoSQL(DirectCast(TxtMoneda11, TextBox).Text)
        TxtMoneda12.TextoSQL(DirectCast(TxtMoneda12, TextBox).Text)
        TxtMoneda17.TextoSQL(DirectCast(TxtMoneda17, TextBox).Text)
        ' The detail is loaded only after the header, since CargarDetalle reads the budget code
        ' from TextBox1 as well.
        CargarDetalle()

        ' TextBox13 holds the bound MODALIDADPAGO; the comparison converts its text to a number,
        ' so it must hold numeric text. Value 1 selects RadioButton2 and any other value selects
        ' RadioButton1.
        If TextBox13.Text = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
    End Sub
    'CARGA DETALLE EN LA GRILLA
    Public Sub CargarDetalle()
        ' Rebuilds the grid from the database. Each stored line is written into the line-entry
        ' controls, converted and appended by MakeDataSet, then the controls are cleared, so
        ' loaded lines take the same path as lines typed by hand.
        limpiarDetalle()

        ' A new DataSet on each call, so lines from the previously shown budget do not remain in
        ' the grid.
        myDataSet = New DataSet

        dr = sentPresupuestoVenta.drDetalle(CType(Val(TextBox1.Text), Long))

        MakeTable()


        Try

            Do While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDAD"))
                Dim precio As Decimal
                Dim cantidad As Decimal

                ' Quantity is read back from TxtMoneda3 after TextoSQL formats it, so it is the
                ' displayed value.
                cantidad = TxtMoneda3.Text

                precionetociva = sentFuncion.Ajuste(CDec(dr.Item("PRECIONETOIVA")), 2)
                preciobrutosiva = dr.Item("PRECIOVENTABRUTO")

                ' Price also goes through TxtMoneda4's formatting and is read back, so the line
                ' amount uses the displayed price.
                TxtMoneda4.TextoSQL(CStr(dr.Item("PRECIOVENTABRUTO")))
                precio = CType(TxtMoneda4.Text, Decimal)
                ' Taxed lines put the amount in TxtMoneda6 and zero in TxtMoneda5; lines with iva
                ' 0 do the reverse. Example: price 10.50 and quantity 3 give 31.50 in TxtMoneda6
                ' when iva is 10, or in TxtMoneda5 when iva is 0.
                If dr.Item("iva") > 0 Then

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
                precioventalista = dr.Item("precioventalista")
                ' Currency handling for the product runs before MakeDataSet, so the row is
                ' appended with the converted values.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                ' Clearing after each append makes every row start from empty entry controls.
                limpiarDetalle()
            Loop

        Finally
            ' The reader is closed and the grid is restyled even when a row fails partway through
            ' the loop.
            dr.Close()

            MakeDataStyleConColor()
            Try

                ' With rows, the grid is bound and moved to the last line; with none, its styles
                ' and source are removed so it shows nothing.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim lastRow As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim lastCell As New DataGridCell(lastRow, 0)
                    dgDetalle.CurrentCell = lastCell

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

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        ' Asks for the typed line to be committed by passing "linea" through txtFocus.
        txtFocus.Text = "linea"
        txtFocus.Focus()


    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' Product search runs in boutique mode only when the branch code in TextBox17.Tag equals
        ' 24.
        Dim codBoutique As Boolean = TextBox17.Tag = 24
        BuscarProductos(presupuestoboutique, codBoutique)
        TextBox9.Focus()

    End Sub


    Private Sub EliminarDetalle()
        If Linea <> Nothing Then
            Dim dlgMensaje As New frmMensaje

            dlgMensaje.lblMensaje.Text = "Desea eliminar el detalle del Presupuesto ??"
            dlgMensaje.ShowDialog()
            If dlgMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim NFila As Integer
                Dim ds2 As New DataSet
                NFila = Linea - 1
                ' Linea is reset before the delete so no later code keeps pointing at the removed
                ' line.
                Linea = Nothing
                Try

                    detPresupuestoVentas.Rows(NFila).Delete()

                Catch ex As Exception
                    ' An index outside the table lands here and is reported as no line selected.
                    Mensaje("Seleccione una linea!")
                End Try
                For NFila = 0 To detPresupuestoVentas.Rows.Count - 1
                    detPresupuestoVentas.Rows(NFila).Item("Lin") = NFila + 1
                Next

                EstadoDetalle = Nothing
                ' Totals are recalculated after renumbering so they reflect the remaining rows.
                MakeTotales()

                ' With the last line gone, the header groups and the client field are editable
                ' again.
                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                    TextBox2.ReadOnly = False
                End If

            Else
                ' On No, the grid row is only unselected and focus returns to the product code
                ' box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            dlgMensaje.Dispose()

        End If
        ' The grid is rebound whether or not anything was deleted, using the same rule as the end
        ' of CargarDetalle.
        If detPresupuestoVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim lastRow As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim lastCell As New DataGridCell(lastRow, 0)
            dgDetalle.CurrentCell = lastCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Deletes without asking, and always takes the last row rather than the selected one, as long
    ''' as some line is selected.
    ''' </summary>
    Private Sub EliminarDetalle2()
        If Linea <> Nothing Then

            ' Linea is overwritten with the row count, so with 5 rows the row at index 4 is
            ' removed. With 0 rows the index is -1, which is caught and reported.
            Linea = detPresupuestoVentas.Rows.Count

            Dim NFila As Integer
            Dim ds2 As New DataSet
            NFila = Linea - 1
            Linea = Nothing
            Try

                detPresupuestoVentas.Rows(NFila).Delete()

            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try
            For NFila = 0 To detPresupuestoVentas.Rows.Count - 1
                detPresupuestoVentas.Rows(NFila).Item("Lin") = NFila + 1
            Next

            EstadoDetalle = Nothing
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
            Dim lastRow As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim lastCell As New DataGridCell(lastRow, 0)
            dgDetalle.CurrentCell = lastCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Each button is a pair of images: the first shows normally and the second while the mouse is
    ''' over it. The click handlers are on the second image, because it is the one under the mouse.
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
    ''' Each of the six line-entry controls calls MoverLinea with True when it gains focus and False
    ''' when it loses it.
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

        ' With Option Compare Text this caption test ignores case. While a selected line is being
        ' modified, a new line cannot be started.
        If cmdGrabar.Text = "&GrabarMod." And Linea <> Nothing Then

            Mensaje("No puede agregar nuevo detalle sin antes actualizar la linea a modificar !!")
            Exit Sub

        End If
        ' The new-line request also goes through txtFocus, as a command word set before it takes
        ' focus.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click

        EliminarDetalle()

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Ndx As Short

        ' Any character missing from StringCadena is set to 0 and swallowed at the end. Enter, '*'
        ' and '+' are acted on only if StringCadena contains them, because this filter runs first.
        Ndx = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Ndx)) = 0 Then Ndx = Nothing

        If Ndx = 13 Then TextBox7.Focus()
        ' '*' (code 42) opens the client lookup unless the field is read-only, and is always
        ' swallowed. The lookup returns its choice in Campo_clave_tablas and related fields, and
        ' "0" means nothing was chosen.
        If Ndx = 42 Then
            If Not TextBox2.ReadOnly Then

                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "TELEFONO", "Teléfono", "", "", "", "")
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

        ' '+' (code 43) turns the typed client number into its code. When a client is found it is
        ' loaded and the key is swallowed; otherwise the '+' is typed into the box.
        If Ndx = 43 Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo, True)
            If TextBox2.Tag <> 0 Then
                CargarCliente(1)
                Ndx = Nothing
            End If
        End If

        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        If Ndx = 13 Then TextBox4.Focus()

        ' '*' opens the voucher-type lookup and is always swallowed; a zero key leaves the current
        ' voucher unchanged. Every other key passes through unfiltered.
        If Ndx = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            Ndx = Nothing
        End If


        ' In this and the other handlers, only a character code of 0 reaches this suppression
        ' line.
        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        If Ndx = 13 Then TextBox2.Focus()

        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ndx As Short

        ndx = Asc(e.KeyChar)

        ' Digit keys add a slash before being inserted once the text is 2 or 5 characters long,
        ' because KeyPress fires before the character is added. Example: typing 1, 2, 3 gives
        ' "12/3".
        If ndx >= 48 And ndx <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then
                TextBox5.AppendText("/")
            End If
        End If
        If ndx = 13 Then TextBox2.Focus()

        If ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        ' Enter moves from the first rate box to the second, then on to the seller field.
        If Ndx = 13 Then TxtMoneda2.Focus()

        If Ndx = Nothing Then e.Handled = True

    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        If Ndx = 13 Then TextBox7.Focus()

        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        ' '*' opens product search only while cmdGrabar is enabled; the key is swallowed either
        ' way.
        If Ndx = 42 Then
            If cmdGrabar.Enabled Then
                Dim codBoutique As Boolean = TextBox17.Tag = 24
                BuscarProductos(presupuestoboutique, codBoutique)
            End If
            e.Handled = True
        End If

        If Ndx = 13 Then TxtMoneda3.Focus()

        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        ' Arrow keys move through the line-entry fields: product code, quantity, price, then the
        ' two amount boxes. Down from the last amount box wraps back to the product code.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()

        End Select

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)


        If Ndx = 13 Then TxtMoneda3.Focus()

        If Ndx = Nothing Then e.Handled = True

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
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        If Ndx = 13 Then TxtMoneda4.Focus()

        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        ' Enter on the price commits the line through txtFocus, as the Volcar button does.
        If Ndx = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Ndx = Nothing Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select

    End Sub


    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim ndx As Short
        ndx = Asc(e.KeyChar)
        ' Enter moves from the first amount box to the second, which commits the line on its own
        ' Enter.
        If ndx = 13 Then TxtMoneda6.Focus()


        If ndx = Nothing Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Ndx As Short

        Ndx = Asc(e.KeyChar)

        ' Enter on the last amount box commits the line the same way as Enter on the price.
        If Ndx = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()


        End If

        If Ndx = Nothing Then e.Handled = True

    End Sub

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
