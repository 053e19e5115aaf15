' Loads one stored purchase record, keyed by a purchase code and the company in EmpCodigo, into
' the form's controls, and handles two keyboard shortcuts. Both loaders clear every binding,
' refill the shared dsMoverVentas through sentDebitosProveedores.DsRecorrerDescripcion and bind
' each control to a "Table.X" column. They then drop most of those bindings again, so the controls
' keep the loaded values as plain text. On that snapshot they run totals, exchange rate,
' installments (via the shared cuentacuota and fechaPV), the tax lines rebuilt into mIVA by
' CrearTablaMIVA, and the payment form. The key handlers move focus on Enter and open a supplier
' lookup on "*".
Imports Funcion
Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes the purchase code from the current row of dslocal, shown through TextBox8, and loads
    ''' that record. Every binding is cleared first because a control property can hold only one
    ''' binding, and adding a second one for the same property throws ArgumentException.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As System.Data.DataSet)
        TextBox1.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TxtMoneda29.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label21.DataBindings.Clear()

        Label29.DataBindings.Clear()
        Label32.DataBindings.Clear()
        Label34.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TxtConta1.Reset = True
        TxtConta1.Mask = TxtConta1.Mask
        ' TextBox8 is the only route from dslocal to the query below: its Text, read through Val,
        ' becomes the purchase code to load.
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.CODCOMPRA"))
        ' The bindings were cleared above, so no control still points at the dataset being
        ' disposed and replaced here; the field then holds the fresh result for this code and
        ' company.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentDebitosProveedores.DsRecorrerDescripcion(Val(TextBox8.Text.Trim()), EmpCodigo)

        ' A "Table.X" binding shows column X of the current row, which is the first row of a
        ' freshly loaded set. Paired controls keep the visible number in Text and the internal
        ' code in Tag, and a label beside each shows the description.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBREPROVEEDOR"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' Runs after the currency number, code and description are bound and before any amount or
        ' rate is bound.
        DecimalMoneda()

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCOMPRA"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHACOMPRA"))
        Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAPROCESO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMRESPONSABLE"))
        Label17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESRESPONSABLE"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))

        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TxtMoneda9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCENTRO"))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODTIPOGASTODET"))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOGASTODET"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESTIPOGASTODET"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMORDENPAGO"))
        TxtMoneda29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.IMPORTEORDENPAGO"))
        TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMDEBE"))
        TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODDEBE"))
        Label32.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESDEBE"))
        TxtConta2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMHABER"))
        TxtConta2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODHABER"))
        Label34.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESHABER"))
        ' Removing a binding leaves the control's Text as it was. The amounts keep the loaded
        ' values, but later edits no longer flow back into dsMoverVentas.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda29.DataBindings.Clear()

        ' Each unbound amount control is handed its own loaded text through TextoSQL.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        ' Here totals run before the exchange rate and installments; AsignarDataBindsBuscar runs
        ' totales only after the installment block.
        totales()

        MonedaCotizacion()

        DgCuotas.DataBindings.Clear()

        ' Reset so the test below reads only what CargaFacturaCobrar leaves in the shared counter.
        cuentacuota = 0

        CargaFacturaCobrar()

        If cuentacuota > 0 Then

            MakeTotalesCobranza()

            ' Both branches end with NumericUpDown1 equal to cuentacuota (1 gives 1, 3 gives 3),
            ' and TextBox22 gets fechaPV either way.
            If cuentacuota = 1 Then
                NumericUpDown1.Value = 1
                TextBox22.Text = fechaPV

            Else
                NumericUpDown1.Value = cuentacuota
                TextBox22.Text = fechaPV


            End If
        End If

        ' TextBox11 holds MODALIDADPAGO. The string is compared with 0 numerically, so "2" checks
        ' RadioButton2 and disables LinkLabel2, while "0" checks RadioButton1 and enables it. An
        ' empty box leaves the radio buttons as they were, and non-numeric text fails the
        ' conversion.
        If TextBox11.TextLength > 0 Then
            If TextBox11.Text > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
                LinkLabel2.Enabled = False
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                LinkLabel2.Enabled = True
            End If
        End If

        ' Second detaching pass. TextBox1, TextBox13, Label21, Label32 and Label34 are not cleared
        ' here, so they stay bound to dsMoverVentas until the next load clears them.
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()

        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox22.DataBindings.Clear()

        TextBox12.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()

        Label29.DataBindings.Clear()
        ' Skipped when TextBox8 is empty. Otherwise its text is converted to the Long code that
        ' selects the tax lines.
        If TextBox8.TextLength <> 0 Then
            CrearTablaMIVA(TextBox8.Text, False, False, True)
        End If

        Dim cad As String

        ' TxtConta1 was unbound earlier; its loaded account text is re-applied through SetText,
        ' and the same is then done for TxtConta2.
        cad = TxtConta1.Text
        TxtConta1.SetText(cad)
        TxtConta1.DataBindings.Clear()
        cad = TxtConta2.Text
        TxtConta2.SetText(cad)
        TxtConta2.DataBindings.Clear()
        ' Payment form loads last, after every value above is in place; focus then goes to
        ' cmdNuevo.
        CargarFormaDePago()
        cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Does the same load as AsignarDataBinds, with the purchase code given as a parameter instead
    ''' of read from a dataset row. TextBox8 is cleared but never bound or set here, so the tax-line
    ''' step at the end uses whatever text TextBox8 already shows.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()

        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()

        TextBox1.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda29.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label21.DataBindings.Clear()

        Label29.DataBindings.Clear()
        Label32.DataBindings.Clear()
        Label34.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' All bindings to the old dataset were cleared above, before it is disposed and the field
        ' replaced with the record for parametro_busqueda and EmpCodigo.
        dsMoverVentas = sentDebitosProveedores.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODPROVEEDOR"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBREPROVEEDOR"))

        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        ' Cost centre number, code and description are bound here along with the currency, ahead
        ' of DecimalMoneda.
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCENTRO"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCENTRO"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCENTRO"))
        DecimalMoneda()

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCOMPRA"))
        Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHACOMPRA"))
        Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAPROCESO"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMRESPONSABLE"))
        Label17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESRESPONSABLE"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TxtMoneda9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODTIPOGASTODET"))
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOGASTODET"))
        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESTIPOGASTODET"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMORDENPAGO"))
        TxtMoneda29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.IMPORTEORDENPAGO"))
        TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMDEBE"))
        TxtConta1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODDEBE"))
        Label32.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESDEBE"))
        TxtConta2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMHABER"))
        TxtConta2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODHABER"))
        Label34.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESHABER"))
        ' Same detach as in AsignarDataBinds: the values stay as text and the bindings go.
        ' TxtConta1 and TxtConta2 are detached at once, before the installment work.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda29.DataBindings.Clear()

        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        ' Exchange rate is handled right after the amounts are re-fed, with totals deferred until
        ' after the installment block.
        MonedaCotizacion()

        DgCuotas.DataBindings.Clear()
        ' Counter reset so only CargaFacturaCobrar's result decides whether installment totals and
        ' NumericUpDown1 are updated.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then

            MakeTotalesCobranza()

            If cuentacuota = 1 Then
                NumericUpDown1.Value = 1

                TextBox22.Text = fechaPV
            Else
                NumericUpDown1.Value = cuentacuota
                TextBox22.Text = fechaPV


            End If
        End If
        ' Totals run here, after installments and the count have been set.
        totales()
        If TextBox11.TextLength > 0 Then
            If TextBox11.Text > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
                LinkLabel2.Enabled = False
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                LinkLabel2.Enabled = True

            End If
        End If

        ' This pass also clears TextBox1 and Label21, but TextBox13, Label32 and Label34 stay
        ' bound to dsMoverVentas.
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox22.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label21.DataBindings.Clear()

        Label29.DataBindings.Clear()


        ' Tax lines are rebuilt only when TextBox8 has text, converted to the Long code.
        If TextBox8.TextLength <> 0 Then
            CrearTablaMIVA(TextBox8.Text, False, False, True)
        End If


        Dim cad As String

        ' Account texts are re-applied through SetText on the already unbound account controls.
        cad = TxtConta1.Text
        TxtConta1.SetText(cad)
        TxtConta1.DataBindings.Clear()
        cad = TxtConta2.Text
        TxtConta2.SetText(cad)
        TxtConta2.DataBindings.Clear()
        CargarFormaDePago()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the form-level mIVA table with the tax lines of one purchase code. At least one
    ''' flag must be True, or dsmiva stays an empty new DataSet with no "Table" to read. All three
    ''' flags run the same query with the same arguments, and both loaders pass only
    ''' Es_Compras_Proveedores.
    ''' </summary>
    Private Sub CrearTablaMIVA(ByVal Codigo_a_Buscar As Long, Optional ByVal Es_Compras_Contabilidad As Boolean = False, Optional ByVal Es_Ventas_Contabilidad As Boolean = False, Optional ByVal Es_Compras_Proveedores As Boolean = False)

        Dim dsmiva As New System.Data.DataSet
        Dim fila As DataRow
        mIVA = New DataTable

        ' mIVA is replaced by whatever MakeTableMIVA returns for the new table; the copy loop
        ' below assumes that table starts with no rows.
        mIVA = sentFuncion.MakeTableMIVA(mIVA)

        If Es_Compras_Contabilidad Then

            dsmiva = sentDebitosProveedores.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)

        End If

        If Es_Ventas_Contabilidad Then

            dsmiva = sentDebitosProveedores.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)

        End If

        If Es_Compras_Proveedores Then

            dsmiva = sentDebitosProveedores.DsRecorrerDescripcionMIVA("", "", Codigo_a_Buscar)

        End If


        ' m is the last source row index. With no source rows m is -1 and the loop does nothing.
        Dim i As Decimal = 0
        Dim m As Decimal = dsmiva.Tables("Table").Rows.Count - 1
        i = 0


        Do While i <= m

            ' i is reset to mIVA's row count before each add, so the new row's index matches the
            ' source row index. Example with 2 source rows (m = 1): pass one has i = 0, adds row
            ' 0, copies source row 0 and ends with i = 1; pass two has count 1, copies row 1 and
            ' ends with i = 2 > m, so the loop stops.
            i = mIVA.Rows.Count
            fila = mIVA.NewRow
            mIVA.Rows.Add(fila)
            mIVA.Rows(i)("Importe") = dsmiva.Tables("Table").Rows(i)("Importe")
            mIVA.Rows(i)("Impuesto") = dsmiva.Tables("Table").Rows(i)("Impuesto")
            ' Source columns codiva and DesIVA are renamed to Codigo and Descripcion in mIVA;
            ' Importe, Impuesto and NumIVA keep their names.
            mIVA.Rows(i)("Codigo") = dsmiva.Tables("Table").Rows(i)("codiva")
            mIVA.Rows(i)("NumIVA") = dsmiva.Tables("Table").Rows(i)("NumIVA")
            mIVA.Rows(i)("Descripcion") = dsmiva.Tables("Table").Rows(i)("DesIVA")
            i = i + 1
        Loop

    End Sub


    ''' <summary>
    ''' Enter moves focus to TxtMoneda14; other keys pass through unchanged.
    ''' </summary>
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case e.KeyChar
            Case Chr(13)
                TxtMoneda14.Focus()
        End Select

        ' A key whose character code is 0 is marked handled, so the control does not process it.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox3. "*" opens a supplier lookup, then puts the chosen supplier's
    ''' number into TextBox2.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        'Nro Proveedor
        Select Case e.KeyChar
            Case Chr(13)
                TextBox3.Focus()
            Case "*"

                Dim dsproveedor As New Data.DataSet

                ' Searches PROVEEDOR showing "surname, name" built from APELLIDO and NOMBRE, with
                ' CODPROVEEDOR as key, NUMPROVEEDOR as number and RUC as an extra column; the
                ' chosen key is left in MdBuscador.Campo_clave_tablas.
                MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor",
                                        "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")

                ' Cleared first because Text can carry only one binding, and an earlier lookup may
                ' have left one.
                TextBox2.DataBindings.Clear()
                dsproveedor.Dispose()
                dsproveedor.Clear()
                ' Looks up NUMPROVEEDOR for the chosen CODPROVEEDOR and company. The result
                ' exposes it as NUMCODIGO, which is the column bound below.
                dsproveedor = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
                ' This binding stays in place after the handler returns; nothing here detaches it.
                TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsproveedor, "Table.NUMCODIGO"))
                TextBox2.Text = TextBox2.Text.Trim
                ' Marks the key handled so the "*" itself is not typed into the supplier number.
                e.Handled = True
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If

    End Sub



End Class
End Namespace
