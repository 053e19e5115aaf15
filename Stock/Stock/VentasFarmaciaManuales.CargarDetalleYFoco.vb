' Loads a stored sale into this form and drives the keyboard, focus and hover behaviour of its
' fields. AsignarDataBindsBuscar fetches the header row, copies its columns into controls through
' temporary bindings, then chains CargarDetalle, CargarDetalleAjustes and CargaFacturaCobrar, each
' keyed by Val(TextBox1.Text), and finally picks the payment mode from the instalment count.
' CargarDetalle and CargaFacturaCobrar both use entry controls as a staging area: each reader row
' is written into them, passed on to MakeDataSet or MakeDataSetCobranza, and the controls are
' cleared again. EliminarDetalle removes a line and its linked rows from detVentas, renumbers the
' rest and refreshes totals and grid. The remaining handlers swap hover images, route clicks, move
' focus on Enter and open lookups on '+' and '*'.
Imports Stock.VentasMaquinas
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports MetroFramework

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches the record for parametro_busqueda through DsRecorrerDescripcionFarma and shows it.
    ''' Every column is pulled into a control's Text or Tag by a Binding, and the bindings are
    ''' dropped again further down. The lookups and loads that follow read keys left in those
    ''' controls, such as TextBox2.Tag and txtNumSucursal.Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Runs before any binding is added. WinForms throws when a second Binding targets a
        ' property that is already bound, and every control below was bound by the previous load.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The member path 'Table.X' used below names the first table of the returned DataSet,
        ' 'Table' being the default name a data adapter gives. The bindings show that table's
        ' current row, which is the first row after a fresh fill.
        dsMoverVentas = sentVentas.DsRecorrerDescripcionFarma(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        ' Text carries the visible number and Tag the internal code. The same pairing repeats for
        ' voucher type, currency, route, seller, branch and the other lookups below, and the card
        ' lookup further down reads the Tags.
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))

        ' Placed after the currency fields are bound, so anything these calls read from TextBox6
        ' already holds the loaded record's values.
        Call DecimalMoneda()
        Call DecimalCotizacion()

        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))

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
        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMEDICO"))
        TextBox28.DataBindings.Add(New Binding("TAG", dsMoverVentas, "Table.CODMEDICO"))
        Label59.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMEDICO"))

        'Para mostrar la clínica de origen de la venta y el número de ficha del cliente en la sucursal o, si no tiene, el de origen
        Label57.Text = ""
        ' The binding fills Label57 with the raw clinic name; the lines below read it back and
        ' overwrite the Text with the composed caption.
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLINICAORIGEN"))
        ' Branch card number first: the last argument appends ' AND CODSUCURSAL = ' plus
        ' txtNumSucursal.Tag to EmpCodigo, narrowing the lookup to this client in the loaded
        ' branch.
        Dim lrs = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)
        ' An empty or '0' result counts as no branch card, so the client's own NUMFICHA from
        ' CLIENTES is shown instead, labelled as the origin card. Example: with no CLIENTESFICHAS
        ' row the caption reads 'Clínica Origen: <clinic> - Ficha Origen: <number from CLIENTES>'.
        If lrs = "" Or lrs = "0" Then
            lrs = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha Origen: " & lrs
        Else
            Label57.Text = "Clínica Origen: " & Label57.Text.Trim & " - Ficha de Sucursal: " & lrs
        End If
        If lrs = "0" Then lrs = ""

        ' Runs again only after every bound value has reached the controls and the clinic caption
        ' is composed; the steps below work from the controls' Text and Tag.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each currency box is handed its own current text, including TxtMoneda9 and TxtMoneda12,
        ' which nothing above binds. All eight are reprocessed by TextoSQL after the bindings are
        ' gone.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Detalle
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        CargarDetalle()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Ajustes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Call CargarDetalleAjustes()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Cargar cuotas por cobrar
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        cuentacuota = 0
        ' CargaFacturaCobrar adds one to cuentacuota per instalment row and never resets it, hence
        ' the zero just above. The resulting count decides both the payment block and the radio
        ' buttons.
        Call CargaFacturaCobrar()
        ' The payment form is loaded only for a cash sale, that is, when this record has no
        ' instalment rows.
        If cuentacuota = 0 Then
            Dim vas12 As String
            vas12 = Funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            ' Val gives 0 for an empty or non-numeric lookup result, so a missing CODINGRESO ends
            ' in the branch that only clears the payment section.
            If Val(vas12) > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(vas12)
            Else
                limpiarFormaCobro()
            End If
        End If
        ' Exactly one radio button ends up checked: RadioButton2 when at least one instalment row
        ' was loaded, RadioButton1 otherwise.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        Call IvaPredeterminado()

        saldocliente()

    End Sub
    ''' <summary>
    ''' Rebuilds the instalment list for Val(TextBox1.Text). Each reader row is staged in
    ''' TxtMoneda16 (number), TxtMoneda13 (amount) and TextBox25 (due date), handed to
    ''' MakeDataSetCobranza, and the staging fields are cleared. The caller must zero cuentacuota
    ''' first; with three rows it ends at 3 and fechaPV holds the first row's due date.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        ' The Try starts after drfaccob has returned. The Finally therefore closes the reader and
        ' styles the grid even when a row fails to convert, while an exception from drfaccob
        ' itself skips both.
        Try
            Do While dr.Read
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the row that brings the count to 1 sets fechaPV, which is the first row
                ' only when cuentacuota entered at zero.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Loop
        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the sale lines from drDetalle(Val(TextBox1.Text)), using the line entry controls as
    ''' a staging area. Each reader row is written into TextBox9, TextBox10 and the TxtMoneda
    ''' fields, MakeDataSet is called with its LINEAPEDIDO, and limpiarDetalle clears the fields
    ''' before the next row.
    ''' </summary>
    Public Sub CargarDetalle()

        ' Cargar detalle
        limpiarDetalle()

        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))

        MakeTable()
        Try
            Do While dr.Read
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))

                Dim cantidadVentas As Decimal
                Dim precioc As Decimal

                ' Implicit String-to-Decimal conversion. If this or the CDec below fails, the
                ' exception leaves the loop, and the Finally still closes the reader and sets up
                ' the grid with the rows already added.
                cantidadVentas = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                ' The price uses the same culture-aware conversion as the quantity above.
                precioc = CDec(TxtMoneda4.Text)

                ' The line amount goes to exactly one of two boxes, chosen by the row's iva value.
                ' Example: quantity 2, price 1500, iva 10 puts 3000 in TxtMoneda6 and 0 in
                ' TxtMoneda5; with iva 0 the 3000 goes to TxtMoneda5 instead.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = CDbl(0)
                    TxtMoneda6.TextoSQL(precioc * cantidadVentas)
                Else
                    TxtMoneda5.TextoSQL(precioc * cantidadVentas)
                    TxtMoneda6.Text = CDbl(0)
                End If

                TextBox10.Tag = dr("codmoneda")

                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))

                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The same DESC value is copied into both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)

                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))

                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))

                ' Both run per row, after the row's currency code is in TextBox10.Tag and its
                ' amounts are in the fields, and before MakeDataSet takes the row.
                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()

                MakeDataSet(dr("LINEAPEDIDO"))
                limpiarDetalle()
            Loop
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows, the grid is bound and the cursor put on column 0 of the last row,
                ' index Count - 1, so 4 rows select index 3. With none, styles and source are
                ' cleared so no stale lines stay visible. Errors here only raise a message box.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim numRegistro As Integer = detVentas.Rows.Count - 1
                    Dim celdaActual As DataGridCell = New DataGridCell(numRegistro, 0)
                    dgDetalle.CurrentCell = celdaActual
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Reached only when nothing was thrown from the loop, since the outer Try has no Catch.
        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Keyed by the same Val(TextBox1.Text) as the detail and instalment loads. MakeTableAjuste
    ''' runs first, then detAjustes is replaced by what DsRecorrerDetalleAjustes returns.
    ''' </summary>
    Private Sub CargarDetalleAjustes()

        MakeTableAjuste()
        detAjustes = sentVentas.DsRecorrerDetalleAjustes(Val(TextBox1.Text))

    End Sub

    ''' <summary>
    ''' The four navigation buttons only delegate to Primero, Anterior, Siguiente and Ultimo.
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

    ''' <summary>
    ''' Acts indirectly: it writes the word 'linea' into txtFocus and moves focus there.
    ''' Nuevo2_Click uses the same channel with a different text, so txtFocus's own handlers decide
    ''' what happens.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    ''' <summary>
    ''' Focusing TextBox9 after the search also fires TextBox9_GotFocus, which places the caret and
    ''' calls MoverLinea.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' After a Yes from frmMensaje, deletes the line numbered by Linea (1-based, 0 meaning none)
    ''' plus every detVentas row whose CodProductoApoyo equals TextBox9.Tag. It then renumbers Lin
    ''' from 1, resets EstadoDetalle and recomputes totals. The grid refresh at the end runs even
    ''' when Linea is 0.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then
            Dim LinRegistro As Integer
            Dim dOcultos As Long

            Dim OcultesDataTable As Long

            Dim MiFrmMensaje As New frmMensaje
            MiFrmMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            MiFrmMensaje.ShowDialog()

            If MiFrmMensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                Dim Seleccionado As New DataSet
                LinRegistro = Linea - 1
                Linea = 0
                Try
                    detVentas.Rows(LinRegistro).Delete()
                    ' The filter narrows DefaultView to the rows tied to TextBox9.Tag, so the loop
                    ' below can remove them by view index.
                    detVentas.DefaultView.RowFilter = "CodProductoApoyo = " & TextBox9.Tag & " "

                    ' A For loop evaluates its upper bound only once, so the shrinking count is
                    ' tracked by hand. After each delete both the index and the bound drop by one
                    ' and index 0 is tried again. With three matching rows the bound goes 2, 1, 0,
                    ' -1, and the loop exits at 0 > -1 after three deletes.
                    OcultesDataTable = detVentas.DefaultView.Count - 1
                    For dOcultos = 0 To OcultesDataTable
                        If Not dOcultos > OcultesDataTable Then
                            detVentas.DefaultView.Delete(dOcultos)
                            OcultesDataTable = OcultesDataTable - 1
                            dOcultos = dOcultos - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' Filter cleared so the renumbering and the grid see every row again.
                    detVentas.DefaultView.RowFilter = ""
                Catch ex As Exception
                    ' Any failure in the deletes, including an out-of-range line index, ends in
                    ' this same message; the renumbering below still runs.
                    Mensaje("Seleccione una linea!")
                End Try


                For LinRegistro = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(LinRegistro)("Lin") = LinRegistro + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
                ' GroupBox2 and GroupBox7 are re-enabled only once the last line is gone.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On No, the row stays, the grid selection is dropped and focus returns to the
                ' product code field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' Both answers clear the entry fields and dispose the dialog.
            limpiarDetalle()
            MiFrmMensaje.Dispose()
        End If
        ' Same rebinding as at the end of CargarDetalle, with the cursor on the last row.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim numRegistro As Integer = detVentas.Rows.Count - 1
            Dim celdaActual As DataGridCell = New DataGridCell(numRegistro, 0)
            dgDetalle.CurrentCell = celdaActual
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Each icon is a pair: hovering hides the '1' control and shows the '2' control, and leaving
    ''' the '2' restores the '1'. The click handlers in this class sit on the '2' controls, the ones
    ''' visible under the pointer.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(sender As Object, e As MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(sender As Object, e As EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    ''' <summary>
    ''' Puts the caret after the trimmed text without selecting it, then tells MoverLinea the field
    ''' gained focus. The six entry fields all pass True on GotFocus and False on LostFocus.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        TextBox9.Select(TextBox9.Text.Trim.Length, 0)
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
    ''' Requests a new line through txtFocus by writing the command text and focusing it, the same
    ''' channel Volcar2_Click uses.
    ''' </summary>
    Private Sub Nuevo2_Click(sender As Object, e As EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are swallowed. Among accepted keys, Enter moves to TextBox7,
    ''' '+' opens ClienteMostrador2 to create a client and '*' opens the client search. Both lookups
    ''' are ignored while TextBox2 is ReadOnly, and '+' and '*' reach their branches only if
    ''' StringCadena contains them.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Asci As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Asci)) = 0 Then
            Asci = 0
        Else
            If Asci = 13 Then
                TextBox7.Focus()
            End If

            If Asci = 43 And Not TextBox2.ReadOnly Then

                ' Llamar al af_cliente

                Mensaje("Ingrese datos del Nuevo Cliente")

                ' Filtrar Clientes
                Dim FrmNuevoCliente As New ClienteMostrador2

                ' The dialog is pre-filled from the current client only when Label19 shows a name;
                ' the surname comes from CLIENTES by TextBox2.Tag.
                FrmNuevoCliente.TextBox7.Tag = CodCobrador
                FrmNuevoCliente.TextBox2.Text = ""
                If Label19.Text = "" Then
                    FrmNuevoCliente.TextBox2.Text = ""
                Else
                    FrmNuevoCliente.TextBox2.Text = TextBox2.Text
                    FrmNuevoCliente.TextBox4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO))", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                End If

                Dim result As System.Windows.Forms.DialogResult = FrmNuevoCliente.ShowDialog()

                ' Only OK copies back the number and name; any other result clears Tag, number and
                ' name. Tag is not taken from the dialog; TextBox2_Validated is invoked afterwards
                ' with the new text.
                If result = Windows.Forms.DialogResult.OK Then
                    TextBox2.Text = FrmNuevoCliente.TextBox2.Text
                    Label19.Text = FrmNuevoCliente.TextBox4.Text
                Else
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                End If

                FrmNuevoCliente.Dispose()

                Me.Enabled = True

                TextBox2.Focus()
                TextBox2_Validated(sender, e)

                ' Setting Asci to 0 swallows the '+' and keeps the '*' check below from running.
                Asci = 0
            End If
            ' The search excludes clients with ESTADOCLIENTE 1 (NULL counts as 0) and is
            ' restricted to the company. Card number, cédula, RUC and birth date are passed as
            ' extra column and caption pairs.
            If Asci = 42 And Not TextBox2.ReadOnly Then
                ' Llamar al buscador de clientes

                Buscar_Tabla_Ultimo("CLIENTES WITH (NOLOCK)", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "ISNULL(ESTADOCLIENTE, 0) <> 1 AND CODEMPRESA =", "", "", "NUMFICHA", "Nro.Ficha", "NUMCEDULA", "Cédula", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento")

                ' Campo_clave_tablas 0 means nothing was picked, so the client is cleared.
                ' Otherwise the Tag takes the key, number and full name are read back from
                ' CLIENTES, and clienteKey becomes '1'.
                If Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES WITH (NOLOCK)", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    clienteKey = "1"
                End If
                e.Handled = True
            End If
        End If
        If Asci = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the client field, a cancelled search leaves the voucher type as it was. A pick fills
    ''' Tag, number and description from the Campo_*_tablas values.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Asci As Short = Asc(e.KeyChar)

        If Asci = 13 Then
            TextBox4.Focus()
        End If
        If Asci = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Asci is 0 only when the typed character is NUL, since nothing in this handler resets it.
        If Asci = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Asci As Short = Asc(e.KeyChar)

        If Asci <> 8 And TextBox5.Focused And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        ' Enter goes to the date field, or straight to cmdGrabar when lblPedido.Tag holds a
        ' non-zero order code bound from CODPEDIDO.
        If Asci = 13 Then
            If Val(lblPedido.Tag) = 0 Then
                TextBox5.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If Asci = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Asci As Short = Asc(e.KeyChar)

        ' Builds the slash layout while typing: when a digit arrives and the text is 2 or 5
        ' characters long, a '/' is appended first, so eight digits become 'nn/nn/nnnn'. Only
        ' digits trigger it, so Backspace and other keys never add a slash.
        If Asci >= 48 And Asci <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If

        If Asci = 13 Then
            TextBox24.Focus()
        End If
        If Asci = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
