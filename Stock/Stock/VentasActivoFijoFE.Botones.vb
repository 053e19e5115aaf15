' Loads a stored sale into the fixed-asset sales form and wires the form's buttons and
' detail-entry controls. AsignarDataBinds works from a navigation dataset and
' AsignarDataBindsBuscar from a searched sale code; both fetch the sale header through sentVentas
' and bind it into the header controls. Both then fill the item grid with CargarDetalle and the
' instalment list with CargaFacturaCobrar, which counts rows in the shared cuentacuota field. That
' count picks one of two radio buttons, and only the RadioButton1 path looks up a cash receipt and
' reloads the four payment-form tables. Button clicks delegate to Nuevo, Grabar, Primero and
' similar routines, image pairs swap on hover, and the detail fields report focus changes to
' MoverLinea.
Imports BD.BaseDeDato
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports Reportes.Reportes
Imports Emailer
Imports System.Net.Mime.MediaTypeNames
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

#Region "Mover Registro"

    ''' <summary>
    ''' Shows the sale whose code is current in dslocal. The header row is fetched again by that
    ''' code and company, its fields are bound into the controls, and the detail grid, the
    ''' instalment grid and the payment forms are rebuilt from that code.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        ' Clears any bindings from the previous record first. Adding a second binding for the same
        ' property of a control raises an exception.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        ' TextBox1 is the only control bound to the caller's dataset. Its text becomes the sale
        ' code that every later query in this method reads.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The header query takes the code just bound into TextBox1. Val turns an empty or
        ' non-numeric text into 0.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        ' Codes that users see go to Text, and internal keys go to Tag. Other routines can then
        ' read the key from Tag without another lookup, as with client, voucher type, currency,
        ' seller, branch, condition and price list below.
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' Called right after the currency fields are bound and before any amount field is bound.
        DecimalMoneda()
        DecimalCotizacion()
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

        txtSucursalCob.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        txtSucursalCob.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        lblSucursalCob.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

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

        ' Runs again once every field has been bound, so the record's values are read into the
        ' controls before the bindings are dropped.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box gets its own text passed back through TextoSQL. This includes TxtMoneda9
        ' and TxtMoneda12, which this method does not bind.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The detail lines and instalments are keyed on TextBox1's sale code, so they load only
        ' after the header is in place.
        CargarDetalle()

        ' CargaFacturaCobrar adds to cuentacuota without resetting it, so the counter has to be
        ' zeroed before each load.
        cuentacuota = 0
        CargaFacturaCobrar()
        ' Any instalment row selects RadioButton2. For example, a sale with three instalments
        ' gives cuentacuota = 3, RadioButton2 is checked, and the cash-receipt lookup below is
        ' skipped. A sale with no instalments leaves RadioButton1 checked.
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If


        If RadioButton1.Checked = True Then
            ' Looks up the receipt income code recorded for this sale in CAJAFACTURASCOBRADAS for
            ' the current company. A value above zero means a receipt exists and its payment forms
            ' are loaded.
            Dim Ingreso = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", EmpCodigo)
            If Ingreso > 0 Then
                ' The tables are emptied in both branches, so a sale without a receipt never shows
                ' the previous sale's payment rows.
                limpiarFormaCobro()
                CargarFormaDeCobro(Ingreso)
            Else
                limpiarFormaCobro()
            End If
        End If

        ' Runs last, after the header, detail and instalments of the new record are in the
        ' controls.
        IvaPredeterminado()
        saldocliente()


    End Sub

    ''' <summary>
    ''' Recreates the payment-form, cheque, card and credit-note tables, then replaces each one with
    ''' the rows that sentVentas returns for the given income code. The code arrives as text and is
    ''' converted with Val, so a non-numeric value queries code 0.
    ''' </summary>
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)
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
    ''' Empties the rows of the four payment tables without replacing the table objects. The tables
    ''' must already exist for this to work.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Shows the sale with the searched code. It follows the same steps as AsignarDataBinds, but
    ''' TextBox1 is not bound here. The detail, instalment and receipt lookups still read the sale
    ''' code from TextBox1's current text.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The header comes from the searched code, not from TextBox1.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))
        ' A 13-character number is shown in its 3-3-7 grouped form. For example, 0010020000123
        ' becomes 001-002-0000123. Any other length is left as bound.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, 7)
        End If
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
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

        txtSucursalCob.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        txtSucursalCob.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        lblSucursalCob.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))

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

        ' Called after the bindings are added, so the searched record's values reach the controls
        ' before the bindings are removed.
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
        CargarDetalle()
        cuentacuota = 0
        ' The counter was zeroed just above, so after this call cuentacuota holds exactly this
        ' sale's instalment count.
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        ' This test reads the radio state set from the instalment count of this sale just above.
        If RadioButton1.Checked = True Then
            Dim Ingreso = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "----", "", EmpCodigo)
            If Ingreso > 0 Then

                limpiarFormaCobro()
                CargarFormaDeCobro(Ingreso)
            Else
                limpiarFormaCobro()
            End If
        End If


        IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Rebuilds the instalment list for the sale in TextBox1. Each reader row is copied into the
    ''' entry fields and appended with MakeDataSetCobranza, then the fields are cleared for the next
    ''' row.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        myDataSet2 = New DataSet()
        ' The reader is held in the shared dr field. It has to be closed before CargarDetalle or
        ' another caller reuses that field.
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()

        Try
            While dr.Read()
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                ' Increments the counter that the callers zero beforehand. Its final value decides
                ' which radio button is checked.
                cuentacuota = cuentacuota + 1
                ' Only the first row's due date is kept in fechaPV. For a sale with rows due on
                ' the 10th and the 25th, fechaPV holds the 10th.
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
    ''' Rebuilds the detail grid for the sale in TextBox1. Each reader row fills the detail entry
    ''' fields, the amount is computed, MakeDataSet appends the line under its order-line number,
    ''' and the fields are cleared before the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        limpiarDetalle()
        myDataSet = New DataSet()
        dr = sentVentas.drDetalle(Val(TextBox1.Text))

        MakeTable()

        Try
            While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                ' Reads back the text that TextoSQL wrote, so the product below uses the control's
                ' value rather than the raw reader value.
                Dim cant As Decimal = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                Dim precio As Decimal = TxtMoneda4.Text
                ' The line amount goes to TxtMoneda6 when the row's iva is above zero, and to
                ' TxtMoneda5 otherwise; the other box is set to zero. For example, quantity 2 at
                ' price 1500 with iva 10 puts 3000 in TxtMoneda6 and 0 in TxtMoneda5.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cant)
                Else
                    TxtMoneda5.TextoSQL(precio * cant)
                    TxtMoneda6.Text = 0
                End If
                ' Keeps the product's currency code on the description box so it goes with the
                ' line when the row is built.
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                TxtMoneda29.TextoSQL(dr.Item("DESC"))
                ' The same DESC value is written to both TxtMoneda29 and TxtMoneda21.
                TxtMoneda21.TextoSQL(dr.Item("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI"))
                ' Runs after the row's own figures are loaded and before the line is appended, so
                ' the appended row carries the product's currency rate.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet(dr.Item("LINEAPEDIDO"))
                ' Clears the entry fields so values from one reader row cannot carry into the next
                ' row's fields.
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            Try
                ' With rows present, the grid is bound and the cursor goes to the last line. For
                ' example, three lines give the cell at row 2, column 0. With no rows, styles and
                ' the data source are removed so no stale lines remain.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim a As Integer = detVentas.Rows.Count - 1
                    Dim dgc As DataGridCell = New DataGridCell(a, 0)
                    dgDetalle.CurrentCell = dgc
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' A grid-binding error is shown as a message and does not stop the load; focus
                ' still moves to TextBox3.
                MsgBox(ex.ToString())
            End Try
        End Try
        TextBox3.Focus()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' After saving, if Panel1 is still enabled, focus moves to NumericUpDown1 and its first
    ''' character is selected, ready for the next entry.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
        If Panel1.Enabled = True Then
            NumericUpDown1.Focus()
            NumericUpDown1.Select(0, 1)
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
    ''' Sets txtFocus's text to "linea" before focusing it, so code reacting to txtFocus can tell
    ''' that the request came from the dump button.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Opens the product search and then returns focus to the barcode box.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductos()
        TextBox9.Focus()
    End Sub

#End Region


#Region "Detalle"
    ''' <summary>
    ''' Deletes the selected detail line after the user confirms. Linea is 1-based, and zero means
    ''' no line is selected, so nothing is asked.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then
            Dim frmMensaje As New frmMensaje()
            frmMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            frmMensaje.ShowDialog()
            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim i As Integer
                Dim dsLocal As New DataSet()
                ' Converts the 1-based Linea to a row index and resets Linea before the delete, so
                ' a failed delete does not leave a line selected.
                i = Me.Linea - 1
                Me.Linea = 0

                Try
                    detVentas.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For i = 0 To detVentas.Rows.Count - 1

                    detVentas.Rows(i).Item("Lin") = i + 1

                Next
                EstadoDetalle = 0
                ' Recalculates the totals from the remaining lines.
                MakeTotales()
                ' When the last line is removed, GroupBox2 and GroupBox7 are enabled again.
                If detVentas.Rows.Count = 0 Then

                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True

                End If

            Else
                ' On refusal, the grid row is unselected and entry returns to the barcode box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If

            limpiarDetalle()
            frmMensaje.Dispose()
        End If


        ' The grid is refreshed whether or not a line was deleted: the last row is selected, or
        ' the grid is cleared when the table is empty.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            Dim a As Integer = detVentas.Rows.Count - 1
            Dim dgc As DataGridCell = New DataGridCell(a, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If


    End Sub

    ''' <summary>
    ''' Each button is a pair of controls. Moving over the normal image swaps in the hover image,
    ''' and leaving the hover image swaps back. The click handlers sit on the hover controls, the
    ''' ones under the cursor.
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
    ''' Each of the six detail-entry controls calls MoverLinea with True when it gains focus and
    ''' False when it loses focus.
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


#End Region

End Class
End Namespace
