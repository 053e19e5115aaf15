' Shows a stored record by binding the header controls to a dataset fetched by its code, then
' loads its instalments into DgCuotas and handles the toolbar buttons, hover images and
' detail-line focus. AsignarDataBinds and AsignarDataBindsBuscar both refetch dsMoverVentas
' through DsRecorrerDescripcion. They bind each control, unbind the money fields so their values
' can be reformatted, then call CargaFacturaCobrar. The form-level fields dsMoverVentas,
' myDataSet, myDataSet2, dr, cuentacuota and fechaPV are shared across these methods. cuentacuota
' must be zeroed before CargaFacturaCobrar runs, because the radio buttons are chosen from its
' final count.
Imports System.Drawing.Printing
Imports System.Math
Imports BD
Imports stock.Funcion
Imports stock.SentVentas
Imports stock.SentBancos
Imports stock.ZalroRex
Imports stock.SentCobrador
Imports stock.SentComprobante
Imports stock.SentMoneda
Imports stock.SentCliente
Imports stock.SentProducto
Imports stock.SentSaldoCliente
Imports stock.SentCuentaBancaria
Imports stock.SentEmpresa
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class VentasConsignacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only TextBox1 binds to dslocal, through its codventa column at the current position. All
    ''' other controls bind to dsMoverVentas, which is refetched for that code. If TextBox1 ends up
    ''' empty, nothing else is rebound, and the other controls keep no bindings at all.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' Everything is cleared before the Add calls below, because adding a second Binding for
        ' the same property of a control throws.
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
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        ' This check relies on the new binding having already copied codventa into Text, so an
        ' empty Text means dslocal gave no value.
        If TextBox1.Text.Length > 0 Then
            ' Dispose and Clear act on the old dataset object, since the variable is reassigned on
            ' the next line.
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            ' Val reads the leading number from the trimmed text. For example, "12abc" gives 12,
            ' and text with no leading digits gives 0.
            dsMoverVentas = DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

            TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
            ' Several controls are bound twice: Text shows the visible number (NUMCLIENTE) and Tag
            ' keeps the internal code (CODCLIENTE). The same pattern repeats for comprobante,
            ' moneda, vendedor, sucursal and both proveedores.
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
            ' The money fields stay bound only long enough to receive the current values, and are
            ' then unbound. Their later reformatting and edits therefore no longer reach
            ' dsMoverVentas. TxtMoneda9 and TxtMoneda12 were not bound here, so they keep whatever
            ' text they already had.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda7.DataBindings.Clear()
            TxtMoneda8.DataBindings.Clear()
            TxtMoneda9.DataBindings.Clear()
            TxtMoneda10.DataBindings.Clear()
            TxtMoneda11.DataBindings.Clear()
            TxtMoneda12.DataBindings.Clear()
            TxtMoneda17.DataBindings.Clear()
            ' TxtMoneda1 and TxtMoneda2 are reformatted with TextoText and the other seven with
            ' TextoSQL. AsignarDataBindsBuscar uses TextoSQL for all nine.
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
            ' CargaFacturaCobrar only adds one per instalment row it reads, so the count has to
            ' start at zero here.
            cuentacuota = 0
            CargaFacturaCobrar()
            ' Example: three instalment rows leave cuentacuota at 3, which checks RadioButton2 and
            ' keeps the filled grid. Zero rows check RadioButton1 and rebuild the empty instalment
            ' setup instead.
            If (cuentacuota > 0) Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True

            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                MakeTableFpago()
                MakeDataStyleCobranza()
                ' The lookup runs on a brand-new DataSet. Asking a DataSet with no tables for a
                ' name gives Nothing, so DgCuotas is left with no data source and shows no rows.
                myDataSet2 = New DataSet("detcobranza")
                DgCuotas.DataSource = myDataSet2.tables("detcobranza")
            End If

            ' IvaPredeterminado runs only when CALCIVA is exactly 1; any other value skips it.
            If (CALCIVA = 1) Then
                IvaPredeterminado()
            End If
            decimalmoneda()
            saldocliente()

        End If
    End Sub


    ''' <summary>
    ''' Works like AsignarDataBinds but takes the code directly. It has no empty-code guard, and
    ''' TextBox1 is cleared but never rebound. CargaFacturaCobrar reads TextBox1.Text, so the
    ''' instalments shown match parametro_busqueda only if TextBox1 already holds that same code.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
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
        ' The old dataset is disposed and cleared before the variable is pointed at the freshly
        ' fetched one.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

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
        ' As in AsignarDataBinds, the money fields are unbound right after receiving their values.
        ' Here all nine are then reformatted with TextoSQL.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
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
        ' This reset is required for the same reason as in AsignarDataBinds: CargaFacturaCobrar
        ' only increments the counter.
        cuentacuota = 0
        CargaFacturaCobrar()
        If (cuentacuota > 0) Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            MakeTableFpago()
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detcobranza")
            DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        End If

        If (CALCIVA = 1) Then
            IvaPredeterminado()
        End If
        decimalmoneda()
        saldocliente()

    End Sub

    ''' <summary>
    ''' Reads the instalment rows for the code in TextBox1 through sentVentas.drfaccob. Each row
    ''' passes through the entry fields TxtMoneda16 (cuota), TxtMoneda13 (importe) and TextBox25
    ''' (vencimiento). MakeDataSetCobranza then copies those fields into a grid row, and
    ''' limpiaFormaPago empties them before the next row is read.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        ' A fresh DataSet is created before MakeTableFpago runs, so instalment rows from the
        ' previously shown record do not carry over.
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(TextBox1.Text)
        MakeTableFpago()
        ' The entry fields are emptied before the loop, so leftover text from earlier editing
        ' never mixes into the first row read.
        limpiaFormaPago()
        Try
            While dr.Read
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                ' The counter grows from whatever value the caller left. Both binding methods zero
                ' it first, so afterwards it equals the number of rows read.
                cuentacuota = cuentacuota + 1
                ' Only the first row read stores its vencimiento in fechaPV. With three rows,
                ' fechaPV holds the first row's text and the second and third rows leave it
                ' unchanged.
                If (cuentacuota = 1) Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                limpiaFormaPago()
            End While
        Finally

            ' Closing inside Finally releases the reader even when an assignment in the loop
            ' throws, for example when a column holds DBNull. The grid is bound afterwards with
            ' whatever rows were added before the failure.
            dr.Close()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the line items for the code in TextBox1 through sentVentas.drDetalle. Each row is
    ''' placed in the detail entry fields, extended with currency handling, turned into a grid row
    ''' by MakeDataSet, and then cleared. Quantities and prices pass through TxtMonedaTemp, so they
    ''' take the decimal count stored in candecimales.
    ''' </summary>
    Public Sub CargarDetalle()
        myDataSet = New DataSet

        MakeTable()
        limpiarDetalle()
        dr = sentVentas.drDetalle(Me.TextBox1.Text)
        ' The decimal count is set once before the loop, so every TextoSQL call below formats with
        ' the same precision.
        TxtMonedaTemp.TxtMonedaDecimales = candecimales
        Try

            While dr.Read
                TextBox9.Text = dr("codigobarra")
                TextBox10.Text = dr("desproducto")
                TxtMonedaTemp.TextoSQL(dr("cantidadVenta"))
                TxtMoneda3.Text = TxtMonedaTemp.Text
                TxtMonedaTemp.TextoSQL(dr("precioventabruto"))
                TxtMoneda4.Text = TxtMonedaTemp.Text


                ' A positive iva puts the line amount in TxtMoneda6 and zero in TxtMoneda5;
                ' otherwise the two are swapped. Example: iva 10, price 5000, quantity 2 gives
                ' TxtMoneda6 = 10000 (formatted) and TxtMoneda5 = 0.
                If (dr("iva") > 0) Then
                    TxtMoneda5.Text = 0
                    TxtMonedaTemp.TextoSQL(dr("precioventabruto") * dr("cantidadVenta"))
                    TxtMoneda6.Text = TxtMonedaTemp.Text
                Else
                    TxtMonedaTemp.TextoSQL(dr("precioventabruto") * dr("cantidadVenta"))
                    TxtMoneda5.Text = TxtMonedaTemp.Text
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr("codmoneda")
                TxtMoneda18.Text = dr("costoultimo")
                TxtMoneda19.Text = dr("IVA")
                TxtMoneda20.Text = dr("COHEFICIENTE")
                TxtMoneda21.Text = dr("DESC")
                TxtMoneda27.Text = dr("costopromedio")

                ' This call runs after TextBox10.Tag holds the row's codmoneda and before
                ' MakeDataSet copies the fields into the table, so the currency of each line is
                ' already in place.
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detVentas")
        End Try
        ' This opens a second reader for the same code and closes it at once; none of its rows are
        ' used.
        sentVentas.drDetalle(Me.TextBox1.Text).Close()
    End Sub

    ''' <summary>
    ''' The toolbar buttons only forward to the form's action methods. Any checks or state changes
    ''' happen inside Nuevo, Anular, Grabar, Cancelar, Eliminar and the navigation methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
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
    ''' The text is set before Focus, so anything that runs when txtFocus gains focus already sees
    ''' "linea".
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Returning focus to TextBox9 after the search fires its GotFocus handler, which calls
    ''' MoverLinea with True.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
        TextBox9.Focus()
    End Sub

    Private Sub Copiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copiar2.Click
    End Sub

    ''' <summary>
    ''' Linea is a 1-based line number, and 0 means no line is selected, in which case nothing
    ''' happens. After the user confirms, the row is deleted and the remaining rows are renumbered.
    ''' The grid is then rebound, the totals are recomputed and RecargarCantidadMadre is called.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then
            Dim formmensajes As New frmMensaje
            formmensajes.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            formmensajes.ShowDialog()
            If formmensajes.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim dsladetalle As New System.Data.DataSet
                Dim nRegistro As Integer
                Dim nFila As Integer

                ' Converts the 1-based line number to a 0-based row index: Linea 3 targets row
                ' index 2.
                nRegistro = Me.Linea - 1
                ' For a row still in the Added state, Delete removes it from Rows at once.
                ' Rows.Count then drops by one and later rows move down one index.
                detVentas.Rows(nRegistro).Delete()
                nFila = detVentas.Rows.Count - 1

                For nRegistro = 0 To nFila
                    detVentas.Rows(nRegistro)("Lin") = nRegistro + 1
                Next

                MakeDataStyle()
                dgDetalle.DataSource = myDataSet.tables("detVentas")
                limpiarDetalle()
                ' EstadoDetalle returns to 0 and MakeTotales runs only after the row is gone, so
                ' the totals exclude the deleted line.
                EstadoDetalle = 0
                MakeTotales()
                ' GroupBox7 is re-enabled only when no detail lines remain; otherwise its state is
                ' left as it was.
                If detVentas.Rows.Count = 0 Then
                    GroupBox7.Enabled = True
                End If

                RecargarCantidadMadre()

            End If


            ' Disposal happens whether or not the user confirmed, because a form shown with
            ' ShowDialog is not disposed when it closes.
            formmensajes.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Each image button comes as a pair. Hovering over the first copy hides it and shows the
    ''' second, and leaving the second restores the first, so only one copy is visible at a time.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    ''' <summary>
    ''' Clicks for Zoom and Volcar are handled on Zoom2 and Volcar2, which are visible only while
    ''' the pointer is over the button.
    ''' </summary>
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
    ''' Entering a detail field calls MoverLinea with True. Leaving TextBox9, TextBox10 or
    ''' TxtMoneda3 calls it with False through the LostFocus handlers below.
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

End Class
End Namespace
