' Handles the editing lifecycle of an import purchase voucher: resetting the form, checking
' whether a saved voucher may still be edited, validating and saving it, and cancelling. Nuevo
' rebuilds the empty tables and grid styles for detail lines, installments, purchase orders,
' purchase expenses and price percentages, and loads default values. Modificar runs a chain of
' database checks and then sets the save button caption to "&GrabarMod.". Grabar reads that
' caption to choose between inserting and updating, then reloads the browsing data and calls Nuevo
' again. The caption of cmdGrabar is therefore the shared state that marks insert versus edit
' mode, and Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Imports Funcion.cFunciones
Imports System.Data.SqlClient
Imports BD.Win32
Namespace stock
Partial Public Class ComprasImportacion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Draws six line controls around the control a, which is late-bound as Object, so it must
    ''' expose Location, Width and Height at run time.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        ' Bringing the lines to the front first keeps them drawn over the control they surround
        ' rather than hidden behind it.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        ' Example: with a at (100,50), Width 80 and Height 20, Linea1 lands at (98,25) sized 3x45,
        ' Linea2 at (98,69) with width 84, Linea3 at (181,48) with height 22, Linea4 at (196,48),
        ' Linea5 at (198,25), and Linea6 at (98,25) with width 64.
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width + 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width + 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width + 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub
    Private Sub Nuevo()
        limpiar()
        ' The box shows the branch number, while its Tag keeps the branch code.
        TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        TextBox8.Tag = SucCodigo
        Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        ' The date is only filled when the box is empty, so a date already present is kept.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If
        ' Each MakeTable/MakeDataStyle pair rebuilds a table and its grid style, and the grid is
        ' then cleared of styles and unbound; the same pattern repeats for all five grids.
        MakeTable()
        MakeDataStyle()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        MakeTableFpago()
        MakeDataStylePaganza()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        MakeTableOrdenCompra()
        MakeDataStyleOrdenCompra()
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.DataSource = Nothing
        MakeTableGastoCompra()
        MakeDataStyleGastoCompra()
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.DataSource = Nothing
        MakeTablePorcentajePrecio()
        MakeDataStylePorcentajePrecio()
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.DataSource = Nothing
        MonedaPredeterminada()
        MonedaPredeterminadaGasto()
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        ' Unlike the other amount boxes, which are emptied, this one is reset to 0.
        TxtMoneda10.Text = 0
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        DeshabilitarBotones()
        ' This caption marks insert mode, and Grabar tests it to decide between insertar and
        ' Modificar.
        cmdGrabar.Text = "&Grabar"
        decimalmoneda()
        CentroCostoPredeterminado()
        tipogastodetPredeterminado()
        cmdCargarOrdenesCompra.Text = "Cargar Ordenes de Compra"
        cmdCargarGastosCompras.Text = "Cargar Gastos de Compra"
        cmdCargarPorcentajePrecio.Text = "Cargar Porcentaje de Precio"
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Binds the default cost center (number, description and code) into TextBox12 and Label32,
    ''' using PRIORIDAD as the column passed to Predeterminado; TextBox12.Tag is what Grabar sends
    ''' as the cost center.
    ''' </summary>
    Private Sub CentroCostoPredeterminado()
        Try
            Dim DatosTablas As New Data.DataSet()
            DatosTablas = sentFuncion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", EmpCodigo, "PRIORIDAD")
            ' Old bindings are removed first because WinForms throws when a second binding targets
            ' the same property of a control.
            TextBox12.DataBindings.Clear()
            Label32.DataBindings.Clear()
            Label32.DataBindings.Add(New Binding("Text", DatosTablas, "Table.DESCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Text", DatosTablas, "Table.NUMCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Tag", DatosTablas, "Table.CODCENTRO"))

        Catch
        Finally
            ' The empty Catch swallows any lookup error, so this check in Finally is the only sign
            ' that no default was bound.
            If TextBox12.Text = "" Then Mensaje("No existe un centro de costo predeterminado, por favor ingrese uno")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as CentroCostoPredeterminado, for the default detail expense type from
    ''' TIPOGASTODET; TextBox11.Tag is what Grabar sends.
    ''' </summary>
    Private Sub tipogastodetPredeterminado()
        Try
            Dim DatosTablas As New Data.DataSet()
            DatosTablas = sentFuncion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", EmpCodigo, "PREDETERMINADO")
            TextBox11.DataBindings.Clear()
            Label35.DataBindings.Clear()
            Label35.DataBindings.Add(New Binding("Text", DatosTablas, "Table.DESTIPOGASTODET"))
            TextBox11.DataBindings.Add(New Binding("Text", DatosTablas, "Table.NUMTIPOGASTODET"))
            TextBox11.DataBindings.Add(New Binding("Tag", DatosTablas, "Table.CODTIPOGASTODET"))

        Catch
        Finally
            If TextBox11.Text = "" Then Mensaje("No existe un tipo de gasto predeterminado, por favor ingrese uno")
        End Try

    End Sub
    ''' <summary>
    ''' Allows editing only when no later document depends on the purchase. The checks run in order:
    ''' applied payments, a payment order paid by cheque, a retention, an accounting entry,
    ''' inclusion in the purchase ledger, and a credit note. The first match stops with a message.
    ''' </summary>
    Private Sub Modificar()
        ' The purchase code is converted implicitly from the text, so a non-numeric TextBox1
        ' raises an error here.
        Dim Compra As Long = TextBox1.Text

        ' Maximo returning more than 0 serves as the existence test for each dependent record.
        If sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & Compra & " ") > 0 Then

            Mensaje("Esta compra no se puede modificar porque ya tiene pagos aplicados")
        Else

            Dim Orden As Long = sentFuncion.Validar_Tabla("NROORDEN", "ORDENPAGO", "CODCOMPRA", Compra, EmpCodigo, True)
            If sentFuncion.Maximo("NROORDEN", "ORDENPAGOCHEQUE WHERE NROORDEN = " & Orden & " ") > 0 Then
                Mensaje("Esta compra no se puede modificar porque tiene una Orden de pago con Cheque")
            Else
                'Retencion de factura a proveedor
                If sentFuncion.Maximo("CODCOMPRA", "PAGORETENFACTURA WHERE CODCOMPRA = " & Compra & " ") > 0 Then
                    Mensaje("Esta compra no se puede modificar porque tiene una Retención")
                Else
                    If sentFuncion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & Compra & " ") > 0 Then
                        Mensaje("Esta compra no se puede modificar porque ya fue generado el asiento correspondiente")
                    Else
                        If sentFuncion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & Compra & " And CODCONCOMPRA Is NOT NULL ") > 0 Then
                            Mensaje("Esta compra no se puede modificar porque ya fue generado en el Libro de Compras")
                        Else
                            If sentFuncion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & Compra & " ") > 0 Then
                                Mensaje("Esta compra no se puede modificar porque tiene Nota de Crédito")

                            Else
                                Dim frm As New frmMensaje()
                                frm.lblMensaje.Text = "Desea modificar el Comprobante"
                                frm.ShowDialog()
                                If frm.DialogResult = DialogResult.Yes Then
                                    DeshabilitarBotones()
                                    ' The detail group is locked only when detail lines already
                                    ' exist.
                                    If detCompra.Rows.Count > 0 Then
                                        GroupBox2.Enabled = False
                                    End If
                                    cmdGrabar.Text = "&GrabarMod."
                                    ' Provider, voucher type and number are locked because
                                    ' together they form the duplicate key that Grabar checks on
                                    ' insert.
                                    TextBox2.Enabled = False
                                    TextBox3.Enabled = False
                                    TextBox4.Enabled = False
                                    TextBox5.Focus()
                                End If

                                frm.Dispose()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The field checks run in order, and the first one that fails shows a message and focuses that
    ''' field. Provider and currency are checked through their Tag codes rather than their text.
    ''' </summary>
    Private Sub Grabar()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox8.Focus()
        ElseIf TextBox2.Tag = 0 Then
            Mensaje("Ingrese un Proveedor")
            TextBox2.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante")
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese un Número de Comprobante")
            TextBox4.Focus()
        ElseIf TextBox5.Text = "" Then
            Mensaje("Ingrese una fecha")
            TextBox5.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion")
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
        ElseIf TextBox7.Text = "" Then
            Mensaje("Ingrese un Responsable")
            TextBox7.Focus()

        ElseIf detCompra.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            TextBox9.Focus()
        Else
            Dim tipoPago As Integer

            ' Cash purchase: the new DataSet has no tables, so Tables("detPaganza") returns
            ' Nothing and the installment grid ends up unbound.
            If RadioButton1.Checked = True Then
                'Contado
                tipoPago = 0
                MakeDataStylePaganza()
                myDataSet2 = New DataSet("detPaganza")

                DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
            Else

                'Credito
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Realmente desea grabar la compra como un CREDITO ?? "
                frm.cmdSi.Select()
                frm.ShowDialog()

                ' On credit, if no installments exist yet, the user is asked for a frequency and
                ' the installments are generated; otherwise their total must match the voucher
                ' total.
                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    tipoPago = 1
                    If detPaganza.Rows.Count = 0 Then
                        Call CargarVencimiento()
                        ' The round trip through CDate normalizes the due date text before
                        ' GeneraCuotas uses it.
                        If IsDate(TextBox22.Text) Then
                            TextBox22.Text = CDate(TextBox22.Text)
                            Call GeneraCuotas()
                        Else
                            Mensaje("No es fecha válida")
                        End If
                    Else
                        '=============================================================FORMA DE PAGO=============================================================

                        MakeTotalesPaganza2()
                        ' Example: installments of 500 and 500 give 1000, which passes against a
                        ' total of 1000; a total of 990 stops the save.
                        If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                            Call Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                            CargarFormaPago = 3
                            RadioButton2.Focus()
                            ' The dialog is disposed here because Exit Sub skips the Dispose
                            ' further down.
                            frm.Dispose()
                            Exit Sub
                        End If
                    End If
                Else
                    ' Declining the credit prompt saves the purchase as cash.
                    tipoPago = 0
                    MakeDataStylePaganza()
                    myDataSet2 = New DataSet("detPaganza")

                    DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
                End If
                frm.Dispose()
            End If


            If cmdGrabar.Text = "&Grabar" Then
                ' The duplicate check matches the number, voucher type and provider; a nonzero
                ' code means the voucher already exists.
                Dim key As Long = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " ", True)

                If key <> 0 Then
                    Mensaje("Comprobante ya Existe")

                    Exit Sub
                End If

                ' insertar returns the new purchase code, which is placed in TextBox1; a value of
                ' 0 means nothing was saved.
                TextBox1.Text = sentCompras.insertar(TextBox6.Tag, UsuCodigo, EmpCodigo, SucCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, TextBox7.Text, detCompra, detPaganza, IpMaquina, TextBox11.Tag, TextBox12.Tag, tipoPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, candecimales, TxtMoneda27.TxtMonedaBase, afectatotalProrrateo)


                If CDbl(TextBox1.Text) = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                    Exit Sub
                Else
                    Mensaje("Registro grabado correctamente")
                    ImprimirOrden()

                End If

            Else
                ' The update passes the purchase code from TextBox1 and RadioButton1.Checked;
                ' False means the update failed.
                If sentCompras.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, SucCodigo, TextBox2.Tag, TextBox3.Tag, TextBox4.Text, TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda23.TxtMonedaBase, TextBox7.Tag, detCompra, detPaganza, RadioButton1.Checked, TextBox11.Tag, TextBox12.Tag, tipoPago, detOrdenCompra, detGastoCompra, detPorcentajePrecio, candecimales, TxtMoneda27.TxtMonedaBase, afectatotalProrrateo) = False Then

                    Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                    Exit Sub
                Else
                    Mensaje("Registro modificado correctamente")
                    ImprimirOrden()

                End If
            End If
            ' After a successful save, the form returns to browse mode and moves to the last
            ' record of dsRecorrer, prints, and then starts a fresh entry.
            GroupBox2.Enabled = True
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            cmdGrabar.Text = ""
            limpiar()
            VerificarDatos()
            ' Example: with 10 rows the position becomes 9, the last record.
            BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
            CargaDetalle(0)
            ImprimirComprobante()
            ' Nuevo sets the caption back to "&Grabar", replacing the empty caption set above.
            Call Nuevo()
        End If
    End Sub
    ''' <summary>
    ''' Reads the frequency in days from the dialog and sets the first due date to the voucher date
    ''' plus that frequency. A blank or non-numeric entry gives 0 through Val, so the due date
    ''' equals the voucher date. The installment count is reset to 0.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim frm As New frmVencimiento
        frm.TextBox19.Focus()
        frm.ShowDialog()
        frecuencia = CDec(Val(frm.TextBox19.Text))
        frm.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)
    End Sub
    ''' <summary>
    ''' Sums the Importe column of detPaganza into TxtMoneda14; the loop is 1-based, so it indexes
    ''' rows with j - 1, and an empty table gives 0.
    ''' </summary>
    Private Sub MakeTotalesPaganza2()
        Dim j As Integer
        Dim total As Decimal
        For j = 1 To detPaganza.Rows.Count
            total += detPaganza.Rows(j - 1).Item("Importe")

        Next
        TxtMoneda14.Text = total

        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub
    ''' <summary>
    ''' Prints the payment order only when the user answers Yes; any other answer just reports that
    ''' nothing was printed.
    ''' </summary>
    Private Sub ImprimirOrden()
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea Imprimir el Comprobante de Orden de Pago?"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            Call ImprimirOrdenPago()
        Else
            Mensaje("Comprobante no Impreso...")
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Drops the detail lines and returns the form to browse mode without saving. The buttons and
    ''' the detail group are re-enabled, and the data is reloaded through VerificarDatos.
    ''' </summary>
    Private Sub Cancelar()
        detCompra.Clear()
        limpiar()
        GroupBox2.Enabled = True
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub

End Class
End Namespace
