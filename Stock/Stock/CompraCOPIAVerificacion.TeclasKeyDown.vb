' Handles keyboard navigation and field validation for the purchase verification form. Most
' handlers react only to Up and Down, moving focus along fixed paths through the branch, supplier,
' voucher, date and amount fields, and leave every other key alone. The Validated handlers each
' pass cmdGrabar, the edited box and a description label to
' funcion.validacion_codigo_tabla_dependiente, then read codes back from the boxes' Tag values to
' fill dependent fields: cost centre, stamp number, withholding amounts and the next voucher
' number. TextBox3_Validated filters its voucher-number and printer queries on TextBox8.Tag, so
' those queries only match the intended branch once TextBox8 has been validated.
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up goes to the supplier box TextBox2 and Down to TextBox26, starting the TextBox24,
    ''' TextBox26, TextBox27 column below the supplier.
    ''' </summary>
    Private Sub TextBox24_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox2.Focus()

            Case Keys.Down

                Me.TextBox26.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Middle of that column: Up returns to TextBox24, Down continues to TextBox27.
    ''' </summary>
    Private Sub TextBox26_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox24.Focus()

            Case Keys.Down

                Me.TextBox27.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up leads to TextBox24, not TextBox27, so moving up from the voucher type lands on the stamp
    ''' box; Down goes to the voucher number box TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox24.Focus()

            Case Keys.Down

                Me.TextBox4.Focus()

        End Select
    End Sub


    ''' <summary>
    ''' Down leaves the text boxes for the Fecha1 date control, which continues on to TextBox7.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox3.Focus()

            Case Keys.Down

                Me.Fecha1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Carries the path from TextBox7 into the amount boxes, starting at TxtMoneda1.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox7.Focus()

            Case Keys.Down

                Me.TxtMoneda1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to Fecha1, so TextBox4, Fecha1 and TextBox7 form one continuous path.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.Fecha1.Focus()

            Case Keys.Down

                Me.TextBox6.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down from the branch box goes to the supplier box; Up goes to TxtMoneda23, further along the
    ''' form's path, so the path wraps round here.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda23.Focus()

            Case Keys.Down

                Me.TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TxtMoneda23, not to TextBox23, even though TextBox23 is what leads here on
    ''' Down; Down continues to TextBox35.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda23.Focus()

            Case Keys.Down

                Me.TextBox35.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox9 and Down to the TxtMoneda3 column.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox9.Focus()

            Case Keys.Down

                Me.TxtMoneda3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox9 and Down to TextBox12, whose Down then leaves for RadioButton1.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox9.Focus()

            Case Keys.Down

                Me.TextBox12.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox14 and TextBox15 toggle: either arrow in one of them moves focus to the other.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox15.Focus()

            Case Keys.Down

                Me.TextBox15.Focus()

        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox14.Focus()

            Case Keys.Down

                Me.TextBox14.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox16, TextBox17, TxtMoneda18, TxtMoneda19 and TxtMoneda21 form a closed loop: Down from
    ''' TxtMoneda21 comes back here, and Up from here goes to TxtMoneda21.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda21.Focus()

            Case Keys.Down

                Me.TextBox17.Focus()

        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox16.Focus()

            Case Keys.Down

                Me.TxtMoneda18.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Same two-field toggle as TextBox14/TextBox15, here paired with TxtMoneda22.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda22.Focus()

            Case Keys.Down

                Me.TxtMoneda22.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the text chain for RadioButton1.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox11.Focus()

            Case Keys.Down

                Me.RadioButton1.Focus()

        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

                Me.NumericUpDown1.Focus()

            Case Keys.Down

                Me.NumericUpDown1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The Handles clause binds this handler to TxtMoneda1, whatever its name says; Up returns to
    ''' TextBox6.
    ''' </summary>
    Private Sub txtCotizacion1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox6.Focus()

            Case Keys.Down

                Me.TxtMoneda2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Bound to TxtMoneda2; Down moves on to TxtMoneda23.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda1.Focus()

            Case Keys.Down

                Me.TxtMoneda23.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda3 to TxtMoneda6 form a column entered from TextBox9 above it.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox9.Focus()

            Case Keys.Down

                Me.TxtMoneda4.Focus()

        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda3.Focus()

            Case Keys.Down

                Me.TxtMoneda5.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda4.Focus()

            Case Keys.Down

                Me.TxtMoneda6.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down from the last box of the column returns to TextBox9, so that column loops.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda5.Focus()

            Case Keys.Down

                Me.TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox9; Down moves on to TxtMoneda11, whose Down then jumps to the supplier
    ''' box TextBox2.
    ''' </summary>
    Private Sub TxtMoneda10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox9.Focus()

            Case Keys.Down

                Me.TxtMoneda11.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda10.Focus()

            Case Keys.Down

                Me.TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Part of the TextBox16 loop: Up to TextBox17, Down to TxtMoneda19.
    ''' </summary>
    Private Sub TxtMoneda18_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox17.Focus()

            Case Keys.Down

                Me.TxtMoneda19.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda18.Focus()

            Case Keys.Down

                Me.TxtMoneda21.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda21_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda19.Focus()

            Case Keys.Down

                Me.TextBox16.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda22_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox18.Focus()

            Case Keys.Down

                Me.TextBox18.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down goes to TextBox23, and that box's handler sends Down on to TextBox9.
    ''' </summary>
    Private Sub TxtMoneda23_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda2.Focus()

            Case Keys.Down

                Me.TextBox23.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Bound to TextBox23 by its Handles clause despite the bare name.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtMoneda23.Focus()

            Case Keys.Down

                Me.TextBox9.Focus()

        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox3.Focus()

            Case Keys.Down

                Me.TextBox7.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Either arrow key sends focus to Fecha2.
    ''' </summary>
    Private Sub NumericUpDown1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.Fecha2.Focus()

            Case Keys.Down

                Me.Fecha2.Focus()

        End Select
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' Only the Delete key is handled, and it always asks for confirmation first.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' On Yes the code shows "Borrando" through Mensaje on WinPopup1; answering No does
                ' nothing.
                Mensaje("Borrando", WinPopup1)

            End If
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        ' Checks the branch code typed in TextBox8 against SUCURSAL, showing the description in
        ' Label30; the returned message is shown through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox8, Me.Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        ' The rest runs only while cmdGrabar, the button handed to the validation call, is
        ' enabled.
        If cmdGrabar.Enabled = True Then

            ' The table argument carries its own WHERE clause, so Maximo is limited to cost
            ' centres of the branch whose code is in TextBox8.Tag; the result becomes TextBox12's
            ' code.
            Me.TextBox12.Tag = funcion.Maximo("CODCENTRO", "CENTROCOSTO WHERE CODSUCURSAL = " & Val(Me.TextBox8.Tag) & " ")

            ' A zero result means the branch has no cost centre, so the default one is applied
            ' instead of looking up a number and description.
            If Val(Me.TextBox12.Tag) <> 0 Then
                Me.TextBox12.Text = funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Val(Me.TextBox12.Tag), EmpCodigo)
                Me.Label32.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", Val(Me.TextBox12.Tag), EmpCodigo)
            Else
                CentroCostoPredeterminado()
            End If


            '''**************'''**************VERIFICACION DE UNA SUCURSAL CONTRA UN DEPOSITO''''''''''****************

            Dim validarDeposito As Long

            ' A non-zero CODSUCURSALPERTENECE marks a branch that belongs to another one, which
            ' the message treats as a deposit.
            validarDeposito = funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Val(Me.TextBox8.Tag), EmpCodigo)

            ' The cost-centre fields filled above stay as they are; each rejection below clears
            ' only TextBox8's text and sets its Tag to 0, then returns focus to it.
            If validarDeposito <> 0 Then

                Mensajes("Aqui se debe indicar la SUCURSAL, no el depósito...")
                Me.TextBox8.Text = ""
                Me.TextBox8.Tag = 0
                Me.TextBox8.Focus()


            Else

                ' Compares the chosen branch with the session branch SucCodigo; for example, with
                ' SucCodigo 3 and a chosen branch code of 5 this branch is taken.
                If Val(Me.TextBox8.Tag) <> SucCodigo Then
                    ' Users of any level other than 1 are refused outright; level 1 users may
                    ' confirm the mismatch.
                    If UsuNivel <> 1 Then
                        Mensajes("Esta SUCURSAL NO CORRESPONDE...")
                        Me.TextBox8.Text = ""
                        Me.TextBox8.Tag = 0
                        Me.TextBox8.Focus()
                    Else
                        ' Answering No clears the branch just like the outright refusal; Yes keeps
                        ' it.
                        If MsgBox("Esta SUCURSAL NO CORRESPONDE a la sucursal de inicio..., ¿Desea Continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Sucursal de Compra") = MsgBoxResult.No Then
                            Me.TextBox8.Text = ""
                            Me.TextBox8.Tag = 0
                            Me.TextBox8.Focus()
                        End If
                    End If
                End If

            End If

        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        ' Validates the supplier number in TextBox2, showing surname and name in Label19.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled = True Then

            ' These lookups key on the visible supplier number in TextBox2.Text, not on its Tag;
            ' TextBox24 gets the trimmed stamp number and TextBox26 the NUMEROTOL value, or an
            ' empty string when it is null.
            Me.TextBox24.Text = funcion.Descripcion_Tabla("RTRIM(NROTIMBRADO)", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, EmpCodigo)
            Me.TextBox26.Text = funcion.Descripcion_Tabla("ISNULL(NUMEROTOL,'')", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, EmpCodigo)

            ' Label64 shows the supplier name only when NUMEROTOL is non-blank; otherwise it is
            ' cleared.
            If Me.TextBox26.Text.Trim <> "" Then

                Me.Label64.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, EmpCodigo)

            Else

                Me.Label64.Text = ""

            End If

            Dim exe As Long
            ' The EXENTO value decides the withholding path: zero runs VerificaRetencion, any
            ' other value zeroes both withholding amounts.
            exe = funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, EmpCodigo)

            If exe = 0 Then

                VerificaRetencion()

            Else
                Me.TxtMoneda32.Text = 0
                Me.TxtMoneda33.Text = 0
            End If


        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        ' Validates the voucher type in TextBox3; unlike the other Validated handlers, nothing
        ' below waits on cmdGrabar.Enabled.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        ' Only the trimmed code "EX" gets a proposed voucher number, read from DETPC for this
        ' branch, voucher type and machine IP.
        If Me.TextBox3.Text.Trim = "EX" Then

            Dim fech As String

            fech = funcion.Descripcion_Tabla("ISNULL(FECHAVALIDEZ,'')", "RANGOVENDEDOR", " CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND CODVENDEDOR", Me.TextBox7.Tag, EmpCodigo)

            ' The column argument is a WHERE fragment ending in "AND IP", so the lookup compares
            ' IP with IpMaquina; with no matching row, TextBox4 is left blank.
            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.TextBox8.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then

                Me.TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.TextBox8.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

            Else

                Me.TextBox4.Text = ""

            End If

            If Me.TextBox4.Text <> "" Then
                ' Proposes the next number after ULTIMO, e.g. ULTIMO 120 gives 121.
                Me.TextBox4.Text = Val(Me.TextBox4.Text) + 1

                ' If the next number exceeds RANGO2 the proposal is dropped, e.g. ULTIMO 150 with
                ' RANGO2 150 gives 151 and TextBox4 is blanked.
                If Val(Me.TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & Me.TextBox8.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                    Me.TextBox4.Text = ""
                End If
            End If


        End If

        ' Runs for every voucher type with a non-zero code, whether or not it is "EX".
        If Me.TextBox3.Tag <> 0 Then


            ' Reset first, so the printer name stays empty when the query fails or returns no
            ' rows.
            nomImpresora = ""
            'Impresora----------------------------------------------------------------
            Try
                ' Errors from the query or from reading rows are swallowed by the empty Catch
                ' blocks, leaving nomImpresora as it stood.
                dr = SentRangoComprobanteDetalle.Ultimo(Me.TextBox3.Tag, IpMaquina, EmpCodigo, Me.TextBox8.Tag)
                Try
                    ' Each row overwrites nomImpresora, so the last row read decides the printer.
                    Do While dr.Read
                        nomImpresora = dr.Item("impresora")
                    Loop
                Catch
                Finally
                    ' The reader is closed in Finally even when reading a row throws.
                    dr.Close()
                End Try
            Catch

            End Try
            '-------------------------------------------------------------------------

            Me.TextBox4.Focus()

        End If


    End Sub

End Class
End Namespace
