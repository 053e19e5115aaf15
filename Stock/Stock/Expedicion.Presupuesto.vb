' Event handlers for the expedition form. Two amount boxes recompute the quantity box by dividing
' by the unit price, only while saving is possible. Keyboard handlers move focus on Enter and the
' arrow keys. A lookup over budget records stores the chosen key. A ticket check rejects numbers
' already recorded for the entered client at branch '001', and two check boxes exclude each other.
Imports System.data.SqlClient
Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        ' Recalculation runs only while the save button is enabled and its caption is "&Grabar" or
        ' "&GrabarMod.", so captions of other modes leave the quantity untouched.
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                ' Val reads only leading digits, so IsNumeric is also required before the text is
                ' converted to Decimal below.
                If Val(TxtMoneda5.Text) > 0 AndAlso IsNumeric(TxtMoneda5.Text) Then
                    '\\CALCULAR TOTAL
                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    ' Empty boxes are set to 0 so the implicit Decimal conversions below do not
                    ' fail on empty text.
                    If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                    Dim CantidadBase As Decimal = TxtMoneda3.Text
                    ' Val only reads leading digits, so the check above also requires the whole
                    ' text to be numeric before this conversion.
                    Dim TotalCombustible As Decimal = TxtMoneda5.Text
                    Dim PrecioCombustible As Decimal = TxtMoneda4.Text
                    ' A zero unit price skips the division and leaves the quantity as it was.
                    If TxtMoneda5.Text.Length > 0 AndAlso PrecioCombustible <> 0 Then
                        ' Quantity is amount divided by price, rounded to canDecimalesCant places;
                        ' for example 150000 / 7500 gives 20.
                        Dim PrecioCalculado As Decimal = Math.Round(Decimal.Divide(TotalCombustible, PrecioCombustible), canDecimalesCant)
                        TxtMoneda3.Text = PrecioCalculado
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same calculation as TxtMoneda5_Validated, also writing TxtMoneda3, so whichever amount box
    ''' was validated last decides the quantity.
    ''' </summary>
    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If Val(TxtMoneda6.Text) > 0 AndAlso IsNumeric(TxtMoneda6.Text) Then
                    '\\CALCULAR TOTAL
                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                    Dim CantidadBase As Decimal = TxtMoneda3.Text
                    Dim TotalCombustible As Decimal = TxtMoneda6.Text
                    Dim PrecioCombustible As Decimal = TxtMoneda4.Text
                    If TxtMoneda6.Text.Length > 0 AndAlso PrecioCombustible <> 0 Then
                        Dim PrecioCalculado As Decimal = Math.Round(Decimal.Divide(TotalCombustible, PrecioCombustible), canDecimalesCant)
                        TxtMoneda3.Text = PrecioCalculado
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        ' Asc gives the character code; 13 is Enter.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            ' Enter writes "linea" into txtFocus before moving focus to it.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        ' A null character (code 0) is marked handled so it does not reach the box.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        BuscarPresupuesto()
    End Sub

    Sub BuscarPresupuesto()
        ' Opens the lookup over PRESUPUESTOVENTAS joined to voucher types and clients, keyed by
        ' V.CODPRESUPUESTO, with the date shown in SQL Server style 103 (dd/mm/yyyy).
        Call MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE ", "CONVERT(VARCHAR(10), V.FECHAPRESUPUESTO, 103)", "V.CODPRESUPUESTO", "V.NUMPRESUPUESTO", "Buscar Suministros pendientes de registro", "V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Expendedor/Pico", "RTRIM(C.APELLIDO)", "Fecha/Hora", "ISNULL(C.RUC,'')", "Importe Suministrado", "ISNULL(C.NUMCEDULA,'')", "Cantidad Suministrada", "")
        ' A zero key means nothing was chosen, so codventaBase keeps its previous value.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.codventaBase = CLng(MdBuscador.Campo_clave_tablas)
            CargarDetallebasePresupuesto()
        End If
    End Sub

    Sub CargarDetallebasePresupuesto()


    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub GroupBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox4.Click
        VerificaContadoCredito()
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            ' Up arrow moves to TextBox18 and down arrow to TextBox17; other keys pass through.
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter moves focus to TextBox9.
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        '//VALIDAR NUMERO DE RECIBO
        If Principal.funcion.Validar_Tabla_Sin_Empresa("E.NROTICKET", "EXPEDICION E INNER JOIN CLIENTES CL ON CL.CODCLIENTE = E.CODCLIENTE INNER JOIN SUCURSAL S ON E.CODSUCURSAL = S.CODSUCURSAL ", "CL.NUMCLIENTE = '" & TextBox2.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL = '001'AND E.NROTICKET", TextBox5.Text.Trim.Replace("'", "''")) <> "0" Then
            Principal.Mensaje("Este vale ya ha sido ingresado!", WinPopup1)
            ' The duplicate number is cleared and focus returned, so the user must enter another
            ' ticket before moving on.
            TextBox5.Text = ""
            TextBox5.Focus()
        End If
    End Sub

    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        ' Checking CheckBox3 clears CheckBox4; unchecking it leaves CheckBox4 as it is.
        If CheckBox3.Checked Then
            CheckBox4.Checked = False
        End If
    End Sub

    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        ' Mirror of CheckBox3_Click, so at most one of the two boxes is checked after a click.
        If CheckBox4.Checked Then
            CheckBox3.Checked = False
        End If
    End Sub

End Class
End Namespace
