' Shows and deletes sale records on the form, one at a time. dsRecorrer holds the list of sale
' codes, and CargarDatos marks when that list must be fetched again. Each navigation method resets
' EstadoDetalle, lets VerificarDatos reload the list if needed, moves the binding position, and
' then calls AsignarDataBinds_Debitos. That method fetches the full sale row for the current code
' into dsMoverVentas and binds every control to it. It then loads the detail lines, the
' installments and the payment data. Eliminar runs a chain of checks before deleting, then sets
' CargarDatos so the next display reloads the list without the deleted sale.
Imports System.Data.SqlClient
Imports CrystalDecisions

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only users whose UsuNivel is 1 may delete; anyone else gets a permission message. A sale is
    ''' refused if any dependent record exists: a payment applied to it, an accounting entry, a
    ''' sales ledger entry, an entry in the collection sheet, or a return.
    ''' </summary>
    Private Sub Eliminar()
        If (UsuNivel = 1) Then
            ' The checks run in this fixed order, and the first one that matches shows its message
            ' and stops the rest. Each query uses Val(TextBox1.Text), so a blank or non-numeric
            ' code is searched as 0.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
            ElseIf sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, EmpCodigo) > 0 Then
                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
            Else
                Dim precio As Long

                ' Despite its name, precio receives the ESTADO column of the sale from VENTAS. It
                ' is passed on as an argument to sentVentas.eliminar.
                precio = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo)
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Desea eliminar el Comprobante"
                frm.ShowDialog()
                ' Only a Yes answer deletes. Any other result skips straight to Dispose.
                If frm.DialogResult = DialogResult.Yes Then
                    ' Several arguments come from the Tag values of controls, such as customer,
                    ' voucher type, currency and branch codes. AsignarDataBinds_Debitos fills
                    ' these Tags, so the sale must be on screen before it is deleted.
                    If sentVentas.eliminar(CLng(Val(TextBox1.Text)), CLng(txtNumSucursal.Tag), detVentas, detCobranza, UsuCodigo, EmpCodigo, TextBox4.Text, CLng(TextBox3.Tag), CLng(TextBox6.Tag), CLng(TextBox2.Tag), TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, precio, TextBox5.Text) = True Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()
                        ' Setting CargarDatos just before VerificarDatos forces dsRecorrer to be
                        ' fetched again. Without it, the list would still contain the deleted
                        ' code.
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
                ' The dialog is disposed whether or not the user confirmed.
                frm.Dispose()
            End If
        Else
            ' Exit Sub returns before cmdNuevo.Focus, so focus is only moved after a delete
            ' attempt.
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Moves to the first sale, reloading the list beforehand if CargarDatos is set.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        ' The navigation methods share this pattern: reset EstadoDetalle, reload if needed, set
        ' the position, then rebind all controls for the new current row.
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds_Debitos(dsRecorrer)

    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' CurrencyManager clamps Position to the list bounds, so calling Siguiente on the last row
        ' stays on it. Anterior behaves the same way on the first row.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the index of the last row in the list.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds_Debitos(dsRecorrer)
    End Sub


    ''' <summary>
    ''' Fetches the list only when CargarDatos is True, then clears the flag. Repeated navigation
    ''' therefore reuses the same DataSet until something sets the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            ' The string "NULL" in SucCodigoPertenece selects the company-wide list. Any other
            ' value restricts the list to that branch and locks the branch box against editing.
            If SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(EmpCodigo, SucCodigoPertenece, tipoprecio, "N")
                txtNumSucursal.ReadOnly = True
            End If
            AsignarDataBinds_Debitos(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' An older binding routine. Compared with AsignarDataBinds_Debitos, it binds route and driver
    ''' instead of the collector, city and scheduling fields, and it loads detail lines with
    ''' CargarDetalle.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        ' TextBox1 must be bound before this point, because its text is the sale code used to
        ' fetch dsMoverVentas.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), EmpCodigo)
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
        ' DecimalMoneda and DecimalCotizacion run right after the currency fields are bound and
        ' before any amount fields are bound.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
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
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount control is passed its own current text through TextoSQL once the Limpiar
        ' methods have run.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

        ' cuentacuota is reset before CargaFacturaCobrar runs. Any value above zero afterwards
        ' selects RadioButton2; otherwise RadioButton1 is selected.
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
            Dim cod As String
            ' The CODINGRESO found for this sale in CAJAFACTURASCOBRADAS is compared as a number.
            ' A positive value loads that payment form; otherwise the payment area is only
            ' cleared.
            cod = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            If cod > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(cod)
            Else
                limpiarFormaCobro()
            End If
        End If
        IvaPredeterminado()
        saldocliente()
    End Sub

    ''' <summary>
    ''' Rebinds the whole form to the current row of dsRecorrer. Every earlier binding, and the P4
    ''' area, is cleared first, because adding a second binding for the same property of a control
    ''' throws.
    ''' </summary>
    Private Sub AsignarDataBinds_Debitos(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        LimpiarDatabinds_Debito()
        limpiarP4()
        ' The sale code always comes from dsRecorrer's current row, which is why the navigation
        ' methods move that binding before calling this method.
        TextBox1.DataBindings.Add(New Binding("Text", dsRecorrer, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' dsMoverVentas is replaced by the full data for one sale, and every binding below reads
        ' from it.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(CLng(Val(TextBox1.Text.Trim)), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        ' A 13-character NUMVENTA is shown in 3-3-7 form. For example, "0010020001234" becomes
        ' "001-002-0001234". Shorter or longer numbers are left as they are.
        If TextBox4.TextLength = 13 Then
            TextBox4.Text = TextBox4.Text.Substring(0, 3) & "-" & TextBox4.Text.Substring(3, 3) & "-" & TextBox4.Text.Substring(6, TextBox4.TextLength - 6)
        End If
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        ' Fecha1 shows the same FECHAVENTA value as TextBox5.
        Fecha1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox45.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NROTIMBRADO"))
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
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))
        TextBox31.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOBRADOR"))
        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCOBRADOR"))
        Label90.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOBRADOR"))
        TextBox27.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCIUDAD"))
        TextBox27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCIUDAD"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCIUDAD"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.RUC"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CONDICIONVENTA"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.BARRIO"))
        TextBox44.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCCOBRADOR"))
        TextBox44.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALCOB"))
        Label140.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSALCOB"))
        GroupBox14.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CLIENTEEXENTO"))
        ' A CLIENTEEXENTO value of 1 selects RadioButton10 and 0 selects RadioButton9. Any other
        ' value, such as a null, leaves both radio buttons as they were.
        If GroupBox14.Tag = 1 Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
        ElseIf GroupBox14.Tag = 0 Then
            RadioButton10.Checked = False
            RadioButton9.Checked = True
        End If
        TextBox47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TextBox48.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TextBox49.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        Dim ex As String
        Dim gra As String
        Dim iv As String
        ex = TxtMoneda7.Text
        gra = TxtMoneda8.Text
        iv = TxtMoneda11.Text
        ' The amounts are displayed with "." for thousands and "," for decimals, which Val cannot
        ' read. Removing the dots and turning the comma into a dot gives, for example, "1.234,50"
        ' → "1234.50".
        ex = ex.Replace(".", "")
        ex = ex.Replace(",", ".")
        gra = gra.Replace(".", "")
        gra = gra.Replace(",", ".")
        iv = iv.Replace(".", "")
        iv = iv.Replace(",", ".")
        ' The total is exempt plus taxed plus VAT. For example, 1.000,00 + 2.000,00 + 200,00 gives
        ' 3200, which TextoText then formats for display.
        TxtMoneda51.Text = Val(ex) + Val(gra) + Val(iv)
        TxtMoneda51.TextoText(TxtMoneda51.Text)
        ' The Validated handler is called directly with Nothing arguments, so it runs its logic on
        ' the new total even though no user edit took place.
        TxtMoneda51_Validated(Nothing, Nothing)

        GroupBox13.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.HORARIO"))
        ' A HORARIO value of 1 selects RadioButton7 and 2 selects RadioButton8. Any other value
        ' leaves both as they were.
        If GroupBox13.Tag = 1 Then
            RadioButton7.Checked = True
            RadioButton8.Checked = False
        ElseIf GroupBox13.Tag = 2 Then
            RadioButton7.Checked = False
            RadioButton8.Checked = True
        End If
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMAR"))
        TextBox36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARDESDE"))
        TextBox37.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.LLAMARHASTA"))
        TextBox38.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARDESDE"))
        TextBox39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COBRARHASTA"))
        ' The Limpiar calls run again after every value has been read from the bindings, and
        ' before TextoSQL reformats the amounts.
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
        ' Debit detail lines are loaded after the header fields, because their loading may depend
        ' on the code and currency now shown.
        CargarDetalle_Debitos()
        cuentacuota = 0
        CargaFacturaCobrar()
        ' cuentacuota is reset to zero just above so that a count left from the previous record
        ' cannot carry over. Installments found by CargaFacturaCobrar select RadioButton2; none
        ' selects RadioButton1.
        If cuentacuota > 0 Then

            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If


        If RadioButton1.Checked = True Then
            Dim cod As String
            ' When there is no current row, TextBox1 can be empty. It is set to 0 here so the
            ' lookup below searches for CODVENTA = 0 instead of building an incomplete condition.
            If TextBox1.Text = "" Then
                TextBox1.Text = 0
            End If

            ' A positive CODINGRESO loads the recorded payment form for this sale. Zero only
            ' clears the payment area.
            cod = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", EmpCodigo)
            If cod > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(cod)
            Else
                limpiarFormaCobro()
            End If
        End If
        IvaPredeterminado()
        saldocliente()
        ' Cargar_DetVentas runs last, after the payment area, the default VAT and the customer
        ' balance have been set for this sale.
        Cargar_DetVentas()
    End Sub

End Class

End Namespace
