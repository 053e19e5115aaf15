' Deletes a sale after a chain of dependency checks, and moves through the list of sales,
' reloading the form's controls for whichever sale is current. Each navigation method resets
' EstadoDetalle, calls VerificarDatos to rebuild dsRecorrer when CargarDatos is set, moves the
' binding position on its "Table", then calls AsignarDataBinds. AsignarDataBinds takes the sale
' code from that position and loads the full sale row into dsMoverVentas. It copies the row into
' the controls through temporary bindings, then loads lines, installments and client balance.
' Eliminar works on the values left by the last load, such as detVentas, the date in TextBox5 and
' the branch in TextBox17.Tag. Option Compare Text makes the string comparisons in this file
' ignore case.
Option Compare Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The checks run in a fixed order and the first one that fails shows its message, so later
    ''' conditions are never reported together with it. The inventory-date check leaves through Exit
    ''' Sub and skips the final focus call, while every other path ends by focusing cmdNuevo.
    ''' </summary>
    Private Sub Eliminar()
        Dim item As Integer
        Dim iLista As Integer
        ' With zero detail rows the loop body never runs and the inventory-date check is skipped
        ' entirely.
        iLista = detVentas.Rows.Count()

        ' The counter runs from 1, so each row is read with item - 1 to get a zero-based index.
        For item = 1 To iLista
            ultimoinventario = ""
            ' The branch passed here comes from TextBox17.Tag, which AsignarDataBinds fills with
            ' CODSUCURSAL. An empty result is treated as "no inventory recorded" and the product
            ' is not checked.
            ultimoinventario = sentFuncion.fechaUltimoInventario(CLng(detVentas.Rows(item - 1).Item("codproducto")), CLng(TextBox17.Tag))
            If ultimoinventario <> "" Then
                ' A sale dated before the product's last inventory blocks deletion: a sale dated 1
                ' March against an inventory dated 15 March stops here. CDate throws if either
                ' text is not a valid date.
                If CDate(TextBox5.Text) < CDate(ultimoinventario) Then
                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + detVentas.Rows(item - 1).Item("codigo") + "...!")
                    Exit Sub
                End If
            End If
        Next

        ' A dependency counts as present when Maximo returns more than zero for this sale code.
        ' The WHERE clause is appended to the table argument, and Val turns non-numeric text in
        ' TextBox1 into 0.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
        ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
        ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
        ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
        ElseIf sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, True) = 1 Then
            Mensaje("Esta venta ya está anulada")
        ElseIf sentFuncion.Maximo("CODVENTA", "VENTASENTREGA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar la entrega de mercaderias de esta venta")
        ElseIf sentFuncion.Maximo("CODVENTA", "REPARTODETALLE WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar el reparto de mercaderias de esta venta")
        ElseIf sentFuncion.Maximo("CODVENTA", "ORDENPREPARACION WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Primero debe eliminar la orden de preparacion de esta venta")
        Else
            ' Deletion only proceeds when the user answers Yes in this modal dialog.
            Dim frmMensaje As New frmMensaje

            frmMensaje.lblMensaje.Text = "Desea eliminar el Comprobante"
            frmMensaje.ShowDialog()

            If frmMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The detail and collection tables are passed along with the sale code, branch and
                ' user, and a True return is the only case treated as success.
                If sentVentas.eliminar(Val(TextBox1.Text), CLng(TextBox17.Tag), detVentas, detCobranza, Principal.UsuCodigo) = True Then

                    Mensaje("Registro eliminado correctamente")
                    ' The form is cleared first, then CargarDatos forces VerificarDatos to rebuild
                    ' dsRecorrer so the deleted sale no longer appears in the list being browsed.
                    limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If
            ' The dialog is disposed whether the answer was Yes or not.
            frmMensaje.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Every navigation method resets EstadoDetalle and may reload the list before moving. The move
    ''' therefore always applies to the freshest dsRecorrer, and AsignarDataBinds then redisplays
    ''' the new current row.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager clamps Position to the valid range, so stepping past the last row
        ' stays on the last row, and the first row works the same way for Anterior.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the index of the last row in the bound table.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Reloads the browse list only when CargarDatos is True, then clears the flag so later
    ''' navigation reuses the same dataset. Callers such as Eliminar set the flag to force a
    ''' refresh.
    ''' </summary>
    Public Sub VerificarDatos()

        If CargarDatos = True Then
            dsRecorrer.Clear()
            ' The list is fetched for the current company and tipoprecio with the fixed argument
            ' "N", replacing the instance that was just cleared.
            dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            AsignarDataBinds(dsRecorrer)

            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Works in two phases. It binds TextBox1 to the current row of dslocal to get the sale code,
    ''' then uses that code to load the full sale into dsMoverVentas. It binds every field and
    ''' removes all bindings, so the controls keep the values as plain text. Last, it loads lines,
    ''' installments and client state.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Adding the binding fills TextBox1.Text right away from the current position, which the
        ' next lookup depends on.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codventa"))


        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' An empty or non-numeric code becomes 0 through Val before CLng.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), Principal.EmpCodigo)
        ' Paired bindings put the visible number in Text and the internal code in Tag. Other code
        ' reads the Tag, as Eliminar does with TextBox17.Tag for the branch.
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

        ' TxtMoneda controls are cast to Control to reach the standard DataBindings collection.
        CType(TxtMoneda1, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        CType(TxtMoneda2, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        CType(TxtMoneda7, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        CType(TxtMoneda8, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        CType(TxtMoneda10, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        CType(TxtMoneda11, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        CType(TxtMoneda17, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))

        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        CType(TxtMoneda27, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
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

        Dim codpresupuesto As Int64
        Dim codtipo As Int64
        ' The linked budget is found through CODVENTAS, and its comprobante type through the
        ' budget code. Label39 ends up showing the type number, a space, then the budget number.
        codpresupuesto = sentFuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "CODVENTAS", CStr(Val(TextBox1.Text.Trim)), Principal.EmpCodigo, True)
        codtipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(codpresupuesto), Principal.EmpCodigo, True)
        Label39.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codtipo), Principal.EmpCodigo, True)
        Label39.Text = Label39.Text.Trim + " " + sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(codpresupuesto), Principal.EmpCodigo, True)


        ' Removing the bindings here leaves the copied values in the controls, so later edits or
        ' clearing of the controls do not write back into dsMoverVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        ' Each currency control is passed its own current text through TextoSQL. TxtMoneda9 and
        ' TxtMoneda12 have no binding in this method, so they receive whatever text they already
        ' held.
        TxtMoneda1.TextoSQL(CType(TxtMoneda1, System.Windows.Forms.TextBox).Text)
        TxtMoneda2.TextoSQL(CType(TxtMoneda2, System.Windows.Forms.TextBox).Text)

        TxtMoneda7.TextoSQL(CType(TxtMoneda7, System.Windows.Forms.TextBox).Text)
        TxtMoneda8.TextoSQL(CType(TxtMoneda8, System.Windows.Forms.TextBox).Text)
        TxtMoneda9.TextoSQL(CType(TxtMoneda9, System.Windows.Forms.TextBox).Text)
        TxtMoneda10.TextoSQL(CType(TxtMoneda10, System.Windows.Forms.TextBox).Text)
        TxtMoneda11.TextoSQL(CType(TxtMoneda11, System.Windows.Forms.TextBox).Text)
        TxtMoneda12.TextoSQL(CType(TxtMoneda12, System.Windows.Forms.TextBox).Text)


        TxtMoneda17.TextoSQL(CType(TxtMoneda17, System.Windows.Forms.TextBox).Text)


        ' The detail is loaded only after the header controls hold the new sale's values.
        CargarDetalle()

        ' CargaFacturaCobrar adds one to cuentacuota per installment row and does not reset it, so
        ' it is zeroed here. Any installment selects RadioButton2; none selects RadioButton1.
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

        ' Only client number "9999" leaves the client box editable; every other client is
        ' read-only.
        If TextBox2.Text = "9999" Then
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub
    ''' <summary>
    ''' Same loading sequence as AsignarDataBinds, except that TextBox1 is not bound. The sale code
    ''' is read from TextBox1.Text as it already stands, so the caller must place the code there
    ''' before calling.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' As in AsignarDataBinds, empty or non-numeric text in TextBox1 gives sale code 0.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), Principal.EmpCodigo)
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

        CType(TxtMoneda1, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        CType(TxtMoneda2, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION2"))


        CType(TxtMoneda7, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        CType(TxtMoneda8, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        CType(TxtMoneda10, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        CType(TxtMoneda11, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))


        CType(TxtMoneda17, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))

        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        CType(TxtMoneda27, System.Windows.Forms.Control).DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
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

        Dim codpresupuesto As Int64
        Dim codtipo As Int64
        ' The same two-step budget lookup as in AsignarDataBinds, building Label39 from the type
        ' number and the budget number.
        codpresupuesto = sentFuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "CODVENTAS", CStr(Val(TextBox1.Text.Trim)), Principal.EmpCodigo, True)
        codtipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(codpresupuesto), Principal.EmpCodigo, True)
        Label39.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codtipo), Principal.EmpCodigo, True)
        Label39.Text = Label39.Text.Trim + " " + sentFuncion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(codpresupuesto), Principal.EmpCodigo, True)


        ' Bindings are dropped once the values are copied, leaving the controls holding static
        ' text.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(CType(TxtMoneda1, System.Windows.Forms.TextBox).Text)
        TxtMoneda2.TextoSQL(CType(TxtMoneda2, System.Windows.Forms.TextBox).Text)

        TxtMoneda7.TextoSQL(CType(TxtMoneda7, System.Windows.Forms.TextBox).Text)
        TxtMoneda8.TextoSQL(CType(TxtMoneda8, System.Windows.Forms.TextBox).Text)
        TxtMoneda9.TextoSQL(CType(TxtMoneda9, System.Windows.Forms.TextBox).Text)
        TxtMoneda10.TextoSQL(CType(TxtMoneda10, System.Windows.Forms.TextBox).Text)
        TxtMoneda11.TextoSQL(CType(TxtMoneda11, System.Windows.Forms.TextBox).Text)
        TxtMoneda12.TextoSQL(CType(TxtMoneda12, System.Windows.Forms.TextBox).Text)

        TxtMoneda17.TextoSQL(CType(TxtMoneda17, System.Windows.Forms.TextBox).Text)

        CargarDetalle()

        ' The counter is zeroed before CargaFacturaCobrar increments it, and then chooses which
        ' radio button is checked.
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

        ' Same rule as AsignarDataBinds: only client "9999" keeps the client box editable.
        If TextBox2.Text = "9999" Then
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Each installment row is read from the reader into the entry controls for cuota, amount and
    ''' due date. MakeDataSetCobranza then adds those control values to the collection data, and the
    ''' controls are cleared for the next row. Callers must zero cuentacuota beforehand, since it is
    ''' only incremented here.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        ' A fresh DataSet replaces myDataSet2 on each call, and the payment table is rebuilt by
        ' MakeTableFpago before any row is added.
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()

        Try

            While dr.Read
                ' Assigning a DBNull column value to Text throws an InvalidCastException, which
                ' leaves the loop early. The Finally block still runs.
                CType(Me.TxtMoneda16, System.Windows.Forms.TextBox).Text = dr("cuota")
                CType(Me.TxtMoneda13, System.Windows.Forms.TextBox).Text = dr("importe")
                TextBox25.Text = dr("vencimiento")
                ' The amount is passed back through TextoSQL before MakeDataSetCobranza reads the
                ' controls.
                TxtMoneda13.TextoSQL(CType(TxtMoneda13, System.Windows.Forms.TextBox).Text)
                cuentacuota = cuentacuota + 1
                ' Only the first row's due date is kept in fechaPV, so it depends on the order in
                ' which the reader returns rows.
                If cuentacuota = 1 Then fechaPV = TextBox25.Text

                MakeDataSetCobranza()
                LimpiaFormaPago()
            End While
        Finally
            ' The reader is closed and the grid style applied even when reading throws, so the
            ' connection behind the reader is not left open.
            dr.Close()
            MakeDataStyleCobranza()
        End Try

    End Sub

End Class
End Namespace
