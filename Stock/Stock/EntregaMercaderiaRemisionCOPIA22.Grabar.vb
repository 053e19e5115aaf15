' Saves, deletes, browses and prints delivery remission notes on this form. Grabar checks the
' header and detail, inserts the note through sentEntregaMercaderia, shows its number, sends it
' electronically when its voucher type is flagged, prints it and resets the form. Browsing runs
' through dsRecorrer: VerificarDatos reloads it only while CargarDatos is True, and the navigation
' methods move its binding position and call AsignarDataBinds15062023, which loads dsMoverVentas
' for the current code into the controls. Saving, deleting and cancelling set CargarDatos back to
' True, so the next navigation call reloads the list.
Imports Stock.Funcion.procesosSet
Imports System.Transactions
Imports FacturacionElectronica
Imports FacturacionElectronica.LogFE

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Checks run in a fixed order: detail lines, voucher type, remission number, driver. The first
    ''' failure shows a message and stops, so nothing is inserted until all of them pass.
    ''' </summary>
    Private Sub Grabar()
        Dim TxtPrecioVenta As TxtMoneda.TxtMoneda
        TxtPrecioVenta = New TxtMoneda.TxtMoneda
        ' Holds the new note's code. It stays 0 when no insert runs or when the insert fails.
        Dim codrem As Long

        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        Else
            ' A Tag of 0 means no voucher type has been picked for TextBox35.
            If TextBox35.Tag = 0 Then
                Mensaje("Ingrese un Tipo de Comprobante")
                TextBox3.Focus()
            Else
                If TextBox29.Text = "" Then
                    Mensaje("Ingrese un Nro de remision")
                    TextBox3.Focus()
                Else
                    If RTrim(TextBox33.Text) = "" Then
                        Mensaje("Ingrese un Chofer")
                        TextBox33.Focus()
                    Else
                        If detEntrega.Rows.Count = 0 Then
                            Mensaje("El comprobante número " & TextBox35.Text & " no contiene lineas de Detalle ")
                        Else
                            ' Turns the typed voucher type number into its CODCOMPROBANTE in
                            ' TIPOCOMPROBANTE for the current company. The result goes to
                            ' insertarRemision as CodigoTipo.
                            Dim CodigoTipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE",
                                                                       "TIPOCOMPROBANTE",
                                                                       "NUMTIPOCOMPRO",
                                                                       TextBox35.Text, principal.empcodigo, True)

                            Dim fechafin As String
                            ' With Tag 3 the end date comes from Fecha2 and must be filled, not
                            ' earlier than the start date in TextBox30, and in the same month
                            ' number. For example, a start on day 28 and an end on day 2 of the
                            ' next month fails the month check. In any other mode TextBox31's text
                            ' is used without checks.
                            If Me.tag = 3 Then
                                If Fecha2.FechaCadena = "" Then
                                    Mensaje("Debe Cargar la fecha")
                                    Fecha2.Focus()
                                    Exit Sub
                                End If
                                If CDate(Fecha2.FechaCadena) < CDate(TextBox30.Text) Then
                                    Mensaje("La fecha termino no puede ser menro a la fecha inicio")
                                    Fecha2.Focus()
                                    Exit Sub
                                End If
                                If CDate(Fecha2.FechaCadena).Month <> CDate(TextBox30.Text).Month Then
                                    Mensaje("La fecha termino no puede ser distinto al mes")
                                    Fecha2.Focus()
                                    Exit Sub
                                End If
                                fechafin = Fecha2.FechaCadena
                            Else
                                fechafin = TextBox31.Text
                            End If

                            ' Reads the client's RUC by the number typed in TextBox2. Single
                            ' quotes are doubled so the value stays inside the SQL string literal.
                            Dim RUC As String = sentFuncion.ExecuteScalar(
                                "SELECT RTRIM(LTRIM(RUC)) AS RUC FROM CLIENTES WHERE NUMCLIENTE = '" & TextBox2.Text.Trim().Replace("'", "''") & "'")
                            ' For this one RUC value the emission reason is forced to 2 before the
                            ' insert reads cmb_motivoemision.SelectedValue.
                            If (RUC = "80031970-2") Then
                                cmb_motivoemision.SelectedValue = 2
                            End If

                            ' The insert runs only while the button reads "&Grabar". After a save
                            ' the caption is cleared below, so a second call does not insert the
                            ' same note again.
                            If cmdGrabar.Text = "&Grabar" Then
                                'GRABAR
                                codrem = Me.sentEntregaMercaderia.insertarRemision(Principal.EmpCodigo, Principal.SucCodigo, TextBox35.Tag, Principal.UsuCodigo, TextBox2.Tag, TextBox30.Text, detEntrega, Principal.IpMaquina, Nuevo, TextBox29.Text, fechafin, Val(TextBox32.Tag), Val(TextBox33.Tag), RTrim(TextBox6.Text), CodigoTipo, TextBox38.Tag, TextBox39.Text, TextBox40.Text, TextBox41.Text, TextBox42.Text, numSucursalPertenece, Principal.PuntoExpedicion, Timbrado, Principal.IpMaquina, cmb_motivoemision.SelectedValue, fechainciovalidez, serie, TxtResponsablecosto.Tag, TxtResponsableremision.Tag, TxtCondicionnegociacion.Tag, TxtOtromotivo.Text)

                                ' A returned code of 0 is treated as a failed insert. The method
                                ' leaves before any numbering, electronic sending or printing.
                                If CStr(codrem) = 0 Then
                                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                    Exit Sub
                                Else
                                    ' Flags the browse list for reload, so the next navigation
                                    ' includes the new note.
                                    CargarDatos = True
                                    ' Takes 6 characters of NUMREMISION starting at the 8th, and
                                    ' shows them as the note number in a one-button dialog. If
                                    ' nothing comes back, a generic success message is shown
                                    ' instead.
                                    numero = sentFuncion.ExecuteScalar("SELECT SUBSTRING(NUMREMISION,8,6) FROM REMISION WHERE CODREMISION = " & codrem & " ")
                                    If numero <> "" Then
                                        Dim f As New frmMensaje
                                        f.cmdNo.Visible = False
                                        f.cmdSi.Location = New Point(144, 104)
                                        f.lblMensaje.Visible = True
                                        f.lblMensaje.Text = "NOTA DE REMISION N°: " + numero
                                        f.cmdSi.Text = "Ok"
                                        f.ShowDialog()
                                        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                                            f.Dispose()
                                            f.cmdSi.Text = "Si"
                                        End If
                                        f.lblMensaje.Visible = False
                                        f.Dispose()
                                    Else
                                        Mensaje("Registro grabado correctamente")
                                    End If

                                    ' Two lookups find the voucher type stored on the saved note
                                    ' and then that type's ELECTRONICO flag. Only the text "1"
                                    ' triggers the electronic send.
                                    Dim CodigoCOMPROBANTE As String = sentFuncion.
                                    Descripcion_Tabla("CODCOMPROBANTE",
                                                        "REMISION",
                                                        "CODREMISION",
                                                        codrem, principal.empcodigo, True)

                                    Dim electronica As String = sentFuncion.
                                    Descripcion_Tabla("ELECTRONICO",
                                                        "TIPOCOMPROBANTE",
                                                        "CODCOMPROBANTE",
                                                        CodigoCOMPROBANTE, principal.empcodigo, True)

                                    ' A failed electronic send is logged and told to the user. The
                                    ' note stays saved, and the flow still goes on to printing and
                                    ' resetting the form.
                                    Try
                                        If electronica = "1" Then  ' Verifica si el comprobante es electrónico
                                            log_remision.Register("EMPIEZA EL ENVIO",
                                              LogType.Successful)

                                            EnviarRemisionElectronica(codrem)
                                        End If
                                    Catch ex As Exception
                                        log_remision.Register("+ No se pudo enviar la remision",
                                                              LogType.Successful)
                                        Mensaje("No se pudo enviar la remision electronica: " & ex.Message)
                                    End Try
                                    ' Clearing the caption stops a repeat insert from the same
                                    ' button state.
                                    Me.cmdGrabar.Text = ""
                                End If
                            End If
                            'GRABAR

                            ImpRemElectronico(codrem)

                            ' Printing and the reset below also run when no insert happened, with
                            ' codrem still 0. nuevo2 then prepares the form for the next entry.
                            HabilitarBotones()
                            TextBox3.Enabled = True
                            TextBox4.Enabled = True
                            nuevo2()
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Asks for confirmation, then looks up the printer for this machine and branch and prints the
    ''' transfer report. If no printer is found it only shows a message.
    ''' </summary>
    Private Sub ImprimirTransferencia(ByVal nroTransferencia As String)
        Dim r As New frmMensaje
        r.lblMensaje.Text = "Desea imprimir el Comprobante de Transferencia Nº: " + nroTransferencia + ""
        r.ShowDialog()
        If r.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The name is cleared first, so the printer is always reloaded from the machine's
            ' stored setting rather than reused from an earlier call.
            Principal.nomImpresora = ""
            If Principal.nomImpresora = "" Then
                Try
                    ' Any error while reading is swallowed, and the reader is closed in Finally.
                    ' With several rows, the last row's impresora wins.
                    dr = sentdetpc.Ultimo(72, Principal.IpMaquina, principal.empcodigo, principal.SucCodigo)
                    Try
                        While dr.Read()
                            Principal.nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            ' An empty name here means the lookup failed or found no row. The dialog is disposed
            ' before leaving.
            If Principal.nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                r.Dispose()
                Exit Sub
            End If
            PrintReport(Principal.nomImpresora)

        End If

        r.Dispose()
    End Sub
    ''' <summary>
    ''' Prints one ImpTransferenciaAuto report on the named printer, with all four page margins set
    ''' to 350.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim pagemargins As CrystalDecisions.Shared.PageMargins
        Dim myReport As Object = New ImpTransferenciaAuto
        pagemargins = myReport.PrintOptions.PageMargins
        pagemargins.bottomMargin = 350
        pagemargins.leftMargin = 350
        pagemargins.rightMargin = 350
        pagemargins.topMargin = 350
        ' The margins are applied through ApplyPageMargins after they are edited on the fetched
        ' PageMargins value.
        myReport.PrintOptions.ApplyPageMargins(pagemargins)

        myReport.PrintOptions.PrinterName = printerName
        ' One copy, not collated, and start and end pages of 0, which prints every page.
        myReport.PrintToPrinter(1, False, 0, 0)

    End Sub

    ''' <summary>
    ''' Discards the entry in progress and goes back to browsing. CargarDatos is set to True so
    ''' VerificarDatos, called right after, reloads dsRecorrer and rebinds the current note.
    ''' </summary>
    Private Sub Cancelar()

        detEntrega.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()
        ' Header fields go back to read-only for browse mode.
        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        TextBox5.ReadOnly = True
        TextBox30.ReadOnly = True
        TextBox31.ReadOnly = True
        TextBox9.ReadOnly = True
        TextBox10.ReadOnly = True
        TxtMoneda13.ReadOnly = True
        txt_Obvatro.ReadOnly = True
        cmdSiguiente.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the current note after checks. An APROBADO electronic state blocks it, and so does a
    ''' sale or transfer already linked to the note in REMISION.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()
        Dim existe As Integer

        ' Gives a value above 0 only if the voucher type in TextBox3.Tag has been used in VENTAS.
        ' A null result becomes "" through Convert.ToString, and Val turns that into 0.
        existe = Val(Convert.ToString(sentFuncion.ExecuteScalar(
                                            "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE TC " &
                                            "WHERE EXISTS " &
                                            "(SELECT DISTINCT CODCOMPROBANTE FROM VENTAS V " &
                                            "WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE) " &
                                            "AND TC.CODCOMPROBANTE = " & Val(TextBox3.Tag))))

        Dim existe2 As Integer
        ' Runs the same test against TRANFERENCIA. A sale match takes priority, so transf is set
        ' only when no sale match exists.
        existe2 = Val(Convert.ToString(sentFuncion.ExecuteScalar(
                                            "SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE TC " &
                                            "WHERE EXISTS " &
                                            "(SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA T " &
                                            "WHERE T.CODCOMPROBANTE = TC.CODCOMPROBANTE) " &
                                            "AND TC.CODCOMPROBANTE = " & Val(TextBox3.Tag))))
        If existe > 0 Then
            venta = 1
        ElseIf existe2 > 0 Then
            transf = 1
        End If
        Dim e As New frmMensaje

        ' Only an APROBADO state of the note's REMISIONDE row blocks deletion. Any other state,
        ' including the Pendiente of a note without an answer, goes on to confirmation.
        Select Case UCase(FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim), FacturacionElectronica.NotaRemisionDE.getDatosTabla(False)))
            ' The state comes from the electronic document table for the note code in TextBox1.
            ' The text is upper-cased, so any letter case of APROBADO matches.
            Case "APROBADO"
                e.lblMensaje.Text =
              "La Remision que esta deseando eliminar se encuentra con estado APROBADO en la SET" +
              vbNewLine + " No se puede eliminar"
                ' Only an acknowledge button is shown, because the note cannot be deleted from
                ' here.
                e.cmdNo.Visible = False
                e.ShowDialog()
                e.Dispose()
            Case Else
                e.lblMensaje.Text = "¿Desea eliminar las entregas de este comprobante,se borrará todo el historial?"
                e.ShowDialog()

                If e.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' Maximo over CODVENTA and CODTRANSFERENCIA for this CODREMISION gives a value
                    ' above 0 when either link is set. Either link blocks deletion.
                    If sentFuncion.Maximo("CODVENTA", "REMISION WHERE CODREMISION = " & TextBox29.Tag & " ") > 0 Or
                        sentFuncion.Maximo("CODTRANSFERENCIA", "REMISION WHERE CODREMISION = " & TextBox29.Tag & " ") > 0 Then
                        Mensaje("Esta REMISION  no se puede eliminar porque ya tiene una operacion (VENTA / TRANSFENRENCIA) aplicada")
                        cmdNuevo.Focus()
                    Else
                        ' The stored ESTADO is read and passed to Eliminar together with the venta
                        ' flag set above.
                        Dim estado As Long = sentFuncion.Maximo("ESTADO", "REMISION WHERE CODREMISION = " & TextBox29.Tag & " ")

                        If Me.sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), detEntrega, TextBox17.Tag, venta, Principal.EmpCodigo, TextBox29.Tag, estado) Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()
                            ' Flags the browse list for reload, since the deleted note must no
                            ' longer be reachable.
                            CargarDatos = True
                            limpiarDetalle()
                            EntregaTotal()
                        Else
                            ' On failure the radio button is cleared and the form keeps the note's
                            ' data.
                            RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    End If
                End If
                e.Dispose()
        End Select
    End Sub


    ''' <summary>
    ''' Each navigation method sets EstadoDetalle to 0 and lets VerificarDatos reload if flagged. It
    ''' then sets the position on dsRecorrer's Table and rebinds the controls from the new current
    ''' row.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The binding manager keeps Position between 0 and Count-1, so moving past either end
        ' stays on the last or first note.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds15062023(dsRecorrer)
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' For an empty list Count is 0, so -1 is requested and clamped by the binding manager.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds15062023(dsRecorrer)

    End Sub
    ''' <summary>
    ''' Reloads dsRecorrer only while CargarDatos is True and then clears the flag, so repeated
    ''' navigation reuses the loaded list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            Dim codigo_inventario As String = ""
            ' Lists the notes for the company and the voucher type currently held in
            ' TextBox35.Tag.
            dsRecorrer = Me.sentEntregaMercaderia.DsRecorrerCodigo_Remision(Principal.EmpCodigo, TextBox35.Tag, codigo_inventario)
            AsignarDataBinds15062023(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the current row of the dataset passed in. TextBox1 gets its CODREMISION. When that is
    ''' blank, everything is cleared. Otherwise dsMoverVentas is loaded for that code and bound into
    ''' the header controls.
    ''' </summary>
    Private Sub AsignarDataBinds15062023(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Dim c As String = ""
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODREMISION"))
        ' A blank code means no current row. The detail dataset is emptied and the bindings
        ' removed, so stale values from an earlier note are not shown.
        If TextBox1.Text.Trim() = "" Then
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            LimpiarDatabinds()
        Else
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion_Remision(TextBox1.Text.Trim, Principal.EmpCodigo, c)
            TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
            TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
            Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
            TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
            TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTICOMPROBANTE"))
            Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
            TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
            TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))

            ' The end date is bound to whichever control is visible in this mode: TextBox31 or
            ' Fecha2, the one Grabar validates when Tag is 3.
            If TextBox31.Visible Then
                TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
            Else
                Fecha2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
            End If
            TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
            TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
            Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
            TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
            TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
            Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVEHICULO"))
            txtnrochapa.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPANRO"))
            TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
            TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
            Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
            If TextBox1.Text.Trim() <> "" Then
                ' A temporary label with this form as parent is used only to read ELECTRONICO
                ' through a binding into its Tag. The electronic state line is shown only when
                ' that value is 1, and the label is then disposed.
                Dim go As New Label
                With go
                    .Enabled = True
                    .Parent = Me
                    .Visible = True
                    .DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.ELECTRONICO"))
                    lblDatoComprobanteDE.Visible = (go.Tag = 1)
                    ' The state text is always set, even when the label stays hidden.
                    lblDatoComprobanteDE.Text =
                        "Estado Comprobante Electronico: " +
                        FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TextBox1.Text.Trim),
                                                                                               NotaRemisionDE.getDatosTabla(False))
                    .Dispose()
                End With
            End If
            CheckBox2.DataBindings.Add(New Binding("Checked", dsMoverVentas, "Table.ESTADO"))

            ' Bindings are removed after the values are shown, and then the detail lines for this
            ' note are loaded.
            LimpiarDatabinds()
            CargarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Loads the header by the code in TextBox1 through DsRecorrerDescripcion2, with the venta
    ''' flag. Unlike AsignarDataBinds15062023, the end date always goes to TextBox31 and no
    ''' electronic state is shown.
    ''' </summary>
    Private Sub CargarDatosComprobante(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion2(
                            Val(TextBox1.Text.Trim), principal.empcodigo, venta)
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTICOMPROBANTE"))
        Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
        TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
        Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVEHICULO"))
        txtnrochapa.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHAPANRO"))
        TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        CheckBox2.DataBindings.Add(New Binding("Checked", dsMoverVentas, "Table.ESTADO"))

        LimpiarDatabinds()
        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Loads a transfer for the code in TextBox1. The client fields show the destination branch,
    ''' and TextBox17 and Label31 show the origin branch.
    ''' </summary>
    Private Sub CargarDatosComprobantetranf(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcionTransferencia(
                            Val(TextBox1.Text.Trim), principal.empcodigo, venta)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALDESTINO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSALDESTINO"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALDESTINO"))

        ' The transfer's voucher type, number, date and code go into TextBox3, TextBox4 and
        ' TextBox5. These are the same boxes that Eliminar reads TextBox3.Tag and TextBox4.Tag
        ' from.
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTRANSFERENCIA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATRANSFERENCIA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODTRANSFERENCIA"))
        DecimalMoneda()

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALORIGEN"))

        ' After the bindings are removed, the detail comes from CargarDetalleComprobanteTransf
        ' rather than CargarDetalle.
        LimpiarDatabinds()
        CargarDetalleComprobanteTransf()

    End Sub


End Class
End Namespace
