' Prints a sale's voucher, cancels or deletes a sale, and moves through the company's sales,
' loading the chosen one into the form. Navigation resets EstadoDetalle and calls VerificarDatos,
' which refills dsRecorrer with sale codes only when CargarDatos is set. It then moves the
' BindingContext position and hands dsRecorrer to AsignarDataBinds. AsignarDataBinds reads the
' current code, fetches that sale into dsMoverVentas, and binds the controls just long enough to
' copy its values. It then removes the bindings and loads detail, installments and payment data.
' Cancel and delete set CargarDatos, so the next navigation fetches the list again.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports stock.Principal

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then works out the report folder and the printer for the voucher
    ''' type. It fills the report from ImpfacturaautoimpresorDE for sale codventa and sends one
    ''' print job to that printer. On "No" it only disposes the dialog.
    ''' </summary>
    Public Sub ImprimirComprobanteDE(ByVal codventa As Long)

        Dim frm As New frmMensaje

        With frm
            .lblMensaje.Text = "¿Desea imprimir este Comprobante?"
            .TopMost = True
            Call .ShowDialog()
        End With
        If frm.DialogResult = DialogResult.Yes Then
            Dim LFuncion As New Funcion.Sistema
            Dim LFacturacionElectronica As New SentInformes.Informes
            Dim reporte As String
            ' When the application path ends in "bin", the last four characters are cut, which
            ' goes one folder up. For example, "C:\App\bin" (length 10) becomes Substring(0, 6) =
            ' "C:\App".
            reporte = LFuncion.AppPath(False)
            Try
                Dim newpath As String
                newpath = reporte.Substring(reporte.Length - 3, 3)
                If newpath = "bin" Then
                    reporte = reporte.Substring(0, reporte.Length - 4)
                End If
            Finally

            End Try
            ' The printer name is kept in Principal.nomImpresora and is looked up again on each
            ' call, because it depends on the voucher type.
            Principal.nomImpresora = ""
            If Principal.nomImpresora = "" Then
                Try
                    ' Looks up the printer for the voucher type in TextBox3.Tag, this machine's
                    ' IP, the company and the branch. When several rows come back, the last one
                    ' read sets nomImpresora. Read or query errors are ignored, which leaves the
                    ' name empty and leads to the message below.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            Principal.nomImpresora = dr!impresora
                        End While
                    Catch

                    Finally
                        ' Closes the reader in Finally, so it is released even when a row's
                        ' impresora value fails to convert.
                        dr.Close()
                    End Try
                Catch

                End Try
            End If

            ' Without a printer name the method leaves early, so it disposes the dialog itself;
            ' the Dispose at the end of the method is not reached on this path.
            If Principal.nomImpresora = "" Then
                Call Mensaje("No ha seleccionado una impresora")
                frm.Dispose()
                Exit Sub
            End If

            ' The schema path is passed to the report data builder, so it must point at the folder
            ' worked out above.
            reporte &= "\DsBalance.xsd"
            Dim ImpRepixDetalle As New impFactuElec

            ' Builds the voucher data from the company and branch codes and descriptions, the sale
            ' code and canDecimales. The remaining text and number arguments are passed empty and
            ' zero.
            ImpRepixDetalle.SetDataSource(LFacturacionElectronica.ImpfacturaautoimpresorDE(reporte, Principal.EmpCodigo,
                                                  Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion,
                                                  codventa, canDecimales, "", "", "", "", 0))
            ' The printer must be set before PrintToPrinter, or the report's own saved printer
            ' would be used.
            ImpRepixDetalle.PrintOptions.PrinterName = Principal.nomImpresora

            For i As Integer = 1 To 1
                ' In the Crystal Reports API this means one copy, not collated, with start and end
                ' page 0, which prints every page.
                ImpRepixDetalle.PrintToPrinter(1, False, 0, 0)                'imprimo
            Next
            ' Closes the report document before disposing it, releasing what it holds once the job
            ' is sent.
            ImpRepixDetalle.Close()
            ImpRepixDetalle.Dispose()
        End If
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Turns diasVencimiento into an installment count and a first due date. The number of days is
    ''' split into 30-day installments only when it divides exactly. For example, 60 days gives 2
    ''' installments every 30 days, 45 days gives 0 installments due in 45 days, and 20 days gives 0
    ''' installments due in 20 days.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0

        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            ' For 90 days this is 3 and passes the whole-number test below. For 75 days it is 2.5,
            ' so the sale falls back to a single due date after 75 days.
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        ' A NumericUpDown rejects a value outside its Minimum and Maximum with an exception, so
        ' the count must fit the control's range.
        NumericUpDown1.Value = cantidadcuotas
        ' The first due date is the sale date in TextBox5 plus frecuencia days. TextBox5 must hold
        ' text that CDate can read as a date.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    ''' <summary>
    ''' Asks to abandon the voucher being entered, with No preselected. On Yes it zeroes the sale's
    ''' discount, and clears the pending authorization when the due-date or limit flag is 1. It then
    ''' resets the form and returns to the last stored sale.
    ''' </summary>
    Private Sub Cancelar()
        Dim frm As New frmMensaje
        With frm
            .lblMensaje.Text = "¿Realmente desea Cancelar la carga de este Comprobante?"
            .cmdNo.Select()
            Call .ShowDialog()
        End With
        If frm.DialogResult = DialogResult.Yes Then
            ' Sends 0 for both discount values so the discount stored for this voucher is reset. A
            ' failure is only reported, and the cancel still goes on.
            If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) = False Then
                Call Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, TextBox17.Tag, UsuCodigo) = False Then
                    Call Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            detVentas.Clear()
            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            ' Setting CargarDatos before Ultimo makes VerificarDatos fetch the sale list again, so
            ' Ultimo lands on the real last sale.
            CargarDatos = True
            Call Ultimo()
            cmdNuevo.Focus()
            btnEnviar.Visible = False
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Only users with UsuNivel 1 may delete. The checks run in order and the first one that
    ''' matches blocks the deletion with its message. These are: approval by the SET, applied
    ''' collections, an accounting entry, entry in Caja, a sales-book entry, and an already annulled
    ''' state.
    ''' </summary>
    Private Sub Eliminar()

        If UsuNivel = 1 Then
            Dim estadoset As String

            ' ISNULL(MAX(...),'') returns an empty string when the sale has no VENTASDE row, so
            ' ToUpper always has a value to work on.
            estadoset = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ESTADOSET),'') FROM VENTASDE WHERE CODVENTA = " & CLng(Val(TextBox1.Text.Trim))).ToUpper
            If estadoset.ToUpper = "APROBADO" Then
                Mensaje("Esta venta YA ESTA APROBADA EN LA SET, NO SE PUEDE ELIMINAR")
                Exit Sub
            End If

            ' Maximo returns a value above 0 when at least one row in the table refers to this
            ' sale code.
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Call Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")

            ElseIf sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Call Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")

            ElseIf sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Call Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")

            ElseIf sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                Call Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")

            ElseIf sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
                Call Mensaje("Esta venta ya está anulada")

            Else
                Dim frm As New frmMensaje
                With frm
                    .lblMensaje.Text = "Desea eliminar el Comprobante"
                    Call .ShowDialog()
                End With
                If frm.DialogResult = DialogResult.Yes Then

                    ' Passes the sale code, branch, detail and collection tables, user, company,
                    ' currency, exchange rates, voucher number, voucher type, date, a further
                    ' amount and the customer code to the delete routine. True means it succeeded.
                    If sentVentas.eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza, UsuCodigo, EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, TextBox5.Text, TxtMoneda12.TxtMonedaBase, TextBox2.Tag) = True Then
                        Call Mensaje("Registro eliminado correctamente")

                        limpiar()

                        ' Forces VerificarDatos to fetch the sale list again, so the deleted sale
                        ' is no longer in dsRecorrer.
                        CargarDatos = True
                        Call VerificarDatos()
                        limpiarDetalle()
                    Else
                        Call Mensaje("El registro no se ha eliminado")
                    End If
                End If
                frm.Dispose()
            End If
        Else
            ' Users of any other level only get this message, and the method leaves before focus
            ' moves to cmdNuevo.
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method refreshes the list when needed, changes the position, and then
    ''' reloads the form from the new current row.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0

        Call VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position = 0
        Call AsignarDataBinds(dsRecorrer)
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0

        Call VerificarDatos()
        ' The binding manager's Position setter keeps the value within 0 and Count - 1. Next on
        ' the last row, or Previous on the first, therefore stays on the same sale.
        BindingContext(dsRecorrer, "Table").Position += 1
        Call AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0

        Call VerificarDatos()
        BindingContext(dsRecorrer, "Table").Position -= 1
        Call AsignarDataBinds(dsRecorrer)
    End Sub


    Public Sub Ultimo()
        EstadoDetalle = 0

        Call VerificarDatos()
        ' Count - 1 is the index of the last row of the list fetched by VerificarDatos.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1
        Call AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Fetches the company's sale codes for tipoprecio with the "N" argument only while CargarDatos
    ''' is set, then clears the flag. Calls in between reuse the same dsRecorrer.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dsRecorrer.Clear()
            ' dsRecorrer is replaced by a new DataSet, so BindingContext starts a fresh binding
            ' manager for it at position 0.
            dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            ' Loads the form from row 0 of the new list. The navigation method then moves the
            ' position and calls AsignarDataBinds again for the target row.
            Call AsignarDataBinds(dsRecorrer)
            CargarDatos = False
            ' dtcodigo keeps a reference to the refreshed code table.
            dtcodigo = dsRecorrer.Tables("table")

        End If
    End Sub


    ''' <summary>
    ''' Loads the sale at the current position of dslocal into the form. Controls are bound to
    ''' dsMoverVentas only long enough to take their values. The bindings are then removed, so later
    ''' edits do not write back into the datasets.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As System.Data.DataSet)

        ' Old bindings must go first. Adding a second binding to the same control property raises
        ' an ArgumentException.
        LimpiarDatabinds()

        LimpiarDatabindsMoneda()

        ' TextBox1 takes the codventa of dslocal's current row. The next lines read that text to
        ' fetch the full sale.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' dsMoverVentas holds the one sale fetched by code for the company. All the bindings below
        ' read from its "Table".
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)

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
        Call DecimalMoneda()
        Call DecimalCotizacion()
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
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))

        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))


        ' Captures the shipping address while TextBox18 still shows the bound value.
        DIRENVIO = (TextBox18.Text.Trim)

        ' This reads the first row of the fetched sale. An empty result leaves RemiAso empty.
        If dsMoverVentas.Tables("Table").Rows.Count > 0 Then
            RemiAso = dsMoverVentas.Tables("Table").Rows(0)("NUMREMISION").ToString
        Else
            RemiAso = ""
        End If

        ' A sale with a linked remission shows its number and date. Otherwise the label is
        ' cleared.
        If RemiAso.Length <> 0 Then
            lblDatosRemision.Text = "Remisón Asociada Nº " & RemiAso & " en fecha " & dsMoverVentas.Tables("Table").Rows(0)("FECHAREMISION").ToString

        Else
            RemiAso = ""
            lblDatosRemision.Text = ""
        End If

        ' Removing the bindings leaves each control with the value it last showed, as plain text.
        LimpiarDatabinds()

        LimpiarDatabindsMoneda()
        ' TextoSQL is called on each amount box with its current text, including TxtMoneda9 and
        ' TxtMoneda12, which are not bound above and keep whatever text they had.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        Call CargarDetalle()

        ' cuentacuota is reset before CargaFacturaCobrar. A count above 0 afterwards selects
        ' RadioButton2; otherwise RadioButton1 is selected.
        cuentacuota = 0
        Call CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        End If
        ' Payment form, cheque, card and credit note data are loaded after the detail and
        ' installments. CalcularVuelto then runs on the loaded sale.
        Call CargarFormaCobro()
        Call CargarCheque()
        Call CargarTarjeta()
        Call CargarNotaCredito()
        CalcularVuelto()

        TextBox3.Enabled = False
        IvaPredeterminado()
        Call saldocliente()
        ' The send button stays hidden unless every check below passes.
        btnEnviar.Visible = False
        ' Counts voucher types of this company with the sale's code in TextBox3.Tag that have both
        ' VENTAS and REMISION equal to 1. A count of at least 1 goes on to the SET check.
        Dim existeAC As Integer = sentFuncion.ExecuteScalar("SELECT COUNT(TC.CODCOMPROBANTE) FROM TIPOCOMPROBANTE TC WHERE TC.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.CODCOMPROBANTE= " & TextBox3.Tag & "  AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.REMISION,0) = 1 ")
        If Not existeAC < 1 Then

            Dim estadoset As String
            ' The SET status comes from the code in TextBox1. "APROBADO" keeps the button hidden.
            estadoset = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ESTADOSET),'') FROM VENTASDE WHERE CODVENTA = " & CLng(Val(TextBox1.Text.Trim))).ToUpper
            If estadoset.ToUpper = "APROBADO" Then
                btnEnviar.Visible = False
            Else
                ModuloCodigo = "ENVIAR COMPROBANTE A LA SET"
                ' Entrar_OpciondeMenu returning 0 for the user, module, company and system means
                ' no access to the send option.
                If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    btnEnviar.Visible = False
                Else
                    btnEnviar.Visible = True
                End If
            End If

        End If


    End Sub
    ''' <summary>
    ''' Loads a sale chosen by code into the form the same way as AsignarDataBinds, but takes the
    ''' code from parametro_busqueda. TextBox1 is not bound or changed here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)


        LimpiarDatabinds()

        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' parametro_busqueda is already a Long, so Val turns its text back into the same number
        ' for the lookup.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)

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
        Call DecimalMoneda()
        Call DecimalCotizacion()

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
        TxtMoneda17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.PORCENTAJEDESCUENTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))

        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))


        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))


        DIRENVIO = TextBox18.Text.Trim

        ' Reads the first row directly, so the code passed must match a sale stored for the
        ' company.
        RemiAso = dsMoverVentas.Tables("Table").Rows(0)("NUMREMISION").ToString

        If RemiAso.Length <> 0 Then
            lblDatosRemision.Text = "Remisón Asociada Nº " & RemiAso & " en fecha " & dsMoverVentas.Tables("Table").Rows(0)("FECHAREMISION").ToString

        Else
            RemiAso = ""
            lblDatosRemision.Text = ""
        End If

        ' As in AsignarDataBinds, the bindings are dropped after the copy, so the controls keep
        ' their values as plain text.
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
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        Call CargarDetalle()

        ' The installment count decides which radio button is selected, in the same way as in
        ' AsignarDataBinds.
        cuentacuota = 0
        Call CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        End If
        Call CargarFormaCobro()
        Call CargarCheque()
        Call CargarTarjeta()
        Call CargarNotaCredito()
        CalcularVuelto()

        TextBox3.Enabled = False
        IvaPredeterminado()
        Call saldocliente()
        btnEnviar.Visible = False
        ' The send button is offered only for voucher types marked for both VENTAS and REMISION in
        ' this company.
        Dim existeAC As Integer = sentFuncion.ExecuteScalar("SELECT COUNT(TC.CODCOMPROBANTE) FROM TIPOCOMPROBANTE TC WHERE TC.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.CODCOMPROBANTE= " & TextBox3.Tag & "  AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.REMISION,0) = 1 ")
        If Not existeAC < 1 Then

            Dim estadoset As String
            ' This reads the code from parametro_busqueda, the sale just loaded.
            estadoset = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ESTADOSET),'') FROM VENTASDE WHERE CODVENTA = " & parametro_busqueda).ToUpper
            If estadoset.ToUpper = "APROBADO" Then
                btnEnviar.Visible = False
            Else
                ModuloCodigo = "ENVIAR COMPROBANTE A LA SET"
                ' A user without the "ENVIAR COMPROBANTE A LA SET" menu option does not see the
                ' button, even for a sale the SET has not approved.
                If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    btnEnviar.Visible = False
                Else
                    btnEnviar.Visible = True
                End If
            End If

        End If

    End Sub

End Class
End Namespace
