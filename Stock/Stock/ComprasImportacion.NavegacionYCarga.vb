' Loads, browses and deletes purchase records on the purchase form, with string comparisons in
' this file (such as TextBox13.Text = "1" or matching product codes) ignoring case. Navigation
' moves the position in dsRecorrer, a list of purchase codes that VerificarDatos reloads only when
' CargarDatos is set. AsignarDataBinds then fetches that purchase's header into dsMoverCompras,
' copies it into the controls through temporary bindings, and fills the detail, installment,
' order, expense and price-percentage grids. Every grid loader reads the purchase code from
' TextBox1 and shares the form field dr as its reader, so TextBox1 must hold the code before they
' run.
Option Compare Text
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports FnFE
Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form
#Region "Eliminar"

    ''' <summary>
    ''' Deletion is allowed only if no dependent record exists. The checks run in order: applied
    ''' payments, a payment order paid by cheque, a retention, an accounting entry, registration in
    ''' the purchase book, and a credit note. The first match shows its message and stops. Each
    ''' check treats a Maximo result above zero as "a row exists".
    ''' </summary>
    Private Sub Eliminar()
        'verificamos que pueda borrarse o no 
        Dim codcomprobante As Long
        Dim nroorden As Long
        ' Val returns 0 for empty or non-numeric text, so the checks then run against code 0.
        codcomprobante = Val(TextBox1.Text)
        If sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & codcomprobante & " ") > 0 Then
            Mensaje("Esta compra no se puede eliminar porque ya tiene pagos aplicados")
        Else
            ' Finds the payment order number linked to this purchase for the current company, so
            ' the next check can look for a cheque on that order rather than on the purchase.
            nroorden = sentFuncion.Validar_Tabla("NROORDEN", "ORDENPAGO", "CODCOMPRA", codcomprobante, Principal.EmpCodigo, True)
            If sentFuncion.Maximo("NROORDEN", "ORDENPAGOCHEQUE WHERE NROORDEN = " & nroorden & " ") > 0 Then
                Mensaje("Esta compra no se puede eliminar porque tiene una Orden de pago con Cheque")
            Else
                If sentFuncion.Maximo("CODCOMPRA", "PAGORETENFACTURA WHERE CODCOMPRA = " & codcomprobante & " ") > 0 Then
                    Mensaje("Esta compra no se puede eliminar porque tiene una Retención")
                Else
                    If sentFuncion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & codcomprobante & " ") > 0 Then
                        Mensaje("Esta compra no se puede eliminar porque ya fue generado el asiento correspondiente")
                    Else
                        ' Unlike the other checks, this one reads the COMPRAS row itself: a
                        ' non-null CODCONCOMPRA is what marks the purchase as entered in the
                        ' purchase book.
                        If sentFuncion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & codcomprobante & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
                            Mensaje("Esta compra no se puede eliminar porque ya fue generado en el Libro de Compras")
                        Else
                            If sentFuncion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & codcomprobante & " ") > 0 Then
                                Mensaje("Esta compra no se puede eliminar porque tiene Nota de Crédito")
                            Else
                                Dim formMensaje As New frmMensaje
                                formMensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
                                formMensaje.ShowDialog()
                                If formMensaje.DialogResult() = DialogResult.Yes Then
                                    ' After a successful delete, the form is cleared and
                                    ' CargarDatos is raised so VerificarDatos reloads dsRecorrer
                                    ' at once, dropping the deleted code from navigation.
                                    If sentCompras.Eliminar(Val(TextBox1.Text)) = True Then
                                        Mensaje("Registro eliminado correctamente")
                                        limpiar()
                                        CargarDatos = True
                                        VerificarDatos()
                                    Else
                                        Mensaje("El registro no se ha eliminado")

                                    End If
                                End If
                                ' The dialog is disposed whether the user confirmed or not.
                                formMensaje.Dispose()
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Reached on every path, including the refusal messages.
        cmdNuevo.Focus()
    End Sub

#End Region
#Region "Procedimientos para recorrer "
    Public Sub Primero()
        ' Resets EstadoDetalle to 0, the value CargaDetalle may change to 2, before another record
        ' is shown.
        EstadoDetalle = 0
        VerificarDatos()
        ' VerificarDatos runs first, so a pending reload happens before the position is set on the
        ' fresh dataset.
        BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The BindingContext currency manager keeps Position inside the row range, so pressing
        ' next on the last row stays on it.
        BindingContext.Item(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext.Item(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' With 10 codes in dsRecorrer this sets Position to 9, the last row.
        BindingContext.Item(dsRecorrer, "Table").Position = BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    '
    Public Sub VerificarDatos()
        ' CargarDatos acts as a one-shot reload flag. Clearing it afterwards lets later navigation
        ' reuse the same dsRecorrer until something sets it again.
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentCompras.DsRecorrerCodigo(Principal.EmpCodigo)
            ' Rebinds right after the reload so the controls show the first row of the new list.
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Takes the purchase code from dslocal's current row, loads that purchase's full header into
    ''' dsMoverCompras, and fills the controls from it. It then loads every detail grid for the code
    ''' now in TextBox1.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Adding the binding pushes the current row's CODCOMPRA into TextBox1 at once, which the
        ' next lines need when they read Val(TextBox1.Text).
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODCOMPRA"))
        dsMoverCompras.Dispose()
        dsMoverCompras.Clear()
        ' dsMoverCompras is replaced by a new dataset holding only the selected purchase.
        dsMoverCompras = sentCompras.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
        ' Across these pairs, Text receives the visible number and Tag receives the internal code.
        ' This applies to supplier, branch, voucher type, cost centre, expense type and currency.
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NOMBREPROVEEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
        TextBox12.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODTIPOGASTODET"))
        TextBox12.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TIPOGASTODET"))
        Label32.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCENTRO"))
        Label35.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESTIPOGASTO"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESMONEDA"))
        ' Runs once the currency fields are bound and before the quote and total boxes are filled.
        decimalmoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMRESPONSABLE"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESRESPONSABLE"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALCOMPRA"))
        TxtMoneda23.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.BASEIMPONIBLE"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.MODALIDADPAGO"))

        ' This second pair of clearing calls runs only after every control has received its value
        ' from dsMoverCompras.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each money box is re-fed its own bound text through TextoSQL. The other loaders pass raw
        ' database values through the same method.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        CargaPorcentajePrecio()
        ' Reads the purchase's afectatotalProrrateo column. Only a value of 1 turns the flag on; 0
        ' or any other value leaves it off, and the label reports which case applies.
        If sentFuncion.Validar_Tabla("afectatotalProrrateo", "COMPRAS", "CODCOMPRA", TextBox1.Text, Principal.EmpCodigo, True) = 1 Then
            afectatotalProrrateo = True
            Label38.Text = "Descuento SI afecta a costo prorrateado"
        Else
            afectatotalProrrateo = False
            Label38.Text = "Descuento NO afecta a costo prorrateado"
        End If

        CargaDetalle()
        ' cuentacuota must start at 0 because CargaFacturaPagar increments it per installment and
        ' records fechaPV only when it reaches 1. Without the reset, a second purchase would never
        ' set fechaPV.
        cuentacuota = 0
        CargaFacturaPagar()
        CargaOrdenCompra()
        CargaGastoCompra()

        ' TextBox13 holds MODALIDADPAGO. "1" selects RadioButton2; any other value, including
        ' empty, selects RadioButton1.
        If TextBox13.Text = "1" Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Works like AsignarDataBinds, but the header comes from parametro_busqueda and TextBox1 is
    ''' not bound. The prorrateo lookup and the grid loaders still read TextBox1.Text, so they load
    ''' the purchase whose code TextBox1 holds.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverCompras.Dispose()
        dsMoverCompras.Clear()
        dsMoverCompras = sentCompras.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NOMBREPROVEEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCOMPRA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.FECHACOMPRA"))
        TextBox12.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODTIPOGASTODET"))
        TextBox12.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TIPOGASTODET"))
        Label32.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESCENTRO"))
        Label35.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESTIPOGASTO"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverCompras, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESMONEDA"))
        decimalmoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.NUMRESPONSABLE"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.DESRESPONSABLE"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.TOTALCOMPRA"))
        TxtMoneda23.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.BASEIMPONIBLE"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverCompras, "Table.MODALIDADPAGO"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        CargaPorcentajePrecio()
        If sentFuncion.Validar_Tabla("afectatotalProrrateo", "COMPRAS", "CODCOMPRA", TextBox1.Text, Principal.EmpCodigo, True) = 1 Then
            afectatotalProrrateo = True
            Label38.Text = "Descuento SI afecta a costo prorrateado"
        Else
            afectatotalProrrateo = False
            Label38.Text = "Descuento NO afecta a costo prorrateado"
        End If
        CargaDetalle()
        cuentacuota = 0
        CargaFacturaPagar()
        CargaOrdenCompra()
        CargaGastoCompra()
        ' CargaPorcentajePrecio runs a second time here, after the other grids, reloading the same
        ' percentage rows.
        CargaPorcentajePrecio()
        If TextBox13.Text = "1" Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

    End Sub
#Region "Carga de la Factura a Pagar"
    ''' <summary>
    ''' Reads the installments for the purchase in TextBox1. Each row is staged into the entry boxes
    ''' (installment, amount, due date) before MakeDataSetPaganza is called, and the entry is
    ''' cleared afterwards with limpiaFormaPago.
    ''' </summary>
    Sub CargaFacturaPagar()
        dr = sentCompras.drfacpag(Val(TextBox1.Text))
        limpiardetallepago()
        ' dr is one form field shared by all the loaders. Finally closes it even if reading a
        ' column throws, before the next loader reassigns it.
        Try
            While dr.Read
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota += 1
                ' With three installments, cuentacuota goes 1, 2, 3, and only the first due date
                ' is kept in fechaPV.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetPaganza()
                limpiaFormaPago()
            End While
        Finally
            dr.Close()
            ' The grid style is applied once after the loop, even when the purchase has no
            ' installments.
            MakeDataStylePaganza()
        End Try

    End Sub
#End Region

#Region "Carga de la Orden de Compra"
    ''' <summary>
    ''' Each order row linked to the purchase fills TextBox14 and TextBox15, with the codes in Tag
    ''' and the numbers in Text. It is then handed to MakeDataSetOrdenCompra and AgregarNuevaOrden.
    ''' </summary>
    Sub CargaOrdenCompra()
        dr = sentCompras.drOrdenCompra(Val(TextBox1.Text))
        LimpiarOrdenCompra()
        Try
            While dr.Read
                TextBox14.Text = dr.Item("COMPROBANTE")
                TextBox14.Tag = dr.Item("CODCOMPROBANTE")
                TextBox15.Text = dr.Item("NUMORDENCOMPRA")
                TextBox15.Tag = dr.Item("CODORDENCOMPRA")
                MakeDataSetOrdenCompra()
                AgregarNuevaOrden()
            End While
        Finally
            dr.Close()
            MakeDataStyleOrdenCompra()
        End Try

    End Sub
#End Region

#Region "Carga de los Gastos de la Compra"
    ''' <summary>
    ''' Loads the purchase's extra expenses. Each row fills the expense and currency boxes, with
    ''' codes in Tag. Quotes and amount go straight from the reader through TextoSQL before the row
    ''' is added.
    ''' </summary>
    Sub CargaGastoCompra()
        dr = sentCompras.drGastoCompra(Val(TextBox1.Text))
        LimpiarGastoCompra()
        Try
            While dr.Read
                TextBox16.Tag = dr.Item("CODGASTO")
                TextBox16.Text = dr.Item("NUMGASTO")
                TextBox17.Tag = dr.Item("CODMONEDA")
                TextBox17.Text = dr.Item("NUMMONEDA")
                TxtMoneda18.TextoSQL(dr.Item("COTIZACION1"))
                TxtMoneda19.TextoSQL(dr.Item("COTIZACION2"))
                TxtMoneda21.TextoSQL(dr.Item("IMPORTE"))
                MakeDataSetGastoCompra()
                AgregarNuevoGasto()
            End While
        Finally
            dr.Close()
            MakeDataStyleGastoCompra()
        End Try
    End Sub
#End Region

#Region "Carga de los Porcentajes de Precio"
    ''' <summary>
    ''' Unlike the other loaders, exceptions while reading are caught and shown instead of
    ''' propagating. The grid is then bound only if any rows were loaded.
    ''' </summary>
    Sub CargaPorcentajePrecio()
        dr = sentCompras.drPorcentajePrecio(Val(TextBox1.Text))
        LimpiarPorcentajePrecio()
        Try
            While dr.Read
                TextBox18.Tag = dr.Item("CODTIPOCLIENTE")
                TextBox18.Text = dr.Item("NUMTIPOCLIENTE")
                Label48.Text = dr.Item("DESTIPOCLIENTE")

                TxtMoneda22.TextoSQL(dr.Item("PORCENTAJE"))
                MakeDataSetPorcentajePrecio()
                AgregarNuevoPorcentaje()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeDataStylePorcentajePrecio()
            Try
                ' The row count is used as a condition, so any nonzero count binds the grid.
                If (detPorcentajePrecio.Rows.Count) Then
                    dgPorcentajePrecio.DataSource = myDataSet.Tables("detPorcentajePrecio")
                    Dim col As Integer
                    col = detPorcentajePrecio.Rows.Count - 1
                    ' col holds a row index here. With 3 rows it is 2, making the last row
                    ' current.
                    Dim dg As New DataGridCell(col, 0)
                    dgPorcentajePrecio.CurrentCell = dg

                Else
                    ' With no rows, the style is removed and the grid is left without a data
                    ' source.
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing

                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try


        End Try
    End Sub
#End Region

#Region "Carga de los Detalles de la Compra"
    ''' <summary>
    ''' With tipo 0, the detail is cleared and reloaded from the purchase in TextBox1. With any
    ''' other tipo, the lines of the order whose code is in TextBox15.Tag are added to the existing
    ''' detCompra without clearing it, and quantities merge into matching products.
    ''' </summary>
    Public Sub CargaDetalle(Optional ByVal tipo As Integer = 0)
        If tipo = 0 Then
            limpiarDetalle()
            dr = sentCompras.drDetalle(Val(TextBox1.Text), 0)
        Else
            dr = sentCompras.drDetalle(Val(TextBox15.Tag), 1)
        End If

        Try
            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADCOMPRA"))
                Dim cantidad, cantidad_ant As Decimal
                ' cantidad is read back from the box after TextoSQL, so the line total uses the
                ' quantity exactly as the box holds it.
                cantidad = TxtMoneda3.Text
                TxtMoneda4.TextoSQL(dr.Item("COSTOBRUTO"))
                cantidad_ant = TxtMoneda4.Text
                If tipo <> 0 Then
                    Dim f As Integer
                    ' When an existing line has the same product code, quantities are summed, for
                    ' example 5 already on the line plus 3 from the order gives 8. EstadoDetalle
                    ' becomes 2 and Linea becomes the 1-based line number. If several lines match,
                    ' the last one wins.
                    For f = 0 To detCompra.Rows.Count - 1
                        If detCompra.Rows(f).Item("CODIGO") = dr.Item("CODIGOBARRA") Then
                            Dim cantidad_financiacion_Det As Decimal = detCompra.Rows(f).Item("CANTIDAD")
                            Dim cantidad_financiacion As Decimal = dr.Item("CANTIDADCOMPRA")
                            Dim suma_cant As Decimal = cantidad_financiacion_Det + cantidad_financiacion
                            TxtMoneda3.TextoSQL(suma_cant)
                            cantidad = TxtMoneda3.Text
                            EstadoDetalle = 2
                            Linea = f + 1
                        End If
                    Next
                    ' When the order's currency differs from the invoice currency in TextBox6.Tag,
                    ' the unit cost is converted using the order's quote and the invoice quote in
                    ' TxtMoneda1. For example, 10 × 20 / 4 gives 50. An invoice quote of 0 makes
                    ' this Decimal division throw, which the Finally below does not catch.
                    If Not (dr.Item("MONEDAORDEN") = TextBox6.Tag) Then
                        Dim monedafactura, prunitmoneda As Decimal
                        monedafactura = TxtMoneda1.Text
                        prunitmoneda = (dr.Item("COSTOBRUTO") * dr.Item("COTIZACION")) / monedafactura
                        TxtMoneda4.TextoSQL(prunitmoneda)
                        cantidad_ant = TxtMoneda4.Text
                    End If
                End If
                ' Lines with IVA above 0 put cost × quantity in TxtMoneda6 and zero in TxtMoneda5;
                ' lines without IVA do the reverse. For example, 50 × 8 = 400 goes to one box and
                ' 0 to the other.
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = "0"
                    TxtMoneda6.TextoSQL(cantidad_ant * cantidad)
                Else
                    TxtMoneda5.TextoSQL(cantidad_ant * cantidad)
                    TxtMoneda6.Text = "0"
                End If
                ' After the amount is computed in TextoSQL form, both boxes are turned back with
                ' TextoText.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda17.Text = dr.Item("IVA")
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TextBox10.Tag = dr.Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                agregarNuevoDetalle()
            End While
        Finally

            ' Runs even when no row was read. The grid is bound, and the GroupBox2 controls are
            ' disabled once there is at least one line.
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            If detCompra.Rows.Count > 0 Then
                GroupBox2.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing

            End If
            ' agregarNuevoDetalle runs once more after the loop, whether or not any line was
            ' loaded.
            agregarNuevoDetalle()
            Dim col As Integer
            col = detCompra.Rows.Count - 1
            Dim dg As New DataGridCell(col, 0)
            ' Moves the grid's current cell to the last detail row, column 0.
            dgDetalle.CurrentCell = dg
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The toolbar handlers only delegate to the form's own procedures, so button behaviour lives
    ''' in those procedures.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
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
        Me.Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub

    ''' <summary>
    ''' Writes the marker "linea" into txtFocus before moving focus to it, so the text is already in
    ''' place when the focus change occurs.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

End Class
End Namespace
