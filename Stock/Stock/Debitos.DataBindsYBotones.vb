' Loads a saved sale into the Debitos form and connects its toolbar and detail-line controls. The
' sale header is fetched by its code into dsMoverVentas. Its fields are copied into the form's
' controls through data bindings. Then the detail lines, installment schedule, payment breakdown,
' default VAT and customer balance are loaded, in that order. CargarDetalle and CargaFacturaCobrar
' pass each reader row through the same input controls used for editing before appending it to a
' table, so they clear those controls after every row. The toolbar buttons only delegate to the
' navigation and editing routines, and the focus events of the detail inputs all report to
' MoverLinea.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports EnvioFacturaPorMail.FirmaDigital
Imports Stock.FacturacionElectronica
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the sale at the current position of dslocal. Only TextBox1 is bound to dslocal. Every
    ''' other header field comes from a fresh query keyed on the code that TextBox1 receives from
    ''' that binding.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Existing bindings are removed first, because adding a second binding for the same
        ' property of a control throws.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The code is read back from TextBox1 on the next lines, so this binding must exist before
        ' the query runs.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        'hacer la consulta para tomar los dato
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The previous dataset is replaced by the result for this sale code and company. Every
        ' binding below points at its first table.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        ' Several controls get two bindings: the visible number in Text and the internal code in
        ' Tag. Other routines can then read the key without another lookup.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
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
        ' These run after the currency fields are bound, so they work with this sale's currency
        ' rather than the previously shown one.
        DecimalMoneda()
        DecimalCotizacion()
        'cargar el DESAFIO y DSZONA
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        'cargar el vendedor
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        txtmoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        txtmoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        txtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        txtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        txtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        txtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        txtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        ' The bindings have already pushed the row's values into the controls, so clearing them
        ' here leaves a detached snapshot that the user can edit without writing back to
        ' dsMoverVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount control re-formats its own current text. The names differ only in case, and
        ' Visual Basic treats them as the same control.
        TxtMoneda1.TextoSQL(txtmoneda1.Text)
        TxtMoneda2.TextoSQL(txtmoneda2.Text)
        TxtMoneda7.TextoSQL(txtMoneda7.Text)
        TxtMoneda8.TextoSQL(txtMoneda8.Text)
        TxtMoneda9.TextoSQL(txtMoneda9.Text)
        TxtMoneda10.TextoSQL(txtMoneda10.Text)
        TxtMoneda11.TextoSQL(txtMoneda11.Text)
        TxtMoneda12.TextoSQL(txtMoneda12.Text)

        ' The detail lines and installments both read the sale code from TextBox1, so they must
        ' run after the header is in place.
        CargarDetalle()
        ' cuentacuota counts the installment rows added by CargaFacturaCobrar. It is reset here
        ' because that method only increments it.
        cuentacuota = 0
        CargaFacturaCobrar()
        ' Any installment selects RadioButton2. With none, RadioButton1 is selected and the
        ' payment breakdown is looked up below. For example, two installment rows give cuentacuota
        ' = 2 and skip the lookup.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            ' Looks up the income code recorded for this sale in CAJAFACTURASCOBRADAS. Only a
            ' positive value leads to loading the payment breakdown.
            Dim IngCodigo As String = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", Principal.EmpCodigo)
            If IngCodigo > 0 Then
                ' The payment tables are emptied on both branches, so no breakdown from a
                ' previously shown sale remains.
                limpiarFormaCobro()
                CargarFormaDeCobro(IngCodigo)
            Else
                limpiarFormaCobro()
            End If
        End If
        'PORCENTAJE DE IVA PREDETERMINADO
        IvaPredeterminado()
        'LLAMA A LA FUNCION DE SALDO CLIENTE 
        saldocliente()
    End Sub

    ''' <summary>
    ''' Rebuilds the four payment tables (forms of payment, cheques, cards, credit notes), then
    ''' replaces each with the rows stored for the given income code. The string code is turned into
    ''' a number with Val.
    ''' </summary>
    Private Sub CargarFormaDeCobro(Codingreso As String)
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(Codingreso))
        dtCheque = sentVentas.DsRecorrerCheque(Val(Codingreso))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(Codingreso))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(Codingreso))
    End Sub
    ''' <summary>
    ''' Empties the rows of the four payment tables but keeps their columns. The tables must already
    ''' have been created, as CargarFormaDeCobro does.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Same sequence as AsignarDataBinds, but the sale code comes from the search parameter instead
    ''' of a binding on TextBox1. TextBox1 is not updated here, so CargarDetalle, CargaFacturaCobrar
    ''' and the income-code lookup below still read whatever TextBox1 currently holds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        'hacer la consulta para tomar los dato
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The parameter is already a Long, and Val turns it into a Double for the query call.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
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
        DecimalMoneda()
        DecimalCotizacion()
        'cargar el DESAFIO y DSZONA
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        'cargar el vendedor
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        txtmoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        txtmoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        txtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        txtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        txtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        txtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))

        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        txtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))
        ' As in AsignarDataBinds, the controls keep the values copied from the row after the
        ' bindings are cleared.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(txtmoneda1.Text)
        TxtMoneda2.TextoSQL(txtmoneda2.Text)
        TxtMoneda7.TextoSQL(txtMoneda7.Text)
        TxtMoneda8.TextoSQL(txtMoneda8.Text)
        TxtMoneda9.TextoSQL(txtMoneda9.Text)
        TxtMoneda10.TextoSQL(txtMoneda10.Text)
        TxtMoneda11.TextoSQL(txtMoneda11.Text)
        TxtMoneda12.TextoSQL(txtMoneda12.Text)

        CargarDetalle()
        ' Reset because CargaFacturaCobrar only adds to the count.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If RadioButton1.Checked = True Then
            ' The lookup is keyed on TextBox1, not on parameter_busqueda.
            Dim IngCodigo As String = Principal.funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", Principal.EmpCodigo)
            If IngCodigo > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(IngCodigo)
            Else
                limpiarFormaCobro()
            End If
        End If
        'PORCENTAJE DE IVA PREDETERMINADO
        IvaPredeterminado()
        'LLAMA A LA FUNCION DE SALDO CLIENTE 
        saldocliente()

    End Sub


    ''' <summary>
    ''' Builds the installment table of the current sale from a data reader. Each row is written
    ''' into the installment input controls, appended through MakeDataSetCobranza, and the inputs
    ''' are then cleared. Callers must reset cuentacuota beforehand, because this method only
    ''' increments it.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        ' The inputs are cleared and the table is rebuilt before reading, so an empty result
        ' leaves an empty schedule.
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            Do While dr.Read
                txtmoneda16.Text = dr.Item("cuota")
                txtmoneda13.Text = dr.Item("importe")
                textbox25.Text = dr.Item("vencimiento")

                ' The amount is re-formatted before the row is stored, so the table receives the
                ' formatted value.
                TxtMoneda13.TextoSQL(txtmoneda13.Text)
                cuentacuota += 1
                ' Only the first installment's due date is kept in fechaPV. For three rows,
                ' fechaPV holds the first row's vencimiento and cuentacuota ends at 3.
                If cuentacuota = 1 Then
                    fechaPV = textbox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Loop
        Finally
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the detail lines of the sale in TextBox1. Each reader row is passed through the
    ''' line-entry controls, its amount is worked out, it is appended with MakeDataSet, and the
    ''' inputs are cleared for the next row.
    ''' </summary>
    Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()
        Try
            Do While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                Dim PB As Decimal
                Dim CV As Decimal
                ' Quantity and gross price are read back from the formatted controls rather than
                ' from the reader, so the product uses the values as the controls hold them.
                PB = txtmoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                CV = txtmoneda4.Text
                ' The line amount is quantity times gross price, placed in only one of two columns
                ' depending on the row's iva. For example, quantity 2 at price 150 with iva 22
                ' puts 300 in txtmoneda6 and 0 in txtmoneda5. With iva 0 the 300 goes to
                ' txtmoneda5.
                If dr.Item("iva") > 0 Then
                    txtmoneda5.Text = 0
                    TxtMoneda6.TextoSQL(CV * PB)
                Else
                    TxtMoneda5.TextoSQL(CV * PB)
                    txtmoneda6.Text = 0
                End If
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                ' The same DESC value fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr.Item("DESC"))
                TxtMoneda21.TextoSQL(dr.Item("DESC"))
                TxtMoneda23.TextoSQL(txtmoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI"))
                ' These run before MakeDataSet, so the row is stored with the product's currency
                ' and rate already applied to the controls.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                ' The order line number from the reader is passed along with the row.
                MakeDataSet(dr.Item("LINEAPEDIDO"))
                limpiarDetalle()
            Loop
        Finally
            dr.Close()
            ' The grid is bound only when lines exist, and the last line becomes the current cell.
            ' With no lines, the styles and data source are removed so the grid shows nothing.
            ' Errors in this step are only shown in a message box.
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim nrow As Integer
                    nrow = detVentas.Rows.Count - 1
                    Dim cell As New DataGridCell(nrow, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End Try
        ' Focus ends on the voucher type field, not on the detail entry.
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' The toolbar handlers below only delegate. The routines they call hold all the logic.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdAnular_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


    ' PARTE COMPRA
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product search, then returns focus to the barcode field for the next entry.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected detail line after confirmation. Linea is the one-based number of the
    ''' selected line, and 0 means nothing is selected, in which case only the grid is refreshed.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Dim msgb As New frmMensaje
            msgb.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            msgb.ShowDialog()
            If msgb.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim pocision As Integer
                Dim myDataSet As New DataSet
                ' The table index is one less than the line number. Linea is reset before the
                ' delete, so a repeated call does nothing until another line is selected.
                pocision = Linea - 1
                Linea = 0
                Try
                    ' A failed delete, such as an index past the end, only shows a message.
                    ' Renumbering and totals still run.
                    detVentas.Rows(pocision).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' The remaining rows are renumbered from 1 by position, so the Lin column stays
                ' continuous.
                For pocision = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(pocision).Item("Lin") = pocision + 1
                Next pocision
                EstadoDetalle = 0
                ' Totals are recomputed from the remaining rows.
                MakeTotales()
                ' With no lines left, both group boxes are enabled again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On refusal, the grid row is deselected and focus returns to the barcode field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            msgb.Dispose()
        End If

        ' This runs whether or not anything was deleted. It uses the form's myDataSet, not the
        ' local one declared above, and selects the last row in the same way as CargarDetalle.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim nrow As Integer
            nrow = detVentas.Rows.Count - 1
            Dim cell As New DataGridCell(nrow, 0)
            dgDetalle.CurrentCell = cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Hover pairs: the first image of each button is hidden and its second shown on mouse move,
    ''' and the MouseLeave routines swap them back.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub
    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub
    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Each detail input reports entering (True) and leaving (False) to MoverLinea, passing itself
    ''' as the sender.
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

End Class
End Namespace
