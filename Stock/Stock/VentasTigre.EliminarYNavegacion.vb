' Deletes the current sale after a series of guard checks, moves through the list of sales, and
' shows the selected sale on the form. Navigation always runs in the same order: reset
' EstadoDetalle, let VerificarDatos reload dsRecorrer when CargarDatos is set, move the
' BindingContext position, then call AsignarDataBinds. AsignarDataBinds takes the sale code from
' dsRecorrer's current row, fetches that sale's full row into dsMoverVentas, binds it to the
' controls and then unbinds them. After that it loads the detail and the installments. Option
' Compare Text makes every string = and <> here ignore case.
Option Compare Text

Imports System.Data.SqlClient

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Refuses the delete at the first rule that applies, so only one reason is ever shown. The
    ''' rule order is: inventory date, collections, accounting entry, cash, sales book, annulled,
    ''' delivery, distribution. Only when none applies does it ask for confirmation and call
    ''' sentVentas.eliminar with the sale code, the branch held in TextBox17.Tag, the detail and
    ''' collection tables, and the user.
    ''' </summary>
    Private Sub Eliminar()
        Dim i As Integer, CantItem As Integer

        'busca fecha del ultimo inventario
        CantItem = detVentas.Rows.Count
        ' The loop runs from 1 to Count and reads row i - 1, so an empty detail skips the
        ' inventory check entirely.
        For i = 1 To CantItem
            ultimoinventario = ""
            ultimoinventario = sentFuncion.fechaUltimoInventario(detVentas.Rows(i - 1).Item("codproducto"), TextBox17.Tag)
            If ultimoinventario <> "" Then
                ' The dates are compared with CDate, not as text. For example, a sale dated 10/03
                ' for a product last counted on 15/03 blocks the delete and leaves the method
                ' through Exit Sub, before cmdNuevo gets focus.
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(i - 1).Item("codigo") + "...!")
                    Exit Sub
                End If
            End If
        Next

        ' Maximo returns a value above zero when a row in that table references the sale. Val
        ' turns non-numeric text in TextBox1 into 0, so that sale code is what gets queried.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
        ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
        ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
        ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
        ElseIf sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo, True) = 1 Then
            Mensaje("Esta venta ya está anulada")
        ElseIf sentFuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
        ElseIf sentFuncion.Maximo("CODVENTA", "REPARTODETALLE WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar el reparto de mercaderias de esta venta")
        Else
            ' The delete goes ahead only on DialogResult.Yes. The dialog is disposed whichever
            ' answer is given.
            Dim fmsg As New frmMensaje
            fmsg.lblMensaje.Text = "Desea eliminar el Comprobante"
            fmsg.ShowDialog()
            If fmsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                If sentVentas.eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, UsuCodigo) Then
                    Mensaje("Registro eliminado correctamente")
                    limpiar()
                    ' Setting CargarDatos makes VerificarDatos refetch dsRecorrer from the
                    ' database and rebind. Without it, navigation would still offer the deleted
                    ' sale from the cached set. limpiarDetalle runs after that rebinding has
                    ' already loaded a detail.
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            fmsg.Dispose()
        End If
        ' Reached after every outcome except the early exit for the inventory date.
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each of the four navigation methods moves the position before AsignarDataBinds. The new
    ''' TextBox1 binding reads the row the CurrencyManager points to at the moment it is added.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' CurrencyManager clamps Position to the list range. At the last row, Siguiente stays on
        ' that row and simply reloads it; Anterior behaves the same way at row 0.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' The last index is Count - 1. For 25 sales, the position becomes 24.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Refetches the navigation list only while CargarDatos is True, then resets the flag. Later
    ''' moves therefore reuse the cached set until something such as Eliminar raises the flag again.
    ''' The list is requested for EmpCodigo and tipoprecio with "N" as the third argument.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, tipoprecio, "N") ' Cargar Datasets para recorrer
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' The only value taken from dslocal is codventa, bound into TextBox1. Every other field comes
    ''' from dsMoverVentas, which is fetched for that one code. dsMoverVentas therefore holds just
    ''' the current sale, not the whole list.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        ' WinForms throws when a second binding targets a property that is already bound. The
        ' previous sale's bindings must go before any new Add.
        LimpiarDatabinds() ' Primero limpiar para que elimine otros databinds
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codventa"))

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The fetch relies on TextBox1 already showing the code from the binding added just above.
        ' Trim and Val turn that text into the number sent to DsRecorrerDescripcion.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label40.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        Label42.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.HORAFECGRA"))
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
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.USUARIO"))

        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CONDICIONVENTA"))
        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMFORCOBRO"))
        Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESFORCOBRO"))

        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMOBRA"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODOBRA"))
        Label48.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESOBRA"))

        ' Looks up the budget linked to this sale through PRESUPUESTOVENTAS.CODVENTAS, then that
        ' budget's voucher type. Label39 shows the type number, a space, and then the budget
        ' number.
        Dim CODPRESUPUESTO As Long = sentFuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "CODVENTAS", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)
        Dim CODCOMPROBANTE As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CODPRESUPUESTO, EmpCodigo, True)
        Label39.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CODCOMPROBANTE, EmpCodigo, True)
        Label39.Text = Label39.Text.Trim + " " + sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CODPRESUPUESTO, EmpCodigo, True)

        ' Removing the bindings leaves the values already shown in the controls as plain text. It
        ' also clears the way for the next call's Add calls.
        LimpiarDatabinds() ' Primero limpiar para que elimine otros databinds
        LimpiarDatabindsMoneda()

        ' Each amount control passes its own current text to TextoSQL. This includes TxtMoneda9
        ' and TxtMoneda12, which receive no binding in this method.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        CargarDetalle() ' Cargar el Detalle de la Venta

        ' cuentacuota must be zeroed here because CargaFacturaCobrar only adds to it. With three
        ' installments it ends at 3 and RadioButton2 is chosen; with none, RadioButton1 is chosen.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
        saldocliente()
        ' Only the generic client code 9999 leaves the client box editable; any other client makes
        ' it read-only.
        If Me.TextBox2.Text = "9999" Then 'cliente generico
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' Follows the same sequence as AsignarDataBinds but never binds TextBox1 to a navigation list.
    ''' The caller must therefore put the sale code into TextBox1 before calling, because that text
    ''' drives the DsRecorrerDescripcion fetch and the budget lookup.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds() ' Primero limpiar para que elimine otros databinds
        LimpiarDatabindsMoneda()
        ' The old set is disposed and replaced, so the controls must already be unbound from it.
        ' That is why the two Limpiar calls come first.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)

        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label40.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        Label42.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.HORAFECGRA"))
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
        TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMOBRA"))
        TextBox26.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODOBRA"))
        Label48.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESOBRA"))

        Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.USUARIO"))

        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CONDICIONVENTA"))
        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMFORCOBRO"))
        Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESFORCOBRO"))

        ' Builds the same voucher type and budget number text in Label39 as AsignarDataBinds does.
        Dim CODPRESUPUESTO As Long = sentFuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "CODVENTAS", Val(Me.TextBox1.Text.Trim), EmpCodigo, True)
        Dim CODCOMPROBANTE As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CODPRESUPUESTO, EmpCodigo, True)
        Label39.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CODCOMPROBANTE, EmpCodigo, True)
        Label39.Text = Label39.Text.Trim + " " + sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CODPRESUPUESTO, EmpCodigo, True)

        ' The values stay on screen as plain text once the bindings are removed.
        LimpiarDatabinds() ' Primero limpiar para que elimine otros databinds
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        CargarDetalle() ' Cargar el Detalle de la Venta

        ' CargaFacturaCobrar only increments the counter, so it has to start at 0. Any installment
        ' selects RadioButton2.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        IvaPredeterminado()
        saldocliente()
        If Me.TextBox2.Text = "9999" Then 'cliente generico
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the sale's installments one row at a time through the form's own entry controls. Each
    ''' row is written into TxtMoneda16, TxtMoneda13 and TextBox25, MakeDataSetCobranza is called,
    ''' and then LimpiaFormaPago clears the controls for the next row. The table is prepared by
    ''' MakeTableFpago before the first read. cuentacuota is never reset here, so callers must zero
    ''' it first.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        Me.myDataSet2 = New DataSet()
        ' The reader is opened for the sale code in TextBox1, so the header must already be shown
        ' before this runs.
        dr = sentVentas.drfaccob(Val(TextBox1.Text))

        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While dr.Read
                TxtMoneda16.Text = dr("cuota")
                TxtMoneda13.Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                ' TextoSQL is applied to the amount right after it is assigned, before
                ' MakeDataSetCobranza takes the row.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the first installment's due date is kept in fechaPV. For rows due 05/04,
                ' 05/05 and 05/06, fechaPV holds 05/04 and cuentacuota ends at 3.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            ' The Finally block closes the reader and applies the grid style even when reading a
            ' row throws.
            dr.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub

End Class
End Namespace
