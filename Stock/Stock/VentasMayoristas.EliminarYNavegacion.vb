' Cancels, deletes and browses wholesale sales on the VentasMayoristas form. The four navigation
' methods first call VerificarDatos, which reloads the sale-code table dtCodigo only while the
' shared CargarDatos flag is True. They then move the BindingContext position over dtCodigo and
' call AsignarDataBinds, which binds TextBox1 to the current code, loads that sale's header into
' dtDescripcion and binds it to the controls. It then loads gift cards, receivables, budget,
' packaging and detail lines. Buscar and AsignarDataBindsBuscar fill the form the same way for a
' code picked in a search dialog, and Eliminar runs several database checks, any of which can stop
' a deletion before the user is asked to confirm.
Imports System.Data.SqlClient
Imports Funcion
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Asks before discarding the current operation. When the detail grid has rows, a supervisor
    ''' must also approve through AccesoSupervisor, and a False Tag on that dialog stops the
    ''' cancellation.
    ''' </summary>
    Private Sub Cancelar()

        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then

            Dim fdescGrabar As New AccesoSupervisor

            ' An empty detail grid skips the supervisor dialog, so a sale with no lines is
            ' cancelled on the user's answer alone.
            If detVentas.Rows.Count > 0 Then
                Principal.Texto = ""
                Principal.Texto = "Cancelar Venta "
                fdescGrabar.ShowDialog()
                If fdescGrabar.Tag = False Then
                    Exit Sub
                End If
            End If

            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            ' Setting CargarDatos makes the next VerificarDatos call rebuild dtCodigo from the
            ' database.
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False

            'inserta el permiso a los botones
            Principal.ModuloCodigo = Modulo
            ' The navigation, delete, search and new buttons get their permissions again for this
            ' module, user, system and company.
            Principal.funcion.Otorgarpermisos_ventas(Principal.ModuloCodigo, Principal.NumSistemas, Principal.UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdEliminar, cmdBuscar, cmdNuevo, Principal.EmpCodigo)
            ' With the save button showing the modify caption, only that caption is restored and
            ' Linea and EstadoDetalle are reset to 0, keeping the sale on screen. Otherwise the
            ' header and detail are cleared and the code list is reloaded.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                Try
                    ' If unselecting the current grid row throws, the exception is ignored so the
                    ' cancellation still completes.
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try
            Else
                limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If
        Else
            ' Answering No changes nothing and returns focus to TextBox9.
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletion happens only after every check below passes. The closing date, receipts, RRHH,
    ''' accounting entries, cash, the sales book and gift-card accounting each end the method with a
    ''' message when they match.
    ''' </summary>
    Private Sub Eliminar()

        ' Length is compared with False, which converts to 0, so an empty sale code leaves without
        ' doing anything.
        If Me.TextBox1.Text.Trim.Length = False Then
            Exit Sub
        End If

        ' Reads the sale date as a dd/mm/yyyy string (SQL style 103), or an empty string when it
        ' is null, and passes it to ControlFechaCierre. A False result blocks the deletion.
        Dim FechaCierre = Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), Principal.EmpCodigo)

        If Not ControlFechaCierre(FechaCierre) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If

        ' ESTADO 1 only shows a notice and does not stop the deletion. The value is passed on to
        ' sentVentas.Eliminar as VentaAnulada.
        Dim VentaAnulada As Integer = Principal.funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), Principal.EmpCodigo)

        If VentaAnulada = 1 Then
            Mensaje("Esta factura está anulada", WinPopup1)
        End If

        ' Maximo gets a table name with the WHERE clause appended. For sale code 150 it queries
        ' "FACTURAAFECTADA WHERE CODVENTA = 150 ", and any result above 0 means a linked row
        ' exists.
        If Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
            Exit Sub
        End If

        ' Same pattern: a matching row in FACTURAAFECTADARRHH blocks deletion.
        If Principal.funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", WinPopup1)
            Exit Sub
        End If

        ' A row in MOVIASIENTOMOVI for this sale blocks deletion.
        If Principal.funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If

        ' A row in CAJAFACTURASCOBRADAS for this sale blocks deletion.
        If Principal.funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja", WinPopup1)
            Exit Sub
        End If

        ' The sale row itself is checked, and a non-null CODCONVENTAS blocks deletion.
        If Principal.funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
            Exit Sub
        End If

        ' Each gift-card debit loaded for the sale is checked in turn against MOVIASIENTOMOVI, and
        ' the first match ends the method.
        If dtTDJRegalo.Rows.Count > 0 Then
            Dim cont As Int32 = 0
            Dim CodDebito As Long

            For cont = 0 To dtTDJRegalo.Rows.Count - 1
                CodDebito = dtTDJRegalo.Rows(cont).Item("CODDEBITO")
                If sentFuncion.Validar_Tabla("CODDEBITO", "MOVIASIENTOMOVI", "CODDEBITO", CodDebito & "'---", Principal.EmpCodigo) Then
                    Mensaje("Este movimiento ya fue integrado a la Contabilidad!", WinPopup1)
                    Exit Sub
                End If
            Next
        End If

        ' Confirmation is asked only after all the checks pass, so a No leaves the record
        ' untouched.
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then

            ' Passes the sale code together with its branch, detail and collection tables,
            ' currency code, both quotation values, number, voucher type, user, date, client,
            ' annulled flag and gift cards. A True result clears the form and rebuilds the code
            ' list through VerificarDatos.
            If sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, Principal.EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, Principal.UsuCodigo, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox2.Tag, VentaAnulada, dtTDJRegalo) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' VerificarDatos runs before the position change so that navigation works on a current
    ''' dtCodigo when CargarDatos was set.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager keeps Position inside 0 to Count-1, so on the last record Siguiente
        ' stays there and reloads the same sale.
        Me.BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        ' On the first record, subtracting 1 stays at position 0 for the same reason.
        Me.BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Moves to Count-1, the last row of dtCodigo.
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()

        ' Search is limited to sales whose ESTADO is not 5 and whose TIPOPRECIO is 2, from
        ' branches belonging to SucCodigo, dated within DIASBUSCADOR days, and capped at
        ' TOPBUSCADOR rows. The filter ends open on V.CODEMPRESA. The remaining arguments name the
        ' displayed columns: date, type, surname and name.
        MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE T WITH (NOLOCK) INNER JOIN VENTAS V WITH (NOLOCK) ON V.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL WITH (NOLOCK) ON V.CODCLIENTE = CL.CODCLIENTE ", "LTRIM(RTRIM(V.NUMVENTA))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", "Buscar Venta", "V.ESTADO <> 5 AND TIPOPRECIO = 2 AND V.CODSUCURSAL IN( SELECT CODSUCURSAL FROM SUCURSAL WHERE CODSUCURSALPERTENECE= " & SucCodigo & ") AND DATEDIFF(DAY,V.FECHAVENTA,GETDATE()) <= " & DIASBUSCADOR & " AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", "LTRIM(RTRIM(T.NUMTIPOCOMPRO))", "Tipo", "LTRIM(RTRIM(CL.APELLIDO))", "Apellido", "LTRIM(RTRIM(CL.NOMBRE))", "Nombre", "", "", 0, TOPBUSCADOR)

        ' A key of 0 means nothing was chosen, so the form is left as it was.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            Me.TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            ' The chosen sale is not positioned in dtCodigo, so the flag makes the next navigation
            ' reload the code list.
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads codes only when CargarDatos is True and then clears the flag, so repeated navigation
    ''' does not query the database each time. The second argument, 2, is passed as given.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, 2).Tables(0)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Fills every header control from the sale at the current dtCodigo position, then loads the
    ''' related grids. The bindings are added first and the values are read back afterwards.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Binding TextBox1 to dtCodigo puts the current row's CODVENTA in its Text, and that code
        ' drives the rest of the method.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))

        ' An empty code (for example an empty dtCodigo) leaves the method after TextBox1 alone has
        ' been bound.
        If Me.TextBox1.Text.Trim.Length = False Then
            Exit Sub
        End If

        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim))

        Me.TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        ' Called directly with Nothing arguments once the branch fields are bound, so the branch
        ' validation runs against the loaded value.
        TextBox17_Validated(Nothing, Nothing)

        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        Me.Label53.DataBindings.Add(New Binding("Text", dtDescripcion, "EMAIL"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Me.lblTransferencia.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Me.lblTransferencia.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSFERENCIA"))
        aux = ""
        ' For example, a NUMTRANSFERENCIA of 45 is shown as "TRANSFERENCIA Nº 45". Without a
        ' transfer, the label shows the F10 hint instead.
        If Me.lblTransferencia.Text <> "" Then
            aux = Me.lblTransferencia.Text
            Me.lblTransferencia.Text = ""
            Me.lblTransferencia.Text = "TRANSFERENCIA Nº " & aux
        Else
            Me.lblTransferencia.Text = "F10 - FACTURAR TRANSFERENCIA"
        End If

        ' The printer is looked up in DETPC by branch, voucher type and this machine's IP. It must
        ' come after TextBox3.Tag is bound, because that value goes into the condition.
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        Me.TextBox21.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

        Me.RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        ' MODALIDADPAGO 0 selects RadioButton1, and any other value selects RadioButton2.
        If Val(RadioButton1.Tag) = 0 Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If

        Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' The decimal settings are applied after the currency is bound and before the amount and
        ' quotation fields receive their values.
        DecimalMoneda()
        DecimalCotizacion()

        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        Me.TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        Me.TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        Me.TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        Me.Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        ' The first 16 characters of FECGRA are appended after the user name. This reads Rows(0)
        ' directly, so dtDescripcion must have a row and FECGRA must be at least 16 characters
        ' long.
        Me.Label45.Text = Me.Label45.Text & "    " & dtDescripcion.Rows(0).Item("FECGRA").ToString.Substring(0, 16)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box gets its own current text through TextoSQL. TxtMoneda9 and TxtMoneda12
        ' are not bound here, so they keep whatever text they already had.
        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(Me.TxtMoneda27.Text)

        ' The related loaders run only after the header is in place, because they use the sale
        ' code and header values. Only this path resets reintentoEnvios to 0.
        RecuperarTarjetaRegalo(Val(TextBox1.Text))
        CargaFacturaCobrar()
        reintentoEnvios = 0
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)


    End Sub

    ''' <summary>
    ''' Fills the form for the sale picked in Buscar. It reads the code from TextBox1, which Buscar
    ''' has just set, rather than from dtCodigo. Unlike AsignarDataBinds, it does not bind EMAIL or
    ''' reset reintentoEnvios.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The old header rows are cleared before a new table replaces dtDescripcion.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim))
        ' The label is cleared before binding, so the transfer check below sees only the value
        ' bound for this sale.
        Me.lblTransferencia.Text = ""
        Me.TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox17_Validated(Nothing, Nothing)

        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        Me.lblTransferencia.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))
        Me.lblTransferencia.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTRANSFERENCIA"))
        aux = ""
        If Me.lblTransferencia.Text <> "" Then
            aux = Me.lblTransferencia.Text
            Me.lblTransferencia.Text = ""
            Me.lblTransferencia.Text = "TRANSFERENCIA Nº " & aux
        Else
            Me.lblTransferencia.Text = "F10 - FACTURAR TRANSFERENCIA"
        End If

        ' As in AsignarDataBinds, the printer lookup depends on TextBox3.Tag having been bound on
        ' the line above.
        Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))
        Me.TextBox21.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

        Me.RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If

        Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        DecimalMoneda()
        DecimalCotizacion()


        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        Me.TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        Me.TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))
        Me.TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        Me.Label45.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        ' Same Rows(0) and 16-character requirement as in AsignarDataBinds.
        Me.Label45.Text = Me.Label45.Text & "    " & dtDescripcion.Rows(0).Item("FECGRA").ToString.Substring(0, 16)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)
        Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
        Me.TxtMoneda27.TextoSQL(Me.TxtMoneda27.Text)

        ' Loads the related data for the searched sale in the same order as AsignarDataBinds,
        ' ending with CargarDetalle(0).
        RecuperarTarjetaRegalo(Val(TextBox1.Text))
        CargaFacturaCobrar()
        CargaPresupuestoVenta()
        CargarEnvase()
        CargarDetalle(0)
    End Sub

End Class
End Namespace
