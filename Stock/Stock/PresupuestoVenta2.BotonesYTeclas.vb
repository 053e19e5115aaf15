' Loads one sales quote into the form, fills its detail grid and drives keyboard and mouse
' movement between the entry fields. AsignarDataBindsBuscar fetches the header for the quote
' number in TextBox1 and binds the header controls to it. It then calls CargarDetalle, which
' rebuilds myDataSet by copying each stored line into the line-entry controls, recalculating it
' and appending it through MakeDataSet. Enter moves focus along a fixed chain of fields, '*' opens
' a lookup through buscar_tabla whose chosen key comes back in Campo_clave_tablas, and Up/Down
' arrows move between line fields. Committing a line and adding a new one are handed off by
' setting txtFocus.Text to a command string and focusing txtFocus.
Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports TxtMoneda
Imports Fecha
Imports SentPresupuestoVenta

Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Lookup fields bind two properties to the same row: Text gets the visible number, Tag gets
    ''' the internal key, and a label beside the field gets the description. The keyboard lookups
    ''' further down fill Tag, Text and label the same way, so a field looks the same whether it was
    ''' loaded or picked by hand.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' The old dataset is disposed and cleared before the reference is replaced with the new
        ' query result for the same company (EmpCodigo).
        dsMoverPresupuestoVentas.Dispose()
        dsMoverPresupuestoVentas.Clear()
        ' Val on the trimmed text turns an empty or non-numeric quote number into 0 instead of
        ' raising an error.
        dsMoverPresupuestoVentas = sentPresupuestoVenta.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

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

        ' TextBox8 carries the status code in Text and the sale key in Tag. The status labels
        ' below read both.
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.ESTADO"))
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODVENTAS"))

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

        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.NUMRUTA"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverPresupuestoVentas, "Table.CODRUTA"))
        Label25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DESRUTA"))

        TxtMoneda13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverPresupuestoVentas, "Table.DIASVENCIMIENTO"))

        ' These run only after every binding is in place. The control texts read below are
        ' whatever these calls leave behind.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        'cargar valores de textos moneda
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        ' Each money box is given its own current text through TextoSQL, so the value goes through
        ' the control's conversion instead of staying as the raw bound string. TxtMoneda9 and
        ' TxtMoneda12 are passed through here too, though they are not bound above.
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)

        ' Both labels are blanked first, so a status outside 1–5 shows nothing. This includes an
        ' empty status, which Val turns into 0.
        Label22.Text = "" : Label23.Text = ""

        ' Status codes map to labels as follows: 1 Pendiente, 2 Aceptado, 3 Rechazado, 4
        ' Facturado, 5 Facturado e Impreso. Only 4 and 5 also fill Label23.
        If Val(TextBox8.Text.Trim) = 1 Then
            Label22.Text = "Pendiente"
            Label23.Text = ""
        End If
        If Val(TextBox8.Text.Trim) = 2 Then
            Label22.Text = "Aceptado"
            Label23.Text = ""
        End If
        If Val(TextBox8.Text.Trim) = 3 Then
            Label22.Text = "Rechazado"
            Label23.Text = ""
        End If
        If Val(TextBox8.Text.Trim) = 4 Then
            Label22.Text = "Facturado"
            ' For invoiced quotes the sale number is read from VENTAS using the key in
            ' TextBox8.Tag and joined with no space. A NUMVENTA of 1203 gives "VENTA Nº1203".
            Label23.Text = "VENTA Nº" + sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox8.Tag, EmpCodigo)
        End If
        If Val(TextBox8.Text.Trim) = 5 Then
            Label22.Text = "Facturado e Impreso"
            Label23.Text = "VENTA Nº" + sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", TextBox8.Tag, EmpCodigo)
        End If

        '17/06/2014
        CargarDetalle()

        ' MODALIDADPAGO 1 checks RadioButton2. Any other value, including an empty one, checks
        ' RadioButton1. Both buttons are set explicitly so no earlier state carries over.
        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        '25/06/2014
        IvaPredeterminado()
    End Sub

    ''' <summary>
    ''' The line-entry controls serve as a staging area. Each stored line is written into them,
    ''' converted by the currency routines, appended by MakeDataSet from their values, and cleared
    ''' before the next row. A change to which control holds which value must be matched in
    ''' MakeDataSet.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()

        ' A fresh DataSet is built every call, so lines from a previously shown quote never remain
        ' in the grid.
        myDataSet = New DataSet

        ' Detail rows are fetched by the same quote number (TextBox1) as the header, not by the
        ' bound header fields.
        dr = sentPresupuestoVenta.drDetalle(Val(TextBox1.Text))

        MakeTable()

        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDAD"))
                Dim precio_unitario As Decimal
                Dim cantidad_item As Decimal
                ' Quantity is read back from the control after TextoSQL has converted it, so the
                ' arithmetic uses the same value the box shows.
                cantidad_item = CDec(TxtMoneda3.Text)
                'precio unitario
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                ' The price is taken from the box's text after TextoSQL and converted implicitly
                ' to Decimal.
                precio_unitario = TxtMoneda4.Text

                ' The line total goes into only one of two boxes. A line with iva above 0 fills
                ' TxtMoneda6, otherwise TxtMoneda5. For example, price 100, quantity 3 and iva 10
                ' give TxtMoneda6 = 300 and TxtMoneda5 = 0.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio_unitario * cantidad_item)
                Else
                    TxtMoneda5.TextoSQL(precio_unitario * cantidad_item)
                    TxtMoneda6.Text = 0
                End If

                ' The product's currency key is kept in TextBox10.Tag and precioventalista in a
                ' field. Both are set before DecimalCotizacionProducto and
                ' CotizacionMonedaProducto run, as are the iva, coefficient and discount boxes.
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda20.Text = 0
                TxtMoneda18.Text = dr("costoultimo")
                Dim iva As Decimal = dr("IVA")
                Dim coheficiente As Decimal = dr("COHEFICIENTE")
                TxtMoneda19.Text = iva
                ' TxtMoneda20 is zeroed earlier and then overwritten here with the row's
                ' COHEFICIENTE, so the stored value is what remains.
                TxtMoneda20.Text = coheficiente
                TxtMoneda21.Text = dr("DESCUENTO")
                TxtMoneda29.TextoSQL(dr("DESCUENTO"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                precioventalista = dr("precioventalista")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' The order matters. MakeDataSet must read the controls before limpiarDetalle
                ' clears them, otherwise an empty line would be appended.
                MakeDataSet()
                limpiarDetalle()
            End While

        Finally
            ' The Finally block closes the reader and sets up the grid even if reading a row
            ' throws. With no Catch at this level, that exception still propagates after the block
            ' runs.
            dr.Close()
            MakeDataStyle()
            Try
                ' When lines exist, the grid shows the table and the current cell moves to the
                ' last row, column 0. Four lines give cell (3, 0). With no lines, the styles and
                ' data source are removed so an empty grid is shown.
                If detPresupuestoVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                    Dim y As Integer = detPresupuestoVentas.Rows.Count - 1
                    Dim cell As New DataGridCell(y, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If


            Catch ex As Exception
                ' Errors during grid setup are shown in a message box and not rethrown.
                MsgBox("Error" & vbCrLf & ex.Message)
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' The toolbar buttons only forward to the form's own Nuevo, Grabar, Cancelar, Eliminar and
    ''' navigation methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>
    ''' There is no Handles clause here, so this runs only if the event is wired up somewhere else.
    ''' </summary>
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
    ''' Sends the same "linea" request through txtFocus as pressing Enter in the price box
    ''' (TxtMoneda4), so both paths commit the current line the same way.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' Opens the product search, then returns focus to the barcode box so entry continues at
        ' the start of the line.
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea is the 1-based number of the selected line, and 0 means none is selected. In that case
    ''' no dialog appears and only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        '======================================================================================================
        'ELIMINAR DETALLE
        '======================================================================================================

        If Linea = 0 Then
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el detalle del Pedido ??"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim i As Integer
                Dim dsDetalle As New DataSet

                ' The row index is Linea − 1. Linea is reset to 0 before the delete, so a delete
                ' that fails does not leave a line selected.
                i = Linea - 1
                Linea = 0
                Try
                    detPresupuestoVentas.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' Lines are renumbered by position, so each row's Lin ends up as its index + 1
                ' with no gaps.
                For i = 0 To detPresupuestoVentas.Rows.Count - 1
                    detPresupuestoVentas.Rows(i).Item("Lin") = i + 1
                Next i
                EstadoDetalle = 0

                ' Totals are recalculated after the line set changes.
                MakeTotales()

                ' GroupBox2 and GroupBox7 are enabled again only once the last line has been
                ' removed.
                If detPresupuestoVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' When the user answers No, the grid row is unselected and focus returns to the
                ' barcode box. The entry controls are cleared in both branches.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            msg.Dispose()
        End If
        ' This refresh repeats the one at the end of CargarDetalle: select the last row, or empty
        ' the grid when no lines remain.
        If detPresupuestoVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
            Dim y As Integer = detPresupuestoVentas.Rows.Count - 1
            Dim cell As New DataGridCell(y, 0)
            dgDetalle.CurrentCell = cell

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each hover pair swaps two overlapping images. Moving over the "1" image hides it and shows
    ''' the "2" image, and leaving the "2" image swaps them back. Clicks are handled only on the "2"
    ''' images, so a click works only while the pointer is over one.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        ' Crear efecto de boton Nuevo
        ' Algortimo para efecto de nuevo boton
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        ' Crear efecto de boton Zoom
        ' Algortimo para efecto de Zoom
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        ' Crear efecto de boton Volcar
        ' Algortimo para efecto de Volcar
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    '================================================
    '         Movimiento entre textbox
    '================================================

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The six line-entry controls call MoverLinea with True when they gain focus and False
        ' when they lose it.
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
        ' While a line is being modified ("&GrabarMod." with Linea not 0), a new line cannot be
        ' started. Otherwise the request goes through txtFocus as "agregarNuevoDetalle()".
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

    '===================================================================================================================
    '  Eventos Keypress
    '===================================================================================================================

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any character not found in StringCadena is set to 0 and swallowed. Because this check
        ' comes first, Enter (13) and '*' (42) act only if StringCadena contains them.
        Dim Car As Short

        Car = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Car)) = 0 Then
            Car = 0
        Else
            ' Enter jumps from the client field to TextBox18, and '*' opens the client lookup.
            If Car = 13 Then TextBox18.Focus()
            If Car = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")     'Ok
                ' A Campo_clave_tablas of 0 means no client was picked, so Tag, Text and label are
                ' cleared together. Otherwise the number and full name are read from CLIENTES by
                ' the chosen key.
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                End If
                ' Marking the key as handled keeps the '*' out of the text box.
                e.Handled = 1

            End If
        End If
        ' In this handler Car is 0 for every rejected character. In the handlers below, Car is 0
        ' only for a NUL key.
        If Car = 0 Then e.Handled = 1

    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        ' The header Enter chain runs TextBox3 → TextBox4 → TextBox5 → TextBox6 → TextBox2 →
        ' TextBox18. The rate boxes run TxtMoneda1 → TxtMoneda2 → TextBox7.
        If Car = 13 Then TextBox4.Focus()
        If Car = 42 Then
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")     'Ok

            ' This uses the same zero check as the client lookup, so cancelling clears the
            ' document-type field and its label.
            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = 1

        End If
        If Car = 0 Then e.Handled = 1

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        If Car = 13 Then TextBox5.Focus()
        If Car = 0 Then e.Handled = 1

    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        ' A slash is appended when the text reaches 2 or 5 characters, when the key is a digit
        ' (48-57). Typing 01062014 therefore gives 01/06/2014.
        If Car >= 48 And Car <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            ' AppendText runs before the pressed digit is inserted, because KeyPress fires before
            ' the character is placed. Text "01" followed by the key 0 becomes "01/0".
            TextBox5.AppendText("/")
        End If
        If Car = 13 Then TextBox6.Focus()
        If Car = 0 Then e.Handled = 1

    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        ' En el KeyPress del Codigo de Moneda...
        Dim Car As Short

        Car = Asc(e.KeyChar)
        ' The currency lookup stores the returned key in Tag and fetches both the number and the
        ' description by it, without the zero check used for clients and document types.
        If Car = 42 Then
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")       'Ok
            TextBox6.Tag = Campo_clave_tablas
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            e.Handled = 1

        End If
        If Car = 13 Then TextBox2.Focus()
        If Car = 0 Then e.Handled = 1
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)

        If Car = 13 Then TxtMoneda2.Focus()
        If Car = 0 Then e.Handled = 1
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        If Car = 13 Then TextBox7.Focus()
        If Car = 0 Then e.Handled = 1
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        ' '*' opens the product search only while cmdGrabar is enabled, but the '*' is swallowed
        ' either way.
        If Car = 42 Then
            If cmdGrabar.Enabled Then
                BuscarProductos()
            End If
            e.Handled = 1
        End If

        ' Enter on an empty barcode opens the product search. With a barcode present, focus moves
        ' to TextBox21 instead.
        If Car = 13 Then
            If TextBox9.Text.Trim() = "" Then
                BuscarProductos()
            Else
                TextBox21.Focus()
            End If

        End If
        If Car = 0 Then e.Handled = 1

    End Sub
    ''' <summary>
    ''' The arrow keys follow their own route, separate from Enter. Up goes back to the salesperson
    ''' field (TextBox7) and Down goes to quantity.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox7.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        If Car = 13 Then TxtMoneda3.Focus()
        If Car = 0 Then e.Handled = 1

    End Sub

    ''' <summary>
    ''' From the description box, Up goes back to the barcode and Down skips straight to quantity.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        ' Enter in the quantity box jumps to the discount box TxtMoneda29, while Down goes to the
        ' price box TxtMoneda4.
        If Car = 13 Then
            TxtMoneda29.Focus()
        End If
        If Car = 0 Then e.Handled = 1

    End Sub

    ''' <summary>
    ''' From quantity, Up returns to the barcode, skipping the description box.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox9.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)

        ' Enter in the price box commits the line by sending "linea" through txtFocus, the same
        ' request used by the Volcar button.
        If Car = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Car = 0 Then e.Handled = 1

    End Sub

    ''' <summary>
    ''' Arrow keys step between the line's price and amount boxes: up to quantity, down to
    ''' TxtMoneda5.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TxtMoneda3.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Car As Short

        Car = Asc(e.KeyChar)
        ' Enter in the exempt-amount box moves to TxtMoneda6, the box that holds the line total
        ' when iva is above 0.
        If Car = 13 Then TxtMoneda6.Focus()
        If Car = 0 Then e.Handled = 1

    End Sub


End Class
End Namespace
