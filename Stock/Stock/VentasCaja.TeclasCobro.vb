' Handles keys, validation and clicks for the payment panel of a cash-sales form, plus the send,
' mail and print actions for the saved sale. The cheque fields (TextBox27, 30, 26, 28, 31) and the
' card fields (TextBox33, 32) share one pattern: KeyPress filters characters, Enter moves focus
' on, '*' opens a lookup and the arrow keys move within the group. Clicking a payment row in
' dgFormaCobro loads it into the edit boxes and into shared state (lineaCobro, codForCobro, the
' rates, importeIngresado) and sets modify flags, which Panel3_VisibleChanged clears when the
' panel hides. The send, mail and print handlers all need the sale saved first (TextBox1 filled),
' and they read flags from TIPOCOMPROBANTE to choose their path.
Imports System.Data.SqlClient
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down move focus around the cheque fields as a ring, 31, 27, 30, 26, 28 and back to
    ''' 31, which the KeyDown handlers below complete.
    ''' </summary>
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown

        If e.KeyCode = Keys.Up Then
            TextBox31.Focus()
        Else
            If e.KeyCode = Keys.Down Then
                TextBox30.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' InStr returns 0 for a character missing from StringCadena, so that key is zeroed and
        ' swallowed below. Enter and Backspace therefore work only if StringCadena contains them;
        ' an allowed Enter (13) moves on to TextBox30.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()

            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        ' Checks the cheque-state code against ESTADOCHEQUE for this company through the shared
        ' routine, which is given the text box and Label63; Mensaje shows the text it returns.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label63, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", EmpCodigo))

    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox27.Focus()
        Else
            If e.KeyCode = Keys.Down Then
                TextBox26.Focus()

            End If
        End If
    End Sub


    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Same whitelist rule as TextBox27; Enter moves on to TextBox26.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox26.Focus()

            End If

            ' '*' (42) opens a search over ESTADOCHEQUE, which leaves its result in the
            ' Campo_*_tablas fields. A key of "0" means nothing was picked, so the box keeps its
            ' value; otherwise Tag takes the key through Val, Text takes the number and Label63
            ' takes the description.
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("ESTADOCHEQUE", "DESESTADO", "CODESTADO", "NUMESTADO", "Buscar Estado Cheque")

                If Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(Campo_clave_tablas)
                    TextBox30.Text = Campo_numero_tablas
                    Label63.Text = Campo_descripcion_tablas

                End If
                ' Handled is set even when nothing was picked, so the asterisk never lands in the
                ' box.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox30.Focus()
        Else
            If e.KeyCode = Keys.Down Then
                TextBox28.Focus()

            End If
        End If
    End Sub


    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Same whitelist rule; Enter moves on to the date field TextBox28.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox28.Focus()

            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        ' Runs only while cmdSalirFormaCobro is enabled. An empty date passes, while text that
        ' IsDate can't parse is reported and cleared, so a bad date never stays in the field.
        If cmdSalirFormaCobro.Enabled Then
            If TextBox28.Text.Trim <> "" Then
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensaje("La fecha esta mal escrita")
                    TextBox28.Text = ""
                Else
                End If
            End If
        End If
    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox26.Focus()
        Else
            If e.KeyCode = Keys.Down Then
                TextBox31.Focus()

            End If
        End If
    End Sub


    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Only digits, '/', '*', Backspace (8), Enter (13) and space may be typed here; any other
        ' key is zeroed and swallowed below.
        Dim authorized_chars As String = "0123456789/*" & Chr(8) & Chr(13) & " "

        If InStr(authorized_chars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter ends cheque entry: it switches to TabPage2 and puts focus on
            ' cmdAceptaFormaCobro.
            If KeyAscii = 13 Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()

            End If
            ' '*' fills in a date 30 days from the current moment, written in the current
            ' culture's short date format, and is not itself typed.
            If KeyAscii = 42 Then
                TextBox28.Text = Now.AddDays(30).ToShortDateString

                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        ' Same shared check as for the cheque state, here against TIPOTARJETA, with Label68 taking
        ' the description.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox33, Label68, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", EmpCodigo))

    End Sub

    Private Sub TextBox33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox33.KeyDown
        ' The two card fields only swap with each other: Up and Down both go to the other box.
        If e.KeyCode = Keys.Up Then
            TextBox32.Focus()
        Else
            If e.KeyCode = Keys.Down Then
                TextBox32.Focus()

            End If
        End If
    End Sub


    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox32.Focus()

            End If

            ' '*' runs the card-type lookup. A returned key of "0" leaves the box unchanged;
            ' otherwise Tag, Text and Label68 take the chosen row's key, number and description.
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo Tarjeta")

                If Campo_clave_tablas <> "0" Then
                    TextBox33.Tag = Val(Campo_clave_tablas)
                    TextBox33.Text = Campo_numero_tablas
                    Label68.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox33.Focus()
        Else
            If e.KeyCode = Keys.Down Then
                TextBox33.Focus()

            End If
        End If
    End Sub

    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' No character filter applies here; Enter jumps to TabPage2 and the accept button, as the
        ' date field does.
        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox34_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox34.Validated
    End Sub

    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Same Enter behaviour as TextBox32, with no character filter.
        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        ' importeTotal follows this box. Numeric text is read with CDec and mirrored on Label43
        ' and Label74; anything else, an empty box included, resets it to 0 and shows "0".
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = CDec(TxtMoneda12.Text)
            Label43.Text = TxtMoneda12.Text
            Label74.Text = TxtMoneda12.Text
        Else
            importeTotal = 0
            Label43.Text = "0"
            Label74.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda36_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda36.TextChanged
        If IsNumeric(TxtMoneda36.Text) Then
            Label61.Text = TxtMoneda36.Text
        Else
            Label61.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda37.TextChanged
        If IsNumeric(TxtMoneda37.Text) Then
            ' TxtMoneda38_TextChanged also writes Label42, so it shows whichever of the two boxes
            ' changed last.
            Label42.Text = TxtMoneda37.Text
        Else
            Label42.Text = "0"
        End If
    End Sub
    Private Sub Panel3_VisibleChanged(sender As Object, e As EventArgs) Handles Panel3.VisibleChanged

        ' Hiding the panel clears the payment, cheque and card inputs and drops all four modify
        ' flags, so the next opening starts with no row in edit. Showing it raises the panel and
        ' WinPopup1 and returns to the first tab.
        If Not Panel3.Visible Then
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            ModificarNotaCredito = False
        Else
            Panel3.BringToFront()
            WinPopup1.BringToFront()
            TabControl1.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Loads the clicked payment row into the edit controls and puts it in edit mode, taking the
    ''' row's amount out of importeIngresado while it is edited.
    ''' </summary>
    Private Sub dgFormaCobro_MouseUp(sender As Object, e As MouseEventArgs) Handles dgFormaCobro.MouseUp

        Dim i As Integer
        Try
            ' While a row is already in edit, a click selects that same row again and stops, so
            ' the row being edited stays the selected one.
            If modificarFormaCobro Then
                dgFormaCobro.Select(lineaCobro)
                Exit Sub
            End If
            Dim dg As DataGrid
            dg = CType(sender, DataGrid)

            'sabremos si lo que se hizo click es una celda
            Dim Hit As DataGrid.HitTestInfo
            Hit = dg.HitTest(e.X, e.Y)
            ' The previous lineaCobro is kept in i so the Catch can put it back if reading the
            ' clicked row from dtFormaCobro fails.
            i = lineaCobro

            'Guardar los datos de la linea seleccionada a los botones de ediciones
            lineaCobro = Hit.Row
            dgFormaCobro.Select(Hit.Row)
            modificarFormaCobro = True

            TextBox23.Tag = dtFormaCobro.Rows(lineaCobro)("CodForCobro")
            TextBox23.Text = dtFormaCobro.Rows(lineaCobro)("FormaCobro")
            Label58.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, EmpCodigo)
            TextBox24.Tag = dtFormaCobro.Rows(lineaCobro)("CodMoneda")
            TextBox24.Text = dtFormaCobro.Rows(lineaCobro)("Moneda")
            Label55.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)
            TxtMoneda35.TextoSQL(CDec(dtFormaCobro.Rows(lineaCobro)("Cotizacion1")))
            TxtMoneda34.TextoSQL(CDec(dtFormaCobro.Rows(lineaCobro)("Cotizacion2")))
            TxtMoneda33.TextoSQL(CDec(dtFormaCobro.Rows(lineaCobro)("ImporteFormaCobro")))
            ' The shared fields mirror the loaded row; CLng on the Tags means the row's codes must
            ' be numeric.
            codForCobro = CLng(TextBox23.Tag)
            FormaCobro = TextBox23.Text.Trim
            codmoneda = CLng(TextBox24.Tag)
            Moneda = TextBox24.Text.Trim
            cotizacion1.TextoSQL(CDec(TxtMoneda35.Text))
            cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
            ' DecimalMonedaCobro runs after codmoneda and both rates are set, and before the
            ' amount is written to importeFormaCobro.
            DecimalMonedaCobro()
            importeFormaCobro.TextoSQL(CDec(TxtMoneda33.Text))
            ' Removes this row's amount, multiplied by cotizacion1 and divided by TxtMoneda1, from
            ' importeIngresado, rounded to canDecimalesRedondeo places. For example, amount 50,
            ' cotizacion1 7000, TxtMoneda1 1 and 0 decimals takes 350000 off. CalcularVuelto then
            ' works from the reduced total, which TxtMoneda38 shows.
            importeIngresado -= Math.Round(((CDec(importeFormaCobro.Text) * CDec(cotizacion1.Text)) / CDec(TxtMoneda1.Text)), canDecimalesRedondeo)
            CalcularVuelto()
            TxtMoneda38.TextoSQL(importeIngresado)
            ' The untrimmed payment code picks the detail to reload: "CHE" cheque, "TAR" card,
            ' "NC" credit note, each also setting its own modify flag. Any other code loads no
            ' detail.
            Select Case Me.TextBox23.Text
                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    ModificarNotaCredito = True
            End Select

            cmdEliminaFormaCobro.Enabled = True


        Catch ex As Exception
            ' On any failure the earlier line index comes back and edit mode is dropped; the full
            ' exception text is shown.
            lineaCobro = i
            modificarFormaCobro = False
            MsgBox(ex.ToString)
        Finally
            ' Focus returns to the payment-code box whether loading worked or not.
            TextBox23.Focus()
        End Try

    End Sub
    Private Sub dgCheque_MouseUp(sender As Object, e As MouseEventArgs) Handles dgCheque.MouseUp

        ' Either branch ends with focus on TextBox31.
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception
            Finally
                TextBox31.Focus()
            End Try
        Else
            TextBox31.Focus()
        End If
    End Sub
    Private Sub dgTarjeta_MouseUp(sender As Object, e As MouseEventArgs) Handles dgTarjeta.MouseUp

        ' Either branch ends with focus on TextBox33.
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception
            Finally
                TextBox33.Focus()
            End Try
        Else
            TextBox33.Focus()
        End If

    End Sub
    Private Sub dgNotaCredito_MouseUp(sender As Object, e As MouseEventArgs) Handles dgNotaCredito.MouseUp

        ' Either branch ends with focus on TextBox34.
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception
            Finally
                TextBox34.Focus()
            End Try
        Else
            TextBox34.Focus()
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The grids refresh on a tab change only while the payment panel is shown; opening the
        ' panel sets SelectedIndex to 0, which can trigger this.
        If Not Panel3.Visible Then
            Exit Sub
        End If
        MostrarDataGridCaja()
    End Sub

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click

        Dim bandera As Integer
        Dim Ip As String
        ' Sending needs a saved sale; this stops only when TextBox1 is empty and its Tag is
        ' Nothing.
        If (TextBox1.Text = "" And TextBox1.Tag Is Nothing) Then
            Mensaje("No es posible realizar el envío, por favor grabe la venta")
            Exit Sub
        End If

        ' Characters 4 to 6 of the trimmed number in TextBox4 must equal IpMaquina; the number
        ' needs at least six characters or Substring throws.
        Ip = TextBox4.Text.Trim.Substring(3, 3)

        If Ip <> IpMaquina Then
            Mensaje("Verifique su IP, ya que no coincide con la secuencia actual")
            Exit Sub
        End If

        ' The voucher type qualifies only if its row for this company has VENTAS and REMISION both
        ' 1, with NULL counted as 0; when none matches, the click does nothing more.
        Dim ExisteTipoComprabanteSet As Integer = sentFuncion.ExecuteScalar("SELECT COUNT(TC.CODCOMPROBANTE) FROM TIPOCOMPROBANTE TC WHERE TC.CODEMPRESA = " & EmpCodigo & " AND TC.CODCOMPROBANTE= " & TextBox3.Tag & "  AND ISNULL(TC.VENTAS,0) = 1 AND ISNULL(TC.REMISION,0) = 1")

        If ExisteTipoComprabanteSet < 1 Then
        Else

            ' MAX returns '' when VENTASDE has no row for the sale, so a sale never sent passes;
            ' APROBADO in any casing stops the send.
            Dim EstadoANT As String = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(ESTADOSET),'') FROM VENTASDE WHERE CODVENTA = " & CLng(TextBox1.Text.Trim))

            If EstadoANT.ToUpper = "APROBADO" Then
                Mensaje("Esta venta YA ESTA APROBADA EN LA SET")
                Exit Sub
            End If

            ' bandera is an Integer, and the comparison with True holds when the conversion
            ' reports success; otherwise the retry message is shown.
            bandera = ConvertirEnSecuenciaElectronica()
            If bandera = True Then

                AsignarDataBindsBuscar(CLng(TextBox1.Text.Trim))
                ' After the sale is reloaded, Validar_Tabla looks up this NUMVENTA in VENTAS for
                ' the company and the current NroTimbrado. A result of 0 lets the send go ahead;
                ' any other value is reported as the number already existing.
                bandera = Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text.Trim, EmpCodigo & " AND NROTIMBRADO = '" & NroTimbrado & "'  ")
                If bandera = 0 Then
                    Mensaje("Iniciando envio de Comprobante Nº " & TextBox4.Text.Trim & "")
                    ' TextBox17.Tag is passed through CShort, so it must fit the Short range.
                    EnviarComprobanteElectronico(CLng(TextBox1.Text.Trim), CShort(TextBox17.Tag))
                Else
                    Mensaje("No es posible realizar el envío, Nº " & TextBox4.Text.Trim & " ya existe,consulte con el administrador")
                End If
            Else

                Mensaje("No es posible realizar el envío, por favor intente de nuevo")
            End If

        End If


    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub TxtMoneda38_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtMoneda38.TextChanged
        ' Mirrors on Label42, showing "0" when the text is not numeric.
        If IsNumeric(TxtMoneda38.Text) Then
            Label42.Text = TxtMoneda38.Text
        Else
            Label42.Text = "0"
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Try
            Dim estadoSET As String = sentFuncion.Descripcion_Tabla("ESTADOSET", "VENTASDE", "CODVENTA = " & CLng(TextBox1.Text) & "-----------", 1, EmpCodigo)

            If estadoSET.ToLower = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                Me.cmdEnviarMail.Enabled = False
                Dim cdc As String
                If sentFuncion.Validar_Tabla("ISNULL(NDEBITO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = 1 Then
                    Dim NDEBdao As FacturacionElectronica.NotaDebitoDE

                    NDEBdao = New FacturacionElectronica.NotaDebitoDE(EmpCodigo)

                    cdc = sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(TextBox1.Text) & "-----------", 1, EmpCodigo)
                    NDEBdao.DocumentoAprobado(cdc)
                Else
                    Dim DeDAO As FacturacionElectronica.VentaDE
                    DeDAO = New FacturacionElectronica.VentaDE(EmpCodigo)
                    cdc = sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(TextBox1.Text) & "-----------", 1, EmpCodigo)
                    DeDAO.DocumentoAprobado(cdc)
                End If
                Me.cmdEnviarMail.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estado APROBADO, intente enviarlo una vez que este aprobado")
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        If TextBox1.Text <> "" Then
            Dim DatosParaVisualizar As FacturacionElectronica.DatosComprobanteDE
            ' Opens the electronic-document detail dialog for the sale in TextBox1, read with Val,
            ' and disposes it once it closes; nothing happens while TextBox1 is empty.
            DatosParaVisualizar = New FacturacionElectronica.DatosComprobanteDE(Val(Me.TextBox1.Text), VentaDE.getDatosTabla, Principal.UsuCodigo, EmpCodigo, NumSistemas)

            DatosParaVisualizar.ShowDialog()
            DatosParaVisualizar.Dispose()
        End If
    End Sub


    Private Sub Label77_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub cmdEnviarMail_Click(sender As Object, e As EventArgs) Handles cmdEnviarMail.Click
        Try
            ' Mail goes out only when ESTADOSET for the sale reads "aprobado" in any casing. CLng
            ' on an empty TextBox1 throws and lands in the Catch.
            Dim estadoSET As String = sentFuncion.Descripcion_Tabla("ESTADOSET", "VENTASDE", "CODVENTA = " & CLng(TextBox1.Text) & "-----------", 1, EmpCodigo)

            If estadoSET.ToLower = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                ' The button stays disabled while DocumentoAprobado runs, and it is enabled again
                ' on both success and failure.
                Me.cmdEnviarMail.Enabled = False
                Dim cdc As String
                ' A voucher type flagged NDEBITO = 1 goes through NotaDebitoDE and every other
                ' type through VentaDE; both get the sale's CDC read from VENTASDE.
                If sentFuncion.Validar_Tabla("ISNULL(NDEBITO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = 1 Then
                    Dim NDEBdao As FacturacionElectronica.NotaDebitoDE

                    NDEBdao = New FacturacionElectronica.NotaDebitoDE(EmpCodigo)

                    cdc = sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(TextBox1.Text) & "-----------", 1, EmpCodigo)
                    NDEBdao.DocumentoAprobado(cdc)
                Else
                    Dim DeDAO As FacturacionElectronica.VentaDE
                    DeDAO = New FacturacionElectronica.VentaDE(EmpCodigo)
                    cdc = sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(TextBox1.Text) & "-----------", 1, EmpCodigo)
                    DeDAO.DocumentoAprobado(cdc)
                End If
                Me.cmdEnviarMail.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estado APROBADO, intente enviarlo una vez que este aprobado")
            End If

        Catch ex As Exception
            Me.cmdEnviarMail.Enabled = True
            Mensaje(ex.Message)
        End Try
    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub PictureBox1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        ' Searching other sales requires a client in TextBox2 first; the same rule guards the
        ' budget search below.
        If TextBox2.Text.Length = 0 Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Return
        End If
        BuscarVenta()

    End Sub

    Private Sub PictureBox2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        If TextBox2.Text.Length = 0 Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Return
        End If
        BuscarPresupuesto()

    End Sub

    Private Sub cmdAutoimpresion_Click(sender As Object, e As EventArgs) Handles cmdAutoimpresion.Click
        ' Printing requires a saved voucher. The printer name comes from sentdetpc.Ultimo for this
        ' voucher type, machine IP, company and branch, and the last row read wins.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        nomImpresora = ""
        nombrereport = "impFacturaNuevoFormato2"

        Try
            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read

                    nomImpresora = dr("impresora")
                End While

            Catch ex As Exception

            Finally
                ' dr is a form-level reader; closing it in Finally keeps it from staying open
                ' after a read error.
                dr.Close()
            End Try

        Catch ex As Exception

        End Try
        ' Read errors are ignored, so printing still runs with nomImpresora as cleared above when
        ' no row was found.
        ImprimirAutoComprobante()

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        nomImpresora = ""
        nombrereport = "impFacturaNuevoFormato2"

        Try
            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read

                    nomImpresora = dr("impresora")
                End While

            Catch ex As Exception

            Finally
                dr.Close()
            End Try

        Catch ex As Exception

        End Try
        ' After the same printer lookup, the ELECTRONICO flag of the voucher type (NULL counts as
        ' 0) decides: 0 uses the self-print report, and any other value prints the electronic
        ' document for the sale code.
        Dim electronico As Integer = sentFuncion.Validar_Tabla("ISNULL(ELECTRONICO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        If (electronico = 0) Then

            ImprimirAutoComprobante()
        Else
            ImprimirComprobanteDE(CLng(TextBox1.Text))


        End If
    End Sub

End Class
End Namespace
