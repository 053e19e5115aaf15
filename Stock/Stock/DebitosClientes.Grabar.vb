' Manages customer debit vouchers stored as sales records: moving through them, starting a new
' one, editing, saving, cancelling, deleting and looking them up. Every move or lookup ends in
' AsignarDataBinds, which briefly binds the controls to the selected record and its installments
' and then drops the bindings, so the controls hold plain copies of the values. The caption of
' cmdGrabar is the mode flag: Nuevo sets "&Grabar" so Grabar inserts, and Modificar sets
' "&GrabarMod." so Grabar updates. Modify and delete both require a matching account balance and
' no applied payments. Modify also requires ESTADO 5. Option Compare Text makes these caption
' comparisons ignore case.
Option Compare Text

Namespace stock
Partial Public Class DebitosClientes
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region
    ''' <summary>
    ''' Steps back one record in dsRecorrer. The binding manager keeps Position within range, so on
    ''' the first record it stays there. The detail flags are reset before the controls are
    ''' refilled.
    ''' </summary>
    Sub Anterior()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        Verificardatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Jumps to the last record of dsRecorrer, with Position = Count - 1, then refills the controls
    ''' from it.
    ''' </summary>
    Sub Ultimo()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        Verificardatos()
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' Prepares the form for a new voucher. It presets the branch from SucCodigo, clears the
    ''' fields, empties the IVA table and sets cmdGrabar to "&amp;Grabar" so the next Grabar
    ''' inserts.
    ''' </summary>
    Private Sub Nuevo()
        Me.TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Me.TextBox17.Tag = SucCodigo
        Me.Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        IvaPredeterminado()
        Me.TxtMoneda9.Text = ""
        limpiardetallepago()
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox22.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda14.Text = ""
        Me.NumericUpDown1.Text = 0
        Me.Label10.Text = ""
        Me.Label11.Text = ""
        Me.Label17.Text = ""
        Me.Label16.Text = ""

        Me.MakeTableFpago()
        Me.MakeDataStyleCobranza()
        ' A freshly created DataSet has no tables, so the name lookup returns Nothing and the
        ' installment grid starts empty.
        myDataSet = New DataSet("detCobranzas")
        Me.DgCuotas.DataSource = myDataSet.tables("detCobranzas")
        Me.textfocus2.Text = "agregarcuotas()"
        ' New vouchers get state 5, the only ESTADO value Modificar accepts. TextBox9 is later
        ' sent to Insertar as the state.
        Me.TextBox9.Text = 5
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        ' TextBox7 was cleared above, so this fills in the date from funFecha.
        If Me.TextBox7.Text = "" Then
            Me.TextBox7.Text = funFecha()
        End If
        MonedaPredeterminada()
        ' mIVA is passed to Insertar and Modificar, so stale rows from the previous record must
        ' not survive into a new voucher.
        mIVA.Rows.Clear()
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Switches to edit mode only when three checks pass and the user confirms. Each failed check
    ''' shows a message and leaves the form unchanged.
    ''' </summary>
    Private Sub Modificar()

        '-Controlar que no pueda modificarse o eliminarse las ventas que han sido        
        '-Controlar que el detalle de la cobranza del comprobante no este cobrado totalmente

        If Me.TextBox8.Text.Trim = "" Then Exit Sub

        ' controlo que no se modifique ventas hechas por auto(estado=5)
        If sentFuncion.Descripcion_Tabla("ESTADO", "VENTAS", "CODVENTA", Me.TextBox8.Text, EmpCodigo, True) <> "5" Then
            Me.Mensaje("Este comprobante se debe modificar por Stock")
            Exit Sub
        End If
        ' controlo que el saldo de la cuenta corriente cliente sea igual a lo que se esta modificando
        If Not sentDebitosCliente.ComparaSaldo(Val(Me.TextBox8.Text.Trim), Me.TxtMoneda7.Text, EmpCodigo) Then
            Me.Mensaje("Esta venta no se puede modificar")
            Exit Sub
        End If
        ' controlo que no tenga pagos aplicados
        Dim numventa As Long = Val(Me.TextBox8.Text)
        ' The WHERE clause travels inside the table argument. A result above 0 means
        ' FACTURAAFECTADA holds at least one row for this sale, meaning payments are applied.
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & numventa & " ") > 0 Then
            Me.Mensaje("Esta venta no se puede modificar porque ya tiene pagos aplicados")
            Exit Sub
        End If

        Dim mensajeModificar As New frmMensaje
        mensajeModificar.lblMensaje.Text = "Desea modificar el Comprobante"
        mensajeModificar.ShowDialog()
        ' Only a Yes answer changes the caption to "&GrabarMod.", which makes the next Grabar call
        ' Modificar instead of Insertar.
        If mensajeModificar.DialogResult = DialogResult.Yes Then
            Me.DeshabilitarBotones()
            Me.TextBox2.Focus()
            Me.cmdGrabar.Text = "&GrabarMod."
        End If
        mensajeModificar.Dispose()
    End Sub
    ''' <summary>
    ''' Validates the header in a fixed order. The first missing value shows a message, focuses its
    ''' control and aborts, so nothing is written until every check passes.
    ''' </summary>
    Private Sub Grabar()
        'grabar encabezado
        If Me.TextBox2.Text.Trim = "" Then
            Me.Mensaje("No ha seleccionado un Cliente")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If Me.TextBox3.Text.Trim = "" Then
            Me.Mensaje("No ha seleccionado un tipo de comprobante")
            Me.TextBox3.Focus()
            Exit Sub
        End If
        If Me.TextBox6.Text.Trim = "" Then
            Me.Mensaje("Ingrese Numero de comprobante")
            Me.TextBox6.Focus()
            Exit Sub
        End If
        If Me.TextBox7.Text.Trim = "" Then
            Me.Mensaje("Ingrese una fecha")
            Me.TextBox7.Focus()
            Exit Sub
        End If
        If Me.TextBox5.Text.Trim = "" Then
            Me.Mensaje("Ingrese el Vendedor")
            Me.TextBox5.Focus()
            Exit Sub
        End If
        If Me.TextBox4.Text.Trim = "" Then
            Me.Mensaje("No ha seleccionado una moneda para este Comprobante")
            Me.TextBox4.Focus()
            Exit Sub
        ElseIf Me.TxtMoneda1.Text = "" Or Me.TxtMoneda1.Text = "0" Then
            Me.Mensaje("No ha cargado una Cotización1")
            Me.TxtMoneda1.Focus()
            Exit Sub
        ElseIf Me.TxtMoneda2.Text = "" Or Me.TxtMoneda2.Text = "0" Then
            Me.Mensaje("No ha cargado una Cotización2")
            Me.TxtMoneda2.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda7.TxtMonedaBase = 0 Then
            Me.Mensaje("La factura debe tener un Importe")
            Me.TxtMoneda6.Focus()
            Exit Sub
        End If
        ' OrElse stops CDec from running on an empty collection total. Example: voucher total
        ' 100.00 and collected 90.00 do not match, so the form switches CargarFormaPago to 3 and
        ' sends focus to the installment count.
        If Me.TxtMoneda14.Text.Trim = "" OrElse CDec(Me.TxtMoneda14.Text) <> CDec(Me.TxtMoneda7.Text) Then
            Me.Mensaje("El importe total de Cobro  debe coincidir con el importe total del Comprobante")
            Me.CargarFormaPago = 3
            Me.NumericUpDown1.Focus()
            Exit Sub
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Insertar returns the new voucher code. It goes into TextBox8 and DCoddebitocli, so
            ' the saved record is identified for later steps.
            Me.TextBox8.Text = sentDebitosCliente.Insertar(1, Me.TextBox4.Tag, UsuCodigo, EmpCodigo, SucCodigo, Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox6.Text, Me.TextBox7.Text, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda6.TxtMonedaBase, Me.TxtMoneda9.TxtMonedaBase, Me.TxtMoneda8.TxtMonedaBase, Me.TxtMoneda3.TxtMonedaBase, Me.TextBox5.Tag, Me.TextBox9.Text, Me.detcobranza, mIVA, SqlAcepta)
            DCoddebitocli = Me.TextBox8.Text
        End If

        ' Insertar does not change the caption, so after an insert this block is skipped and only
        ' one of the two writes runs per call.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            'MODIFICAR EL REGISTRO
            If Not sentDebitosCliente.Modificar(Me.TextBox8.Text, Me.TextBox4.Tag, UsuCodigo, EmpCodigo, SucCodigo, Me.TextBox2.Tag, Me.TextBox5.Tag, Me.TextBox3.Tag, Me.TextBox6.Text, Me.TextBox7.Text, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda6.TxtMonedaBase, Me.TxtMoneda9.TxtMonedaBase, Me.TxtMoneda8.TxtMonedaBase, Me.TxtMoneda3.TxtMonedaBase, Me.TextBox9.Text, Me.detcobranza, mIVA) Then
                Me.Mensaje("El registro no se ha modificado, vuelva a intentarlo")
            Else
                Me.Mensaje("Registro modificado correctamente")
            End If
        End If

        HabilitarBotones()
        Me.cmdNuevo.Focus()
        'Ahora se mueve los datos modificados para
        'verificar que tal quedaron los datos       
        CargarDatos = True
        ' After an update, only the caption goes back to insert mode. After an insert, a form
        ' whose Tag is 1 closes; otherwise the form clears, moves to the last record and shows it.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            If Tag = 1 Then
                Me.Close()
            Else
                limpiar()
                Verificardatos()
                Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
                AsignarDataBinds(dsRecorrer)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Discards unsaved work. It clears detcobranza and the fields, re-enables the buttons and,
    ''' unless the caption matches the text below, reloads the current record's installments.
    ''' </summary>
    Private Sub Cancelar()
        detcobranza.Clear()
        limpiar()
        HabilitarBotones()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Verificardatos()
            CargaFacturaCobrar()

            CargarDatos = True
            Me.DgCuotas.DataBindings.Clear()
            ' cuentacuota is zeroed so the test below reflects only what CargaFacturaCobrar
            ' counts.
            cuentacuota = 0
            CargaFacturaCobrar()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                ' One installment shows as 0 in NumericUpDown1, and several show their count. For
                ' example, 3 installments display 3, and fechaPV goes into TextBox22 either way.
                If cuentacuota = 1 Then
                    Me.NumericUpDown1.Value = 0
                    Me.TextBox22.Text = fechaPV
                Else
                    Me.NumericUpDown1.Value = cuentacuota
                    Me.TextBox22.Text = fechaPV
                End If

            End If
            DecimalMoneda()
            totales()

            EstadoDetalle = 0
            EstadoDetalle2 = 0
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the displayed voucher. It applies the same balance and applied-payment checks as
    ''' Modificar, but not the ESTADO 5 rule.
    ''' </summary>
    Private Sub Eliminar()
        'Eliminar registro
        If Me.TextBox8.Text.Trim = "" Then Exit Sub

        ' controlo que el saldo de la cuenta corriente cliente sea igual a lo que se esta modificando 
        If Not sentDebitosCliente.ComparaSaldo(Val(Me.TextBox8.Text.Trim), Me.TxtMoneda7.Text, EmpCodigo) Then
            Me.Mensaje("Esta venta no se puede eliminar")
            Exit Sub
        End If
        ' controlo que no tenga pagos aplicados
        Dim numventa As Long = Val(Me.TextBox8.Text)
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & numventa & " ") > 0 Then
            Me.Mensaje("Esta venta no se puede eliminar porque ya tiene pagos aplicados")
        Else
            Dim mensajeEliminar As New frmMensaje
            mensajeEliminar.lblMensaje.Text = "Desea eliminar el Comprobante"
            mensajeEliminar.ShowDialog()
            If mensajeEliminar.DialogResult = DialogResult.Yes Then
                ' detcobranza is handed to Eliminar together with the code and branch. A False
                ' return leaves the record and form as they are and shows a retry message.
                If sentDebitosCliente.Eliminar(Me.TextBox8.Text, SucCodigo, detcobranza) Then
                    Me.Mensaje("Registro eliminado correctamente")
                    CargarDatos = True
                    limpiar()
                    Me.cmdNuevo.Select()
                    ' Replaces the grid source with an empty DataSet so the installments of the
                    ' deleted voucher disappear.
                    myDataSet = New DataSet("detcobranza")
                    Me.DgCuotas.DataSource = myDataSet.tables("detcobranza")
                    CargarDatos = True
                    Verificardatos()
                Else
                    Me.Mensaje("Registro no se ha eliminado, vuelva a intentarlo")
                End If
            End If
            mensajeEliminar.Dispose()
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Generic code lookup. It sets the shared search fields from the parameters and opens
    ''' BuscarCodigo. The chosen code lands in campo_clave_tablas, which stays 0 when the dialog is
    ''' not confirmed.
    ''' </summary>
    Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscarcodigo As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        buscarcodigo.Text = nombre_tabla
        buscarcodigo.ShowDialog()
        If buscarcodigo.DialogResult = DialogResult.OK Then
            Dim Src As parametros = buscarcodigo.ResultadoBusqueda
            campo_clave_tablas = Src.CodBuscar
        End If
        buscarcodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Sale lookup limited to VENTAS rows that have at least one FACTURACOBRAR row. The chosen
    ''' CODVENTA goes into campo_clave_tablas, or 0 on cancel.
    ''' </summary>
    Public Sub Buscar()
        Dim buscarcodigo As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "V.CODVENTA"
        DescripcionBus = "V.NUMVENTA"
        NumCodigoBus = "V.NUMVENTA"
        NombretablaBus = "VENTAS V"
        buscarcodigo.sentencia_where = "(SELECT COUNT(FC.CODVENTA) FROM FACTURACOBRAR FC WHERE FC.CODVENTA = V.CODVENTA) > 0"
        buscarcodigo.Text = "Ventas"
        buscarcodigo.ShowDialog()
        If buscarcodigo.DialogResult = DialogResult.OK Then
            Dim Src As parametros = buscarcodigo.ResultadoBusqueda
            campo_clave_tablas = Src.CodBuscar
        End If
        buscarcodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Sale lookup that loads the chosen voucher straight into the form. Each choice shows as
    ''' "number / voucher type" with the sale date.
    ''' </summary>
    Public Sub BuscarCodigoXNumero()
        Dim buscarcodigo As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "DISTINCT FC.CODVENTA"
        DescripcionBus = "RTRIM(V.NUMVENTA)+' / '+RTRIM(TC.DESCOMPROBANTE)"
        ' SQL Server style 103 formats the sale date as dd/mm/yyyy for display.
        NumCodigoBus = "CONVERT(VARCHAR(10), V.FECHAVENTA,103)"
        NombretablaBus = "VENTAS V INNER JOIN FACTURACOBRAR FC ON V.CODVENTA = FC.CODVENTA INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE"
        ' The trailing "--" turns whatever follows the company condition on the same SQL line into
        ' a comment.
        buscarcodigo.sentencia_where = "FC.CODEMPRESA = " & EmpCodigo & " --"
        buscarcodigo.Text = "Ventas"
        buscarcodigo.ShowDialog()
        If buscarcodigo.DialogResult = DialogResult.OK Then
            Dim Src As parametros = buscarcodigo.ResultadoBusqueda

            ' The code must be in TextBox8 before binding, because the installment and IVA loads
            ' that follow work from the displayed voucher.
            Me.TextBox8.Text = Src.CodBuscar
            AsignarDataBindsBuscarCodigo(Src.CodBuscar)
            CargarDatos = True

            MakeTotalesCobranza()
            MonedaCotizacion()
            Me.DgCuotas.DataBindings.Clear()
            cuentacuota = 0
            CargaFacturaCobrar()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()

                If cuentacuota = 1 Then
                    Me.NumericUpDown1.Value = 0
                    Me.TextBox22.Text = fechaPV
                Else
                    Me.NumericUpDown1.Value = cuentacuota
                    Me.TextBox22.Text = fechaPV
                End If

            End If
            DecimalMoneda()
            totales()

        End If
        buscarcodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Refills the controls for the current dsRecorrer row. It binds TextBox8 to that row's
    ''' CODVENTA, fetches the full description row by that code, binds the fields to it, then
    ''' removes every binding so the controls keep the values but stop tracking the datasets.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        Me.TextBox17.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox22.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()

        Me.Label19.DataBindings.Clear()
        Me.Label9.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label11.DataBindings.Clear()
        Me.Label16.DataBindings.Clear()
        Me.Label17.DataBindings.Clear()

        ' This binding has to come first, because the next call reads TextBox8.Text to choose
        ' which record to fetch. Val of an empty text gives 0.
        Me.TextBox8.DataBindings.Add(New Binding("Text", dslocal, "Table.CODVENTA"))
        ' The previous description dataset is disposed and cleared before the variable is replaced
        ' with the new one.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentDebitosCliente.DsRecorrerDescripcion(Val(Me.TextBox8.Text.Trim), EmpCodigo)

        Me.TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Me.Label10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Me.Label11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Me.Label16.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        ' Placed after the currency fields are bound, so the decimal settings run with this
        ' record's currency already shown.
        DecimalMoneda()
        DecimalCotizacion()
        Me.TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        Me.TextBox5.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Me.Label17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        Me.TextBox9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        Me.TxtMoneda3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        Me.TxtMoneda9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Me.Label9.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        ' The amount controls are unbound, then TextoSQL re-feeds each with its bound text.
        ' TxtMoneda7 is only cleared here, and totales runs after the amounts are set.
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda7.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()

        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda6.TextoSQL(Me.TxtMoneda6.Text)
        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)

        totales()

        Me.DgCuotas.DataBindings.Clear()
        ' The installment reload follows the same rule as Cancelar: zero the counter, load, then
        ' show 0 for a single installment or the count for several.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            MakeTotalesCobranza()
            If cuentacuota = 1 Then
                Me.NumericUpDown1.Value = 0
                Me.TextBox22.Text = fechaPV
            Else
                Me.NumericUpDown1.Value = cuentacuota
                Me.TextBox22.Text = fechaPV
            End If

        End If

        ' Removing the bindings leaves each control with its last value. Later edits therefore
        ' stay on the form and do not write back into dsRecorrer or dsMoverVentas.
        Me.TextBox17.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox22.DataBindings.Clear()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda8.DataBindings.Clear()
        Me.TxtMoneda9.DataBindings.Clear()


        Me.Label19.DataBindings.Clear()
        Me.Label9.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label11.DataBindings.Clear()
        Me.Label16.DataBindings.Clear()
        Me.Label17.DataBindings.Clear()
        ' The IVA table is built only when a voucher code was loaded. An empty dsRecorrer leaves
        ' TextBox8 blank and skips it.
        If Me.TextBox8.Text <> "" Then
            CrearTablaMIVA(Me.TextBox8.Text, False, False, True)
        End If
    End Sub
End Class
End Namespace
