' Loads a stored sale into the VentasLX form and drives its item-line entry, toolbar buttons and
' keyboard navigation. AsignarDataBindsBuscar fetches the sale header into dsMoverVentas and binds
' it to the header controls. It then calls CargarDetalle for the item lines and CargaFacturaCobrar
' for the installments, both keyed by the number in TextBox1. Each loader reads a data reader row
' by row, writes the row into the entry controls, calls MakeDataSet or MakeDataSetCobranza, and
' clears the controls before the next row, so the entry controls double as a staging area.
' Form-level state such as cuentacuota, Linea, detVentas and Campo_clave_tablas links these
' routines to the lookup dialogs and key handlers.
Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form


#Region "Asignar DataBingdgs"
    ''' <summary>
    ''' Loads the sale matching parametro_busqueda for company EmpCodigo, then its item lines,
    ''' installments, default VAT and client balance, in that order. Each Binding added reads the
    ''' current row of the dataset's "Table" into the control at once, so the values are already in
    ''' the controls by the time LimpiarDatabinds runs again further down.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        ' Adding a second binding for the same property of a control throws, so a repeated search
        ' depends on these clearing calls running before any new binding is added.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose() 'dataset
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        ' Paired fields follow one pattern: the visible number goes to Text, the internal code to
        ' Tag, and the description to a label. The lookup handlers below fill Tag, Text and label
        ' the same way.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))

        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALIVA"))

        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCHOFER"))

        Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.USUARIO"))

        lblPedido.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        lblremision.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        lblremision.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODREMISION"))


        TextBox28.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMFORCOBRO"))
        TextBox28.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODFORCOBRO"))
        Label56.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESFORCOBRO"))

        ' The same clearing calls run again once the row has been copied in. From here on the
        ' controls are read and rewritten as plain text rather than through the dataset.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each currency box passes its own Text back through TextoSQL, so the loaded numbers take
        ' that control's format. TxtMoneda9 and TxtMoneda12 are not bound above and are
        ' reformatted with whatever they already hold.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()

        ' cuentacuota must be zeroed here because CargaFacturaCobrar only adds to it and relies on
        ' the value 1 to pick the first due date.
        cuentacuota = 0
        CargaFacturaCobrar()
        ' A sale with one or more installment rows checks RadioButton2; a sale with none checks
        ' RadioButton1. Both buttons are set explicitly either way.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        ' The bound remision number gets a prefix after the bindings are gone. For example, 15
        ' becomes "REMISION  - Nº 15", and an empty number leaves the prefix alone.
        lblremision.Text = "REMISION  - Nº " & lblremision.Text

        lblremision.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        lblremision.ForeColor = Color.IndianRed
        lblremision.TextAlign = ContentAlignment.MiddleLeft
        IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Rebuilds the installment table for the sale number in TextBox1. Each reader row is written
    ''' into TxtMoneda16 (cuota), TxtMoneda13 (importe) and TextBox25 (vencimiento), then passed to
    ''' MakeDataSetCobranza, and LimpiaFormaPago clears the fields again. The Finally closes the
    ''' reader and applies MakeDataStyleCobranza even if a row fails to convert.
    ''' </summary>
    Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text)) 'funcion que carga el lector
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While (dr.Read())

                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                ' importe is reformatted before MakeDataSetCobranza is called, so the amount
                ' carries the control's number format.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                ' Counts installments into the form-level cuentacuota. With three rows the count
                ' ends at 3, and fechaPV holds the vencimiento of the first row read, because it
                ' is set only when the count is 1.
                cuentacuota = cuentacuota + 1
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the item lines of the sale in TextBox1. Each reader row is staged in the detail
    ''' entry controls, MakeDataSet is called with its LINEAPEDIDO, and limpiarDetalle clears the
    ''' controls for the next row. The Finally closes the reader, styles the grid and binds it, so
    ''' the grid is refreshed even when reading stops on an error.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        Dim parametro_busqueda As String
        ' Val reads the leading number and the result is stored as a String. For example, "12ab"
        ' becomes "12", and text with no leading digits becomes "0".
        parametro_busqueda = Val(TextBox1.Text)
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(parametro_busqueda) 'funcion que carga el lector
        MakeTable()
        Try

            While (dr.Read())
                TextBox9.Text = dr("CODIGOBARRA")
                TextBox10.Text = dr("DESPRODUCTO")
                ' Quantity and gross price pass through TextoSQL and are read back from the
                ' control's Text. This way they are converted to Decimal from the displayed
                ' format.
                TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                Dim cantidadNueva As Decimal = TxtMoneda3.Text

                ' The line amount is preciobruto times quantity, and the row's iva decides which
                ' column it lands in. With iva above zero it goes to TxtMoneda6 and TxtMoneda5 is
                ' 0; with iva 0 it is the reverse. For example, price 1500, quantity 2 and iva 10
                ' give TxtMoneda6 = 3000 and TxtMoneda5 = 0.
                Dim preciobruto As Decimal
                TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))
                preciobruto = TxtMoneda4.Text
                'calculando subtotales
                If dr("iva") > 0 Then
                    Dim iva As Decimal = dr("iva")
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(preciobruto * cantidadNueva)
                Else
                    TxtMoneda5.TextoSQL(preciobruto * cantidadNueva)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.TextoSQL(dr("costoultimo"))
                TxtMoneda28.TextoSQL(dr("costopromedio"))
                TxtMoneda19.TextoSQL(dr("IVA"))
                ' The same DESC value fills three separate controls.
                TxtMoneda29.TextoSQL(dr("DESC"))
                TxtMoneda21.TextoSQL(dr("DESC"))
                TxtMoneda17.TextoSQL(dr("DESC"))
                ' TxtMoneda23 takes nothing from the row; it is only reformatted with the value it
                ' already holds.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr("PORCENCOMI"))

                TextBox27.Text = dr("SUCURSAL")
                TextBox30.Text = dr("AUTORIZADOPOR")
                TxtMoneda38.Text = dr("CANTIDADAUTORIZADA")

                ' These two run after codmoneda is placed in TextBox10.Tag and before MakeDataSet
                ' is called, so each line is handled with its own currency code.
                DecimalCotizacionProducto()

                CotizacionMonedaProducto()
                MakeDataSet(dr("LINEAPEDIDO"))
                limpiarDetalle()
            End While
        Finally
            dr.Close() 'cerrar el lector
            MakeDataStyle()
            Try
                ' With rows present, the grid is bound and its current cell moved to the last row,
                ' column 0; five lines put it on row index 4. With none, the styles and source are
                ' cleared so no empty layout remains. Errors here appear in a message box and are
                ' not rethrown.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim numero As Integer = detVentas.Rows.Count - 1
                    Dim celda As New DataGridCell(numero, 0)
                    dgDetalle.CurrentCell = celda

                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try


        End Try
        ' Focus ends on TextBox3 after every load, whether or not lines were found.
        TextBox3.Focus()

    End Sub
#End Region


#Region "Boton Estandar"

    ''' <summary>
    ''' After Nuevo, focus goes to the client number so typing can start there.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
        TextBox2.Focus()
        TextBox2.Select()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' Asks for confirmation in frmMensaje, and only a Yes result calls Grabar. After saving, focus
    ''' goes to NumericUpDown1 with its first character selected if Panel1 is still enabled. On any
    ''' other answer focus returns to the save button, and the dialog is disposed in both cases.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "¿Desea Grabar esta Factura?"
        frm.ShowDialog()
        frm.cmdNo.Focus()
        If frm.DialogResult = DialogResult.Yes Then
            Grabar()
            If Panel1.Enabled = True Then
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If
        Else
            Me.cmdGrabar.Focus()
        End If
        frm.Dispose()

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    ''' <summary>
    ''' The four navigation buttons each hand off to a single routine with no extra logic.
    ''' </summary>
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

#End Region

#Region "Botones Auxiliares"
    ''' <summary>
    ''' txtFocus carries a request in its Text before it receives focus: "linea" here,
    ''' "agregarNuevoDetalle()" from Nuevo2. Moving focus there also fires the LostFocus handler of
    ''' the detail control that had focus, so its MoverLinea(..., False) call runs first.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea" 'campo invisible para enviarle el foco 
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product search and then returns focus to the product code field.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the grid line numbered by Linea after confirmation, renumbers the remaining lines,
    ''' recomputes totals and rebinds the grid. Linea is 1-based, and 0 means no line is selected;
    ''' in that case nothing is asked and only the grid refresh at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                Dim ds1 As New DataSet
                Dim indice As Integer
                indice = Linea - 1
                Linea = 0
                Try
                    detVentas.Rows(indice).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")

                End Try
                ' Rewrites Lin so the lines are numbered in row order starting at 1.
                For indice = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(indice).Item("Lin") = indice + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' With no lines left, the client group and GroupBox7 are enabled again, so the
                ' header can be changed once more.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True 'grupo que aloja al cliente
                    GroupBox7.Enabled = True
                End If

            Else
                ' On No, the row selection is dropped and focus returns to the product code field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()

            End If
            limpiarDetalle()

            frm.Dispose()
        End If
        ' Same grid refresh as at the end of CargarDetalle; it runs whether or not anything was
        ' deleted.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim numero As Integer = detVentas.Rows.Count - 1
            Dim celda As New DataGridCell(numero, 0)
            dgDetalle.CurrentCell = celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

#End Region

#Region "Boton 3 Estados"

    ''' <summary>
    ''' Each pair of controls forms a hover button. Moving over the first one swaps in the second,
    ''' and leaving the second swaps back. Clicks are handled on the second control, the one visible
    ''' under the pointer.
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

#End Region

#Region "Got y Lost Focus"

    ''' <summary>
    ''' Calls HabilitarCliente(False) only while TextBox2 is still enabled, so later visits to the
    ''' product code field skip it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        If TextBox2.Enabled = True Then HabilitarCliente(False)
        ' All six detail controls report focus changes to MoverLinea, passing True on entry and
        ' False on exit.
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


#Region "KeyPress"

    ''' <summary>
    ''' Uses the same txtFocus mechanism as Volcar2, with a different request text.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()" 'campo invisible para enviarle el foco 
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' Clicking the delete image runs EliminarDetalle, which confirms and removes the line
    ''' currently in Linea.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Any character not found in StringCadena becomes Key 0 and is discarded at the end. Enter,
    ''' '+' and '*' therefore act only if StringCadena contains them.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then Key = 0 'CARACTERES VALIDOS PARA NUMEROS 

        If Key = 13 Then
            TextBox28.Focus()
        End If ' Si Presiona la Tecla Enter, salta a la siguiente linea
        ' '+' and '*' act only while TextBox2 is editable, and both are swallowed so they never
        ' reach the text.
        If Key = 43 And TextBox2.ReadOnly = False Then
            CargarCliente()
            e.Handled = True

        End If ' Si escribe un + busca los clientes
        If Key = 42 And TextBox2.ReadOnly = False Then
            ' The chosen key is read from Campo_clave_tablas. A value of 0 clears the client;
            ' otherwise the number and name are fetched by that key for EmpCodigo. The name
            ' expression joins the trimmed surname and first name with one space.
            Buscar_Tabla2("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "ISNULL(ESTADOCLIENTE,0)=0 AND CODEMPRESA =", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas = 0 Then
                TextBox2.Tag = 0 : TextBox2.Text = "" : Label19.Text = ""
            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub
    ''' <summary>
    ''' Enter moves on to the currency field. There is no StringCadena filter here, so Key is 0 only
    ''' for a null character.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox6.Focus()
        If Key = 42 Then
            ' A zero result leaves the current comprobante unchanged, and the '*' is swallowed
            ' either way.
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If ' Si escribe un * abre buscador
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub
    ''' <summary>
    ''' Enter goes to the save button when lblPedido.Tag, bound from CODPEDIDO, holds a nonzero
    ''' number, skipping the rest of the header. Otherwise it goes to the date field.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
            If Val(lblPedido.Tag) = 0 Then
                TextBox5.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' KeyPress runs before the typed character is inserted, so the slash lands ahead of it.
        ' With "25" in the box, typing 1 gives "25/1", and at "25/12" the next digit gives
        ' "25/12/2". Only a digit (48-57) appends it, so Enter adds no slash at those lengths.
        If Key >= 48 And Key <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        If Key = 13 Then TextBox24.Focus()
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub
    ''' <summary>
    ''' Together the Enter handlers step through the header in order: comprobante, currency, number,
    ''' date, then TextBox24. '*' opens the currency lookup only while the field is editable.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If (Key = 42 And TextBox6.ReadOnly = False) Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If ' Si escribe un * busca
        If Key = 13 Then TextBox4.Focus()
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub
    ''' <summary>
    ''' Enter moves from the first exchange rate to the second, and from the second back to the
    ''' client number.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then TxtMoneda2.Focus()
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If Key = 13 Then
            TextBox2.Focus()
        End If
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub

    ''' <summary>
    ''' '*' opens the product search only while saving is enabled, but is swallowed in every case.
    ''' Enter on a blank code goes to save, ending line entry; otherwise it goes to the quantity
    ''' field.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Key As Short = Asc(e.KeyChar)

        If Key = 42 And TextBox9.ReadOnly = False Then
            If cmdGrabar.Enabled = True Then BuscarProductos()
            e.Handled = True
        End If ' Si escribe un * busca

        If (Key = 13 And TextBox9.ReadOnly = False) Then
            If TextBox9.Text.Trim = "" Then
                Me.cmdGrabar.Focus()
            Else
                TxtMoneda3.Focus()
            End If

        End If
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub

    ''' <summary>
    ''' KeyDown fires before KeyPress. The arrow keys move between TextBox18, the code field and the
    ''' quantity field, and F10 is marked handled before CargarPedido runs.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If
    End Sub

    ''' <summary>
    ''' Enter and the Down arrow both go to the quantity field; Up returns to the product code.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda3.Focus()
        If Key = 0 Then e.Handled = True 'BORRAR CARACTERES INVALIDOS
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

#End Region

End Class
End Namespace
