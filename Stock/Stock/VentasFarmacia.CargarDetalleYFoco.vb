' Loads a stored sale into the pharmacy sales form and handles the keyboard, focus and hover
' behaviour of its header and detail-entry fields. AsignarDataBindsBuscar binds the header
' controls to the sale row just long enough to copy its values, then removes the bindings. It then
' loads the detail lines, adjustments, instalments and payment form in that order. CargarDetalle
' and CargaFacturaCobrar share one pattern: stage each reader row in the entry controls, append it
' through a builder routine, then clear the controls. The shared counter cuentacuota, zeroed just
' before CargaFacturaCobrar, decides between the instalment and cash display.
Imports MetroFramework
Imports Stock.Reportes.RepVentas
Imports System.Data.SqlClient
Imports Stock.Funcion
Imports System.IO.Ports
Imports System.Data.SqlTypes

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

#Region "Areas de Funciones y Procedimientos de los Datos Bindings"
    ''' <summary>
    ''' Fetches the sale for parametro_busqueda and the current company, then binds each header
    ''' control to a column of its "Table" table. The bindings are temporary and are removed once
    ''' the values have reached the controls.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Old bindings must go first, because WinForms throws when a second binding is added to an
        ' already bound property of the same control.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcionFarma(Val(parametro_busqueda), Principal.EmpCodigo)
        ' Text gets the visible number and Tag the internal code. The same pairing repeats for
        ' voucher, currency, route, seller, branch, condition, list, driver, order, centre and
        ' doctor, and later lookups read Tag as the key.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        'COMENZAMOS POR LA MONEDA
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' These two routines are called only after the currency number, code and description are
        ' bound.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        'PASAR LOS VALOR DECIMALES AL LOS TEXTBOX SIN PERDER CERO
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        'datos de comision
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))

        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))
        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCENTRO"))
        'Datos del Medico
        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMEDICO"))
        TextBox28.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODMEDICO"))
        Label59.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMEDICO"))

        ' Label57 first receives the bound clinic name, and is then rewritten below into a caption
        ' that also shows the file number.
        Label57.Text = ""
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLINICAORIGEN"))
        ' Looks up the client's file number for this branch, passing the branch filter through the
        ' company-code argument. An empty or "0" result falls back to the client-level number.
        ' Example: a branch value of "0" yields "Ficha Origen: " followed by the client's own
        ' number.
        Dim numficha As String = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)
        If numficha = "" Or numficha = "0" Then
            numficha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            Label57.Text = "Clínica Origen: " + Label57.Text.Trim + " - Ficha Origen: " + numficha
        Else
            Label57.Text = "Clínica Origen: " + Label57.Text.Trim + " - Ficha de Sucursal: " + numficha
        End If

        If numficha = "0" Then
            numficha = ""
        End If

        ' From here on the controls hold plain copies of the values, so edits no longer write back
        ' to dsMoverVentas.
        LimpiarDatabinds() 'IMPORTANTE LIMPIAR LOS DATABINDS, Compro que no funcionaba los datos del detalle
        LimpiarDatabindsMoneda()
        ' Each currency box is reformatted from its own current text. TxtMoneda9 and TxtMoneda12
        ' were not bound above, so they keep whatever they held before.
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        ' Detail, adjustments and instalments all read the sale number from TextBox1. cuentacuota
        ' is zeroed just before CargaFacturaCobrar because that routine only adds to it.
        CargarDetalle()
        CargarDetalleAjustes()
        cuentacuota = 0
        CargaFacturaCobrar()

        ' A sale with no instalment rows is a cash sale, as the radio selection below also shows.
        If cuentacuota = 0 Then
            ' A result above zero is treated as the income code of an existing collection, and
            ' that code is what CargarFormaDeCobro loads. Otherwise the payment-form controls are
            ' only cleared.
            Dim cobrado As String = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(Me.TextBox1.Text)) & "----", "", Principal.EmpCodigo)
            If CDbl(cobrado) > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(cobrado)
            Else
                limpiarFormaCobro()
            End If
        End If

        ' Example: two instalment rows leave cuentacuota at 2, so RadioButton2 is checked and
        ' RadioButton1 cleared.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' Both calls run last, after every header field, detail line and payment value is in
        ' place.
        IvaPredeterminado()
        saldocliente()
    End Sub
#End Region
#Region "Carga Detalle Cobranzas"

    ''' <summary>
    ''' Reads the instalment rows for the sale in TextBox1 and stages each one in the payment entry
    ''' controls, with the amount reformatted. Each row is appended through MakeDataSetCobranza and
    ''' the controls are cleared again. Every row adds one to cuentacuota, so the caller must reset
    ''' that counter beforehand.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        ' A fresh dataset each call keeps instalments from a previously shown sale from carrying
        ' over.
        myDataSet2 = New System.Data.DataSet()

        dr = sentVentas.drfaccob(Val(TextBox1.Text))

        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the first row's due date is kept. Example: three rows leave cuentacuota at
                ' 3 and fechaPV holding row one's due date.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While

        Finally
            ' The reader is closed and the grid style applied even when a row fails or no rows
            ' exist.
            dr.Close()

            MakeDataStyleCobranza()

        End Try

    End Sub

#End Region


#Region "Carga de Detalles de Venta"
    ''' <summary>
    ''' Copies each stored line of the sale into the detail entry controls and derives its amount,
    ''' then appends it with its order line through MakeDataSet. Afterwards it binds the grid to
    ''' detVentas with the cursor on the last row, or empties the grid when there are no lines.
    ''' </summary>
    Public Sub CargarDetalle()

        limpiarDetalle()

        myDataSet = New System.Data.DataSet()
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                'CantidadVenta
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim pre As Decimal
                ' Quantity and price are read back from the formatted text, which VB converts
                ' implicitly to Decimal.
                Dim cant As Decimal = TxtMoneda3.Text

                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                pre = TxtMoneda4.Text

                ' The line total goes to TxtMoneda6 when the row's iva is above zero and to
                ' TxtMoneda5 otherwise, with the other box set to 0. Example: price 1500, quantity
                ' 2, iva 10 gives TxtMoneda6 = 3000 and TxtMoneda5 = 0.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0

                    TxtMoneda6.TextoSQL(pre * cant)
                Else

                    TxtMoneda5.TextoSQL(pre * cant)

                    TxtMoneda6.Text = 0

                End If

                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))

                TxtMoneda28.TextoSQL(dr("costopromedio"))

                TxtMoneda19.TextoSQL(dr("IVA"))

                ' The same DESC column fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))

                TxtMoneda21.TextoSQL(dr("DESC"))

                ' TxtMoneda23 gets no reader value; its current text is only reformatted.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)

                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))
                ' The currency routines run after all per-row values are staged and before the row
                ' is appended.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                ' Clearing after each append keeps the next row from inheriting values it does not
                ' overwrite.
                MakeDataSet(dr("LINEAPEDIDO"))
                limpiarDetalle()
            End While

        Finally
            dr.Close()

            MakeDataStyle()
            Try
                ' The current cell is set to the last index. Example: four lines select row 3.
                If detVentas.Rows.Count <> 0 Then
                    Dim filas As Integer
                    dgDetalle.DataSource = myDataSet.Tables("detVentas")
                    filas = detVentas.Rows.Count - 1

                    Dim cell As New DataGridCell(filas, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' A grid binding error is shown to the user instead of stopping the load.
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Focus returns to the voucher-type field once loading ends.
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' The adjustment table is built first, and detAjustes is then taken from the query for the
    ''' sale number in TextBox1.
    ''' </summary>
    Private Sub CargarDetalleAjustes()

        MakeTableAjuste()
        detAjustes = sentVentas.DsRecorrerDetalleAjustes(Val(TextBox1.Text))

    End Sub
#End Region
#Region "Navegacion de los Botones"
    ''' <summary>
    ''' Each navigation button only delegates to its record-moving routine.
    ''' </summary>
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
#End Region
#Region "Area de Venta de Productos"
    ''' <summary>
    ''' Puts the marker text "linea" in txtFocus before focusing it, so code reacting to txtFocus
    ''' can tell which action asked for focus.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BuscarProductos()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Linea holds the selected line counted from 1, and 0 means none, which skips straight to the
    ''' grid refresh. On confirmation it deletes that row and every row whose CodProductoApoyo
    ''' equals TextBox9.Tag. It then renumbers Lin from 1 and recalculates the totals.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea = 0 Then
        Else
            Dim buscar_Click As New frmMensaje


            buscar_Click.lblMensaje.Text = "Desea eliminar el detalle del comprobante"


            buscar_Click.ShowDialog()


            If buscar_Click.DialogResult = DialogResult.Yes Then

                Dim indice As Integer
                Dim d1 As New System.Data.DataSet
                indice = Me.Linea - 1
                ' Linea is reset before deleting so no later code acts on the removed line.
                Linea = 0 'esto es llamar global para el indice
                Try
                    detVentas.Rows(indice).Delete()
                    detVentas.DefaultView.RowFilter = "CodProductoApoyo = " & TextBox9.Tag & " "


                    Dim i, b As Long

                    ' Each delete shrinks the filtered view, so b is lowered and i stepped back to
                    ' keep deleting at index 0. Example: three matches give three deletes at index
                    ' 0, after which i exceeds b and the loop ends.
                    b = detVentas.DefaultView.Count - 1

                    For i = 0 To b
                        If i > b Then
                            Exit For
                        Else
                            detVentas.DefaultView.Delete(i)
                            b = b - 1
                            i = i - 1
                        End If
                    Next

                    ' The filter is cleared so the renumbering and the grid see all remaining
                    ' rows.
                    detVentas.DefaultView.RowFilter = ""
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                Dim j As Integer = detVentas.Rows.Count - 1
                indice = 0
                Do While indice <= j
                    detVentas.Rows(indice)("Lin") = indice + 1
                    indice += 1
                Loop
                EstadoDetalle = 0
                MakeTotales()
                ' With no lines left, GroupBox2 and GroupBox7 become editable again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On refusal the row is unselected and focus returns to the product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            buscar_Click.Dispose()

        End If

        ' Refreshes the grid the same way as CargarDetalle, selecting the last line or emptying
        ' the grid.
        If detVentas.Rows.Count <> 0 Then
            Dim filas As Integer
            dgDetalle.DataSource = myDataSet.Tables("detVentas")
            filas = detVentas.Rows.Count - 1

            Dim cell As New DataGridCell(filas, 0)
            dgDetalle.CurrentCell = cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Each button is a pair of controls: moving over the first hides it and shows the second, and
    ''' leaving the second restores the first. Clicks are therefore handled on the second control,
    ''' which is the one under the pointer.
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
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' Places the caret after the trimmed text.
        TextBox9.Select(TextBox9.Text.Trim.Length, 0)
        ' Each of the six line-entry fields calls MoverLinea with True on entering and False on
        ' leaving.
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
#End Region
#Region "Area de Nuevo y Borrar"
    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' Writes the name of the routine to run into txtFocus, using the same marker mechanism as
        ' Volcar2_Click.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub
#End Region
#Region "Botones de Buscador"
    ''' <summary>
    ''' Characters not found in StringCadena are turned into 0 and swallowed. Enter moves to the
    ''' seller, '+' opens the client form and '*' opens the generic lookup. Both lookups apply only
    ''' while the field is editable.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        End If
        If Key = 13 Then
            TextBox7.Focus()
        End If
        If Key = 43 And Not TextBox2.ReadOnly Then
            Dim buscarClientes As New ClienteMostrador2
            If Label19.Text = "" Then
                buscarClientes.TextBox2.Text = ""
            Else
                buscarClientes.TextBox2.Text = TextBox2.Text
                ' The surname is found by matching the label's full name against the trimmed
                ' surname joined to the first name.
                buscarClientes.TextBox4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES WITH (NOLOCK)", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", Label19.Text, Principal.EmpCodigo)
            End If

            If buscarClientes.ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox2.Text = buscarClientes.TextBox2.Text
                Label19.Text = buscarClientes.TextBox4.Text
            Else
                ' Cancelling the client form clears the code, number and name.
                TextBox2.Tag = 0
                TextBox2.Text = ""  'Y SI NO LA ENCUENTRA POR NRO FAVOR QUE LO VACIE
                Label19.Text = ""
            End If
            buscarClientes.Dispose()
            Me.Enabled = True
            TextBox2.Focus()
            ' Re-running the validation handler applies the same checks as leaving the field by
            ' hand, and setting Key to 0 swallows the '+'.
            TextBox2_Validated(sender, e)
            Key = 0
        End If
        If Key = 42 And Not TextBox2.ReadOnly Then
            ' Lists clients of the company whose ESTADOCLIENTE is not 1, with extra columns for
            ' file number, ID card, RUC and birth date in SQL Server style 103 (dd/mm/yyyy).
            MdBuscador.Buscar_Tabla_Ultimo("CLIENTES WITH (NOLOCK)", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "ISNULL(ESTADOCLIENTE, 0) <> 1 AND CODEMPRESA =", "", "", "NUMFICHA", "Nro.Ficha", "NUMCEDULA", "Cédula", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento")
            ' A key of 0 means nothing was chosen, so the client fields are blanked.
            If MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0
                TextBox2.Text = ""  'Y SI NO LA ENCUENTRA POR NRO FAVOR QUE LO VACIE
                Label19.Text = ""
            Else
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                ' clienteKey is set only when a client is picked through the '*' lookup.
                clienteKey = "1"
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the date field. '*' opens the voucher-type lookup, and a choice fills code,
    ''' number and description while no choice leaves them as they were.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then

            TextBox5.Focus()

        End If
        If Key = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas = 0 Then
            Else
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter goes to the date field when there is no linked order (lblPedido.Tag of 0), and
    ''' otherwise straight to the save button.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' The slash goes into TextBox5 only when TextBox5 itself has the key.
        If Key <> 8 And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If Key = 13 Then
            If Val(lblPedido.Tag) = 0 Then
                TextBox5.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a dd/mm/yyyy mask as digits are typed: at length 2 or 5 a slash is appended before
    ''' the digit lands. Example: "12" then '3' becomes "12/3". Enter moves on to the condition
    ''' field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key >= 48 And Key <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If Key = 13 Then
            TextBox24.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

End Class
End Namespace
