' Handles the installment grid and the payment panel of the sales edit form, along with arrow and
' Enter navigation, and validation of the voucher date, salesperson and next voucher number.
' Clicking a grid row stores its installment number in Linea_2 and loads that row of detCobranza
' into the edit fields. The Accept button compares the installment total in txtMoneda14 with the
' invoice total in txtMoneda12 before it closes Panel1. Nearly every handler checks
' cmdGrabar.Enabled to tell edit mode from view mode. TextBox13 and TextBox8 are mirrored by radio
' buttons and a checkbox, so changing either side updates the other.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' In view mode a click only moves focus to cmdModificar. Otherwise the hit-tested row is
    ''' selected and loaded. The empty Catch ignores any exception from the lookup or the load, so a
    ''' click that misses a row does nothing more.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdModificar.Focus()
            Exit Sub
        End If
        Try
            Dim grilla As DataGrid = sender
            Dim ht As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            ' The first column holds a 1-based installment number, and CargarLinea2 subtracts one
            ' from it, so installment 3 reads detCobranza.Rows(2).
            Linea_2 = CInt(DgCuotas.Item(ht.Row, 0)) ' ACA GUARDO EL VALOR DE LA CELDA DE LA PRIMER COLUMNA DEL CURSOR SELECCIONADO
            DgCuotas.Select(ht.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Needs Linea_2 to be between 1 and detCobranza.Rows.Count. Setting EstadoDetalle2 to 2 marks
    ''' the loaded installment as being modified rather than added.
    ''' </summary>
    Private Sub CargarLinea2()

        txtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        txtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")

        txtMoneda13.Focus()
        EstadoDetalle2 = 2 'MODIFICA
    End Sub
    ''' <summary>
    ''' Enter moves focus on to the amount field, which makes a chain txtMoneda16, then txtMoneda13,
    ''' then TextBox25. A NUL character is swallowed.
    ''' </summary>
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMoneda16.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            txtMoneda13.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves focus from the amount field to the due-date field TextBox25.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMoneda13.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox25.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Each click first resets CargarFormaPago to 3, and the total check may lower it to 2. In edit
    ''' mode Grabar is reached whether or not the totals matched, with CargarFormaPago left at 2 or
    ''' 3.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        If cmdGrabar.Enabled Then
            If detCobranza.Rows.Count = 0 Then
                ' With no installment rows the panel just hides, and the header inputs are not
                ' re-enabled here.
                Panel1.Visible = False
            Else
                Dim registros As Integer = detCobranza.Rows.Count
                Dim importes, importes2, total As Decimal
                ' The formatted texts are converted to Decimal implicitly. A total of 150000
                ' against an installment sum of 149999 shows the message and keeps the panel open.
                importes = txtMoneda14.Text
                importes2 = txtMoneda12.Text
                If importes <> importes2 Then
                    Mensajes("la suma de los importes no coinciden con el total de la factura")
                    CargarFormaPago = 2
                    NumericUpDown1.Focus()
                End If
                ' The payment panel closes only when CargarFormaPago is still 3, the value each
                ' click starts from.
                If CargarFormaPago = 3 Then
                    Panel1.Visible = False
                    HabilitarPaneles()
                    cmdGrabar.Focus()
                End If
            End If
            Grabar()
        Else
            ' In view mode the panel was only being looked at, so closing it re-enables the inputs
            ' and returns focus to cmdModificar.
            Panel1.Visible = False
            HabilitarPaneles()
            cmdModificar.Focus()
        End If
    End Sub


    ''' <summary>
    ''' When cmdGrabar reads "&amp;GrabarMod." the entered installments are discarded, and the grid
    ''' is unbound and its styles removed. View mode re-enables only Panel2. Edit mode re-enables
    ''' all header inputs and resets EstadoDetalle2 to 0.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        If cmdGrabar.Text = "&GrabarMod." Then
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
        If Not cmdGrabar.Enabled Then
            Panel2.Enabled = True
            cmdModificar.Focus()
        Else
            HabilitarPaneles()
            EstadoDetalle2 = 0
        End If
    End Sub


    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

    End Sub


    ''' <summary>
    ''' The Up/Down handlers move focus through a fixed order of header fields. Other keys pass
    ''' through untouched.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Only runs in edit mode. It checks the date in order: it must not be blank, it must parse,
    ''' the voucher stamp must not have expired by that date, and the date must lie inside the
    ''' allowed period. A blank date shows its message and then goes on to the parse check.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        If cmdGrabar.Enabled Then
            If Fecha1.FechaCadena = "" Then
                Mensajes("La fecha del comprobante no puede quedar en blanco")
                Fecha1.Focus()
            End If
            If IsDate(Fecha1.FechaCadena) Then
                ' Running the text through CDate normalises it to the standard date format, which
                ' the later CDate(Fecha1.Text) calls depend on.
                Fecha1.Text = CDate(Fecha1.FechaCadena)
            Else
                Fecha1.Text = ""
                Fecha1.Refresh()
                Mensajes("La fecha introducida no es válida")
            End If
            ' Val strips non-numeric text, so a Tag of "12" and a number of "345" build the filter
            ' "CODCOMPROBANTE = 12 AND 345 BETWEEN RANGO1 AND RANGO2 AND ACTIVO". A result of "0"
            ' is treated as no matching active range.
            validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & CStr(Val(TextBox3.Tag)) & " AND " & CStr(Val(TextBox4.Text)) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
            If validez <> "0" Then
                FechaValidez = CDate(validez)
                HOY = CDate(Fecha1.Text)
                ' The comparison is strict, so a validity date equal to the voucher date is still
                ' accepted.
                If FechaValidez < HOY Then
                    Mensajes("El timbrado del comprobante ya vencio")
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensajes("El comprobante no tiene fecha de validez")
                TextBox3.Focus()
                Exit Sub
            End If
            ' Both period bounds must be present. Both ends are inclusive, and a date outside them
            ' is replaced by today's date.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                FECHA_temp = CDate(Fecha1.Text)
                If FECHA_temp < FechaPeriodo1 Or FECHA_temp > FechaPeriodo2 Then
                    Mensajes("La Fecha no se encuentra dentro del periodo establecido")
                    Fecha1.Text = Now().ToShortDateString
                    Fecha1.Focus()
                Else
                End If
            Else
                Mensajes("No se cuenta con el periodo de validez de comprobantes")
                TextBox17.Focus()
            End If
        Else

        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub


    Private Sub TextBox39_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub


    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub


    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In edit mode the rate kept in the radio button's Tag is copied into the currency field, and
    ''' TextoText reformats it. In view mode checking the button leaves the rate unchanged.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    ''' <summary>
    ''' Validates the first due date. When the voucher date is set, a due date that parses and is
    ''' not earlier than the voucher date causes GeneraCuotas to rebuild the installment schedule.
    ''' An earlier date exits before that happens.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If Fecha1.FechaCadena <> "" Then
            If IsDate(TextBox22.Text) Then
                If CDate(TextBox22.Text) < CDate(Fecha1.FechaCadena) Then
                    Mensajes("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                End If
                If NumericUpDown1.Value < 0 Then
                    Mensajes("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                GeneraCuotas()
            Else
                Mensajes("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sums the Importe column into txtMoneda14, for example 50, 50 and 50 give 150. TextoSQL
    ''' applies its formatting, and then the sum is compared with the invoice total in txtMoneda12.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim Total As Decimal
        Dim Li As Integer
        Dim registros As Integer = detCobranza.Rows.Count
        Dim valores, importes, importes2 As Decimal
        For Li = 1 To registros
            valores = detCobranza.Rows(Li - 1).Item("Importe")
            Total = Total + valores
        Next
        txtMoneda14.Text = Total
        txtMoneda14.TextoSQL(txtMoneda14.Text)

        importes = txtMoneda14.Text
        importes2 = txtMoneda12.Text
        If importes <> importes2 Then
            Mensajes("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
            Exit Sub
        Else
        End If
    End Sub


    ''' <summary>
    ''' Gives the same sum without the comparison, formatted with TextoText instead of TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim Total As Decimal
        Dim Li As Integer
        Dim registros As Integer = detCobranza.Rows.Count
        For Li = 1 To registros
            Total = Total + detCobranza.Rows(Li - 1).Item("Importe")
        Next
        txtMoneda14.Text = Total
        txtMoneda14.TextoText(txtMoneda14.Text)
    End Sub


    ''' <summary>
    ''' Disables only Panel2. HabilitarPaneles turns it back on together with the header fields.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        TextBox17.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox6.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda17.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox18.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True

        TextBox35.Enabled = True
        TextBox35.Enabled = True
        TextBox36.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True

        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox2. The '*' key (42) opens the salesperson search, and a result
    ''' other than "0" fills the code into Tag, the number into Text and the description into
    ''' Label29.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox2.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' The phone number is read for whatever code TextBox7.Tag holds, so a cancelled search
            ' looks it up for the previous salesperson.
            NROCEL = funcion.Descripcion_Tabla("NROCELULAR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
            ' Marking the key handled keeps the '*' out of the text box.
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Checks the salesperson, then checks that the salesperson's branch matches the branch code in
    ''' TextBox17.Tag. In edit mode it then proposes the next voucher number from that salesperson's
    ''' RANGOVENDEDOR row for the selected voucher type.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox7, Me.Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
        Dim suc As Long = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
        If suc = TextBox17.Tag Then
            ' The product branch comes from the salesperson's record, and its number is shown in
            ' TextBox35.
            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSALPRODUCTO", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
            TextBox35.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)
            If cmdGrabar.Enabled And Not TextBox7.ReadOnly Then
                If Not TextBox7.Tag = 0 Then
                    Try
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo) Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        Sucursal = ""
                        Ip = ""
                        If TextBox4.Text = "" Then
                        Else
                            ' The proposed number is the last one used plus one, so ULTIMO 41
                            ' gives 42.
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            ' Vouchers of type RANGOTICKET use the bare number. Other types get a
                            ' branch, issue-point and sequence composite.
                            If TextBox3.Tag <> RANGOTICKET Then
                                Dim m As Long
                                Dim strSucursal As String
                                Dim IP2 As String
                                Dim Complen As String
                                strSucursal = TextBox17.Text
                                ' Branch and issue point are left-padded to 3 digits and the
                                ' sequence to 7. Branch "1", point "2" and number "42" give
                                ' "0010020000042".
                                If strSucursal.Trim.Length < 3 Then
                                    For m = 1 To 3 - strSucursal.Trim.Length
                                        strSucursal = "0" & strSucursal
                                    Next
                                End If
                                Me.Sucursal = strSucursal

                                IP2 = funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
                                If IP2.Trim.Length < 3 Then
                                    For m = 1 To 3 - IP2.Trim.Length
                                        IP2 = "0" & IP2
                                    Next
                                End If
                                Ip = IP2
                                Complen = TextBox4.Text.Trim

                                If Complen.Trim.Length < 7 Then
                                    For m = 1 To 7 - Complen.Trim.Length
                                        Complen = "0" & Complen
                                    Next
                                End If
                                Label61.Text = strSucursal & IP2 & Complen
                                NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
                                FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
                            Else
                                Label61.Text = TextBox4.Text
                            End If
                            ' A voucher number already present in VENTAS for this voucher type
                            ' only shows a message and refocuses, and the number stays in place.
                            If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                                Mensajes("Número de Comprobante ya Existe.!!!")
                                TextBox7.Focus()
                            End If
                            ' A number beyond the range's upper bound RANGO2 is cleared, so the
                            ' Finally block reports that no range is assigned.
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo) Then
                                TextBox4.Text = ""
                                Label61.Text = ""
                            End If
                        End If
                    Catch
                        ' Any exception during the lookups clears the salesperson, the number and
                        ' the printer name.
                        Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                        nomImpresora = ""
                        TextBox7.Tag = 0
                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox4.Text = ""
                    Finally
                        ' Runs after either success or the Catch. An empty number resets the
                        ' salesperson fields. Otherwise the number is kept in NumeroSugerido and
                        ' nomImpresora is checked against the installed printers.
                        If TextBox4.Text = "" Then
                            Mensajes("Este comprobante no tiene un rango de número asignado")
                            nomImpresora = ""
                            TextBox7.Tag = 0
                            TextBox7.Text = ""
                            Label29.Text = ""
                            TextBox4.Text = ""
                            TextBox7.Focus()
                        Else
                            NumeroSugerido = TextBox4.Text
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensajes("Esta maquina no tiene definida una impresora válida")
                            Else
                                ' Setting PrinterName and reading IsValid checks that the printer
                                ' exists. The PrintDocument is disposed straight after the check.
                                Dim objImpresora As New Drawing.Printing.PrintDocument
                                objImpresora.PrinterSettings.PrinterName = nomImpresora
                                If Not objImpresora.PrinterSettings.IsValid Then
                                    Mensajes("La impresora especificada no es válida")
                                    nomImpresora = ""
                                End If
                                objImpresora.Dispose()
                            End If
                        End If
                    End Try
                Else
                    ' With no salesperson code, neither a number nor a printer is kept.
                    nomImpresora = ""
                    TextBox4.Text = ""
                End If
            Else
            End If
        Else
            ' For a salesperson from another branch, focus goes to the voucher type if it is still
            ' empty, otherwise back to the salesperson field.
            Mensajes("EL vendedor no pertenece a esta sucursal")
            If TextBox3.Text = "" Then
                TextBox7.Text = ""
                TextBox3.Focus()
            Else
                TextBox7.Text = ""
                TextBox7.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on the checkbox moves focus straight to cmdGrabar.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            cmdGrabar.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub



    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other, and Estado follows as 1 or 0. CheckedChanged fires
    ''' only when the value actually changes, so the pair does not loop.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub


    ''' <summary>
    ''' Any value other than 1, including blank text, unchecks the box.
    ''' </summary>
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub


    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox2.Focus()
        End If
        If key = 0 Then e.Handled = True
    End Sub


    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' In edit mode, selecting RadioButton1 writes 0 to TextBox13 and enables cmdCobro. Clearing it
    ''' writes 1 and disables cmdCobro.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                cmdCobro.Enabled = False
            Else
                TextBox13.Text = 0
                cmdCobro.Enabled = True
            End If
        End If
    End Sub



    ''' <summary>
    ''' When RadioButton2 is cleared, the entered payment form is reset by LimpiaFormaPago as well.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                cmdCobro.Enabled = True
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                cmdCobro.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' TextBox13 drives the radio buttons. Any value other than 1 selects RadioButton1 and discards
    ''' every installment row and the grid binding, so switching sides loses the installments.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
    End Sub

End Class
End Namespace
