' Loads a stored sale into the Ventas form, wires its toolbar buttons to the form's record
' operations, and handles hover images and focus tracking on the line-entry boxes.
' AsignarDataBinds and AsignarDataBindsBuscar rebuild the header bindings from dsMoverVentas,
' which sentVentas.dsRecorrerDescripcion fetches by sale code and company. They then unbind the
' money boxes and reformat them, and call CargaFacturaCobrar to fill the installment grid.
' CargaFacturaCobrar and CargarDetalle both read by the sale code in TextBox1.Text through a
' shared data reader field dr, and rebuild myDataSet2 and myDataSet before binding them to
' DgCuotas and dgDetalle. The installment count lives in cuentacuota, which CargaFacturaCobrar
' only increments, so callers zero it first.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports sentVentas

Namespace stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the sale at the current position of the caller's dataset: TextBox1 is bound to
    ''' dslocal's codventa, and its text is the key used to reload every other header field from the
    ''' database.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As Data.DataSet)

        ' Every binding is removed first because Windows Forms throws if a second binding is added
        ' for the same property of a control, and each call adds them again.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label34.DataBindings.Clear()
        Label37.DataBindings.Clear()

        ' Only TextBox1 follows dslocal; all other controls below bind to dsMoverVentas, so moving
        ' through dslocal changes the other fields only when this method runs again.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        ' With no sale code, such as an empty dslocal, nothing is reloaded and the other controls
        ' keep their last text but stay unbound.
        If TextBox1.Text.Length > 0 Then

            ' The previous dataset is released before the variable is pointed at the freshly
            ' fetched one.
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()

            ' Val reads the leading number of the trimmed text, so " 125 " gives 125 and text with
            ' no leading digits gives 0.
            dsMoverVentas = sentVentas.dsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)

            ' Text holds the number the user sees and Tag the internal code; the same
            ' Text/Tag/description-label triple is repeated for voucher type, currency, seller,
            ' branch and both providers.
            TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

            TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

            TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVenta"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVenta"))

            TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
            Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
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
            TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))

            TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
            TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
            Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

            TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR1"))
            TextBox18.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR1"))
            Label34.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESPROVEEDOR1"))

            TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR2"))
            TextBox19.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR2"))
            Label37.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESPROVEEDOR2"))

            TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MARCAVEHICULO"))
            TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPAVEHICULO"))

            ' Binding pushed the current row's values into the money boxes; clearing the bindings
            ' now leaves those values as plain text, so the reformatting below and later edits no
            ' longer reach dsMoverVentas. TxtMoneda9 and TxtMoneda12 were never bound here and are
            ' reformatted from whatever they already held.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda7.DataBindings.Clear()
            TxtMoneda8.DataBindings.Clear()
            TxtMoneda9.DataBindings.Clear()
            TxtMoneda10.DataBindings.Clear()
            TxtMoneda11.DataBindings.Clear()
            TxtMoneda12.DataBindings.Clear()
            TxtMoneda17.DataBindings.Clear()

            ' The two exchange-rate boxes go through TextoText while the amount and percentage
            ' boxes go through TextoSQL; AsignarDataBindsBuscar uses TextoSQL for all of them.
            TxtMoneda1.TextoText(TxtMoneda1.Text)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            TxtMoneda17.TextoSQL(TxtMoneda17.Text)

            DgCuotas.DataBindings.Clear()
            ' CargaFacturaCobrar only adds to cuentacuota, so it must start at zero for the count
            ' and fechaPV to reflect this sale alone.
            cuentacuota = 0
            CargaFacturaCobrar()

            ' The installment count picks the payment option: for example, a sale with three
            ' stored installments checks RadioButton2, and one with none checks RadioButton1 and
            ' resets the installment grid.
            If cuentacuota > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True

            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                MakeTableFpago()
                MakeDataStyleCobranza()
                myDataSet2 = New DataSet("detcobranza")
                DgCuotas.DataSource = myDataSet2.Tables("detcobranza")
            End If

            ' Default VAT handling runs only when the global CALCIVA setting is 1.
            If Principal.CALCIVA = 1 Then
                IvaPredeterminado()
            End If

            ' Decimal places and the client balance are refreshed last, after the currency and
            ' client fields have been loaded.
            decimalmoneda()
            saldocliente()
        End If
    End Sub

    ''' <summary>
    ''' Same loading sequence as AsignarDataBinds, but the sale code comes from the caller instead
    ''' of a bound TextBox1, and the reload runs unconditionally.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' TextBox1 is cleared like the rest but never bound again here, so it keeps whatever text
        ' it already had.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox20.DataBindings.Clear()
        TextBox21.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label34.DataBindings.Clear()
        Label37.DataBindings.Clear()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        ' The Long is converted with Val before being passed on, as in AsignarDataBinds.
        dsMoverVentas = sentVentas.dsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVenta"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVenta"))

        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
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
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR1"))
        TextBox18.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR1"))
        Label34.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESPROVEEDOR1"))

        TextBox19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR2"))
        TextBox19.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR2"))
        Label37.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESPROVEEDOR2"))

        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MARCAVEHICULO"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPAVEHICULO"))

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()

        ' Unlike AsignarDataBinds, the exchange-rate boxes are formatted with TextoSQL here.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        DgCuotas.DataBindings.Clear()
        cuentacuota = 0
        ' Installments are still looked up by TextBox1.Text, not by parametro_busqueda, so they
        ' match this sale only when TextBox1 already holds the same code.
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            MakeTableFpago()
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detcobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detcobranza")
        End If

        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        decimalmoneda()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Rebuilds the installment grid for the sale code in TextBox1.Text, reading rows from
    ''' sentVentas.drfaccob one at a time and adding one to cuentacuota per row.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        ' A new DataSet replaces the form-level myDataSet2 before MakeTableFpago prepares it, so
        ' no installments from a previous sale remain.
        myDataSet2 = New DataSet()

        dr = sentVentas.drfaccob(TextBox1.Text)

        MakeTableFpago()
        limpiaFormaPago()

        Try

            ' Each row is placed in the installment entry boxes, MakeDataSetCobranza runs, and the
            ' boxes are cleared again, so every pass starts from empty boxes.
            While dr.Read()
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                cuentacuota = cuentacuota + 1
                ' Only the first installment read after cuentacuota was zeroed sets fechaPV; with
                ' three rows, cuentacuota ends at 3 and fechaPV holds the first row's due date.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                limpiaFormaPago()
            End While

        Finally
            ' If reading throws, the Finally still closes the reader and binds DgCuotas to
            ' whatever rows were added before the error propagates.
            dr.Close()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the sale's line items in dgDetalle from sentVentas.drDetalle, using the line-entry
    ''' boxes as staging for each row before MakeDataSet runs.
    ''' </summary>
    Public Sub CargarDetalle()

        myDataSet = New DataSet()
        MakeTable()
        limpiarDetalle()

        dr = sentVentas.drDetalle(TextBox1.Text)
        ' TxtMonedaTemp serves only as a formatter; it takes the current decimal count so
        ' quantities and prices are formatted like the sale's currency.
        TxtMonedaTemp.TxtMonedaDecimales = candecimales

        Try
            While dr.Read()
                TextBox9.Text = dr("codigobarra")
                TextBox10.Text = dr("desproducto")
                ' Each value is passed through TextoSQL on TxtMonedaTemp and its resulting Text
                ' copied to the visible box.
                TxtMonedaTemp.TextoSQL(dr("cantidadVenta"))
                TxtMoneda3.Text = TxtMonedaTemp.Text
                TxtMonedaTemp.TextoSQL(dr("precioventabruto"))
                TxtMoneda4.Text = TxtMonedaTemp.Text

                ' The line amount is price times quantity and lands in exactly one of two boxes:
                ' with price 1500, quantity 2 and iva 10, TxtMoneda6 gets 3000 and TxtMoneda5 gets
                ' 0; with iva 0 the 3000 goes to TxtMoneda5 instead.
                If dr("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMonedaTemp.TextoSQL(dr("precioventabruto") * dr("cantidadVenta"))
                    TxtMoneda6.Text = TxtMonedaTemp.Text
                Else
                    TxtMonedaTemp.TextoSQL(dr("precioventabruto") * dr("cantidadVenta"))
                    TxtMoneda5.Text = TxtMonedaTemp.Text
                    TxtMoneda6.Text = 0
                End If

                ' The product's currency code is kept in the description box's Tag, alongside
                ' cost, VAT, coefficient, discount and average cost in their own boxes.
                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.Text = dr("costoultimo")
                TxtMoneda19.Text = dr("IVA")
                TxtMoneda20.Text = dr("COHEFICIENTE")
                TxtMoneda21.Text = dr("DESC")
                TxtMoneda27.Text = dr("costopromedio")

                ' The currency rate is applied before MakeDataSet adds the line, and
                ' limpiarDetalle clears the boxes for the next row.
                CotizacionMonedaProducto()
                MakeDataSet()

                limpiarDetalle()

            End While
        Finally
            ' The reader is closed and the grid bound even when a row fails to read, so dgDetalle
            ' shows the lines loaded up to that point.
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.Tables("detVentas")
        End Try
        sentVentas.drDetalle(TextBox1.Text).Close()
    End Sub

    ''' <summary>
    ''' The toolbar click handlers only forward to the matching form operation, so the behavior of
    ''' each button lives in those methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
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
    ''' Puts the marker text "linea" into txtFocus before giving it focus.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' After the search dialog, focus returns to the barcode box so entry can continue.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub

    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click
    End Sub

    ''' <summary>
    ''' Removes the detail line numbered by Linea after the user confirms, then renumbers the
    ''' remaining lines and recomputes totals.
    ''' </summary>
    Private Sub EliminarDetalle()

        ' Linea 0 means no line is selected, so nothing happens.
        If Linea = 0 Then

        Else
            ' The confirmation form is disposed after either answer; a form shown with ShowDialog
            ' is not disposed when it closes.
            Dim myfrm As New frmMensaje()

            myfrm.lblMensaje.Text = "Desea eliminar el detalle del comprobante"

            myfrm.ShowDialog()
            If myfrm.DialogResult = DialogResult.Yes Then

                Dim x, i, j As Integer

                Dim myDataSet2 As DataSet
                myDataSet2 = New DataSet()

                x = Linea - 1

                detVentas.Rows(x).Delete()

                j = detVentas.Rows.Count - 1

                For i = 0 To j
                    detVentas.Rows(i).Item("Lin") = i + 1
                Next

                MakeDataStyle()
                dgDetalle.DataSource = myDataSet.Tables("detVentas")

                limpiarDetalle()
                EstadoDetalle = 0
                ' Totals are recomputed after the delete so the header amounts match the remaining
                ' lines.
                MakeTotales()

                ' With no lines left, GroupBox7 is enabled again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox7.Enabled = True
                End If

                RecargarCantidadMadre()
            End If
            myfrm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each hover pair swaps two controls: moving over the first hides it and shows the second, and
    ''' leaving the second restores the first. Zoom2 and Volcar2 have click handlers, so they are
    ''' the controls clicked while hovering.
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

    ''' <summary>
    ''' Entering any line-entry box calls MoverLinea with True, and leaving it calls MoverLinea with
    ''' False.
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

    ''' <summary>
    ''' Only the barcode, description and quantity boxes report losing focus; the price and amount
    ''' boxes report only gaining it.
    ''' </summary>
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

End Class
End Namespace
