' Handles cancelling the sale being entered, deleting a saved retail sale and moving through the
' saved sales. VerificarDatos refills dtCodigo from sentVentas only while CargarDatos is True,
' then clears the flag. AsignarDataBinds binds TextBox1 to the current dtCodigo row, loads that
' sale's row into dtDescripcion and binds the header controls to it. It reads the values it needs,
' removes the bindings again and loads the sale's other data. Cancelar, Eliminar and Buscar set
' CargarDatos to True so the next VerificarDatos call reloads the code list, and every navigation
' method calls VerificarDatos before it moves the position.
Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' Change is the amount in TxtMoneda25 minus TxtMoneda12, for example 100000 - 85000 = 15000;
    ''' CDec throws if either box is empty or not numeric.
    ''' </summary>
    Private Sub ReCalcularVuelto()
        TxtMoneda27.Text = CDec(TxtMoneda25.Text) - CDec(TxtMoneda12.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
    End Sub
    ''' <summary>
    ''' A sale that already has detail rows needs supervisor approval before it is cancelled; an
    ''' empty sale is cancelled once the user confirms.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = vbYes Then
            Dim AccesoSupervisor As New AccesoSupervisor
            If detVentas.Rows.Count > 0 Then
                Principal.Texto = ""
                Principal.Texto = "Cancelar Venta "
                AccesoSupervisor.ShowDialog()
                ' A False Tag from the supervisor dialog leaves without resetting anything, so the
                ' entered sale stays on screen.
                If AccesoSupervisor.Tag = False Then
                    Exit Sub
                End If
            End If

            Mensaje("Operación Cancelada", WinPopup1)

            HabilitarBotones()
            cmdNuevo.Focus()
            ' Setting the flag makes the VerificarDatos call below reload dtCodigo instead of
            ' reusing the cached list.
            CargarDatos = True
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox2.ReadOnly = False


            ModuloCodigo = "Ventas"

            ' Re-applies the Ventas module permissions for the current user and company to the
            ' navigation, delete, search and new buttons.
            funcion.Otorgarpermisos_ventas(ModuloCodigo, NumSistemas, UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo,
                                                      cmdEliminar, cmdBuscar, cmdNuevo, Principal.EmpCodigo)
            ' This caption means a single detail line is being edited, so only that edit is
            ' dropped and the rest of the sale is kept; any other caption clears the whole form.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                ' Any exception from unselecting the grid row is ignored so the cancel still
                ' completes.
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception
                End Try
            Else

                Limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If

        Else
            ' Answering No returns focus to TextBox9 and leaves the sale untouched.
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Runs only when TextBox1 holds a sale code. The checks below run in order and the first one
    ''' that fails shows a message and exits, so the confirmation prompt only appears when every
    ''' check passes.
    ''' </summary>
    Private Sub Eliminar()
        Dim EstadoFac As Integer
        Dim fecha As Object
        If TextBox1.Text.Trim.Length <> 0 Then
            fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAVENTA,103),'')", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)
            ' A sale dated before the current closing date cannot be deleted.
            If Not Principal.ControlFechaCierre(fecha) Then
                Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
                Exit Sub
            End If

            EstadoFac = funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo)

            ' An annulled sale only raises a warning and deletion goes on; EstadoFac is later
            ' passed to sentVentas.Eliminar.
            If EstadoFac = 1 Then 'Esta Anulada
                Mensaje("Esta factura está anulada", WinPopup1)
            End If
            ' Each check is a Maximo over a table that references the sale, with the code from
            ' Val(TextBox1.Text) concatenated into the WHERE text; a result above zero means a
            ' linked row exists.
            If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)
                Exit Sub
            End If
            If funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque fue generado en RRHH", WinPopup1)
                Exit Sub
            End If
            If funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
                Exit Sub
            End If

            If funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja", WinPopup1)
                Exit Sub
            End If

            ' A non-null CODCONVENTAS marks a sale that is already in the sales book.
            If Funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)
                Exit Sub
            End If

            ' Each gift card debit on the sale is checked against accounting entries, and the
            ' first one found there stops the deletion.
            If dtTDJRegalo.Rows.Count > 0 Then


                For i = 0 To dtTDJRegalo.Rows.Count - 1
                    Dim CodDebito As Long = dtTDJRegalo.Rows(i).Item("CODDEBITO")

                    If sentFuncion.Validar_Tabla("CODDEBITO", "MOVIASIENTOMOVI", "CODDEBITO", CodDebito & "'---", Principal.EmpCodigo) <> 0 Then
                        Mensaje("Este movimiento ya fue integrado a la Contabilidad!", WinPopup1)
                        Exit Sub
                    End If


                Next


            End If

            If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = vbYes Then
                ' Hands the header values, the detail and collection tables, the base-currency
                ' amounts and the gift card rows to sentVentas.Eliminar, which returns whether the
                ' deletion succeeded.
                If (sentVentas.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox2.Tag, EstadoFac, dtTDJRegalo)) Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    ' After a successful deletion the form is cleared and CargarDatos is set so
                    ' VerificarDatos fetches the code list again.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            ' Reached after deleting, declining or a failed deletion, but not after an early exit
            ' from one of the checks.
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every navigation method reloads the list first if it is marked stale, then moves the
    ''' position and rebinds the form to the sale now current.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager clamps an out-of-range position, so on the last record this stays
        ' put and the same sale is loaded again.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Searches VENTAS joined to the voucher type and client, filtered by state, TIPOPRECIO = 1,
    ''' branches belonging to the user's branch and the DIASBUSCADOR day limit. At most TOPBUSCADOR
    ''' rows are shown, and the chosen code comes back in Campo_clave_tablas.
    ''' </summary>
    Sub Buscar()
        Buscar_Tabla( _
            "TIPOCOMPROBANTE T WITH (NOLOCK) INNER JOIN VENTAS V WITH (NOLOCK) ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL WITH (NOLOCK) ON V.CODCLIENTE = CL.CODCLIENTE ", _
                          "LTRIM(RTRIM(V.NUMVENTA))", _
                          "V.CODVENTA", _
                          "RTRIM(V.NUMVENTATIMBRADO)", _
                          "Buscar Venta", _
                          "V.ESTADO <> 5 AND TIPOPRECIO = 1 AND V.CODSUCURSAL IN( SELECT CODSUCURSAL FROM SUCURSAL WHERE CODSUCURSALPERTENECE= " & Principal.SucCodigo & ") " &
                          " AND DATEDIFF(DAY,V.FECHAVENTA,GETDATE()) <= " & Principal.DIASBUSCADOR & " AND V.CODEMPRESA =", "", "", _
                          "CONVERT(VARCHAR(10), V.FECHAVENTA,103)", "Fecha", _
                          "LTRIM(RTRIM(T.NUMTIPOCOMPRO))", "Tipo", _
                          "LTRIM(RTRIM(CL.APELLIDO))", "Apellido", _
                          "LTRIM(RTRIM(CL.NOMBRE))", "Nombre", "", "", 0, Principal.TOPBUSCADOR)

        ' Zero means nothing was chosen, so the form stays as it was; otherwise the sale is loaded
        ' by code and the list is marked for reload.
        If Not Campo_clave_tablas = 0 Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        ' The flag is cleared after loading, so later navigation reuses the cached dtCodigo until
        ' someone sets CargarDatos again.
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, 1).Tables(0)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        TxtMoneda12.Clear()
        ' Old bindings must go first, because DataBindings.Add throws when the same control
        ' property is already bound.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 follows the current dtCodigo position; when the table has no rows it stays
        ' empty and nothing below runs.
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtCodigo, "CODVENTA"))
        If TextBox1.Text.Trim.Length <> 0 Then


            dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Label31.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESSUCURSAL"))
            ' Runs the branch validation directly, without a real event, now that the branch
            ' fields are bound.
            TextBox17_Validated(Nothing, Nothing)


            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCLIENTE"))
            Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
            Label55.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "EMAIL"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
            ' The printer is looked up by branch, voucher type and this machine's IP, so
            ' TextBox3.Tag has to be bound before this call; the validity dates below use the same
            ' lookup.
            NomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                                          " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                          " AND IP" & "", IpMaquina,
                                                       EmpCodigo)


            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENTA"))
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "NUMVENTATIMBRADO"))

            TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NROTIMBRADO"))
            ' NroTimbrado is read straight after the binding, while the control still shows the
            ' bound value.
            NroTimbrado = TextBox20.Text

            FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                                          " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                          " AND IP" & "", IpMaquina,
                                                       EmpCodigo)
            FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece &
                                                                          " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                          " AND IP" & "", IpMaquina,
                                                       EmpCodigo)

            Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHAVENTA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
            CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", dtDescripcion, "ESTADO"))

            TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TIPOVENTA"))


            RadioButton1.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
            ' MODALIDADPAGO 0 selects RadioButton1 and loads the payment details from the cash
            ' income record for the sale, if one exists, or clears them otherwise.
            If Val(RadioButton1.Tag) = 0 Then
                RadioButton1.Checked = True
                Dim coding As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & "----", "", Principal.EmpCodigo)
                If coding > 0 Then
                    CargarFormaDeCobro(coding)
                Else
                    limpiarFormaCobro()
                End If
            Else
                RadioButton2.Checked = True
            End If

            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODMONEDA"))

            DecimalMoneda()
            DecimalCotizacion()

            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION1"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "COTIZACION2"))
            TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALEXENTA"))
            TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALGRAVADA"))
            TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
            TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TOTALIVA"))
            TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

            TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "IMPORTECOBRO"))
            TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "VUELTO"))
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRENVIO"))

            Label45.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "USUARIO"))
            ' Appends the first 16 characters of FECGRA from the first dtDescripcion row to the
            ' user name.
            Label45.Text &= "    " + dtDescripcion.Rows.Item(0).Item("FECGRA").ToString.Substring(0, 16)

            Label51.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODTICKET"))
            ' A positive CODTICKET shows the highest scale ticket number for that ticket;
            ' otherwise the label is hidden.
            If Label51.Tag > 0 Then
                Label51.Text = funcion.Descripcion_Tabla("MAX(NUMTICKET)", "VENTASBALANZA", "CODTICKET", Label51.Tag, Principal.EmpCodigo)
                Label51.Text = "Ticket Nro: " & Label51.Text
                Label51.Visible = True
            Else
                Label51.Visible = False
            End If


            ' The client balance is computed while the controls still hold the bound client,
            ' currency, rate and date.
            Call SaldoCliente(TextBox2.Tag, TextBox2.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, Principal.EmpCodigo)
            ' Once the bindings are removed, the controls keep their current values, and later
            ' edits no longer write back to dtDescripcion.
            LimpiarDatabinds()
            LimpiarDatabindsMoneda()
            ' Each currency box, including TxtMoneda9 and TxtMoneda12, which are not bound here,
            ' is passed its own text through TextoSQL.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            TxtMoneda17.TextoSQL(TxtMoneda17.Text)
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            TxtMoneda27.TextoSQL(TxtMoneda27.Text)
            ' The gift cards, invoices to collect, quotation, packaging and detail are loaded for
            ' the same sale code after the header is filled.
            RecuperarTarjetaRegalo(Val(TextBox1.Text))
            CargaFacturaCobrar()
            CargaPresupuestoVenta()
            CargarEnvase()
            ' The send retry counter restarts at zero for each sale loaded.
            reintentoEnvios = 0
            CargarDetalle(0)
        End If
    End Sub
End Class
End Namespace
