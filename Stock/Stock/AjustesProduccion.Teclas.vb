' Handles keyboard navigation and field validation for a stock production-adjustment form. Up/Down
' arrows and Enter move focus along fixed chains. The header chain runs TextBox2, TextBox3,
' Textbox4, Fecha1, TextBox7 and then txtFocus; the detail chain runs TextBox9, TxtMoneda3,
' TxtMoneda19 and back to TextBox9. Validated handlers check each header entry (depot, voucher
' type and number, date, concept) and the detail product against the database through funcion,
' report problems with Mensaje and send focus back to the failing field. Voucher-type validation
' also fills in the next voucher number and this machine's printer, and depot validation runs it
' again for users whose UsuNivel is not 1.
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' The key character is turned into its character code; 13 is Enter, which moves on to the
        ' quantity field.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()

        End If
        ' A character with code 0 is marked handled, so the text box never inserts it.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda19.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' The marker text is written before Focus is called, so it is already in txtFocus when
            ' txtFocus receives focus.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter here behaves exactly like Enter on TxtMoneda19.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Down goes to TxtMoneda3 and Up goes back to the last header field, TextBox7.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub


    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps back to TextBox9, closing the detail loop TextBox9, TxtMoneda3, TxtMoneda19.
    ''' </summary>
    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda19.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Textbox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Textbox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the header chain for txtFocus, and Up from TextBox2 comes back here, so the
    ''' header wraps round.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An empty product code clears the detail and jumps to the save button, which lets the user
    ''' finish entering lines.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim i As Integer

        If TextBox9.Text = "" Then
            LimpiarDetalle()
            Me.cmdGrabar.Focus()
            Exit Sub
        End If

        ' The barcode is looked up among active products of the current company, and the product
        ' key is stored in the Tag; a value of 0 means no match.
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

        If Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo de producto no existe", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        Else
            ' Rows are read as i - 1 because the loop counts from 1. In edit state (EstadoDetalle
            ' = 2) the row being edited, Linea, is skipped, so a line can keep its own code. In
            ' state 0 every row is checked. Any other state does no duplicate check.
            For i = 1 To detAjustes.Rows.Count
                If EstadoDetalle = 2 And i <> Linea Then
                    If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If EstadoDetalle = 0 Then
                        If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If

                End If
            Next

            ' Only products whose ACTUALIZARSTOCK value is not 0 can be adjusted; the rest clear
            ' the detail and stay on the code field.
            If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo) = 0 Then
                Mensaje("No se puede cargar. Este producto no maneja Stock...!", WinPopup1)
                LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If

            ' The product's description, currency code (kept in TextBox10.Tag), last cost and
            ' average cost (COSTOPP) all come from the first row of ProductoDatos.
            dtDatos = sentAjustesProduccion.ProductoDatos(TextBox9.Tag)
            TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
            TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")

            ' Both rate routines run before the conversion below, which reads TxtMoneda15 and
            ' TxtMoneda1.
            DecimalCotizacionProducto()
            Call CotizacionMonedaProducto()
            TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
            TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda19.TextoSQL(TxtMoneda19.Text)

            ' When the product currency differs from the one held in TextBox6.Tag, both costs
            ' become cost × product rate ÷ document rate. For example, cost 10 with TxtMoneda15 =
            ' 7000 and TxtMoneda1 = 1 gives 70000. A document rate of 0 would make the Decimal
            ' division throw.
            If TextBox10.Tag <> TextBox6.Tag Then
                costo = CDec(TxtMoneda18.Text)
                cotiproducto = CDec(TxtMoneda15.Text)
                cotizacion = CDec(TxtMoneda1.Text)
                TxtMoneda4.TextoSQL(costo * cotiproducto / cotizacion)
                costo = CDec(TxtMoneda19.Text)
                TxtMoneda19.TextoSQL(costo * cotiproducto / cotizacion)
                ' After conversion TxtMoneda18 and TxtMoneda4 both hold the converted last cost,
                ' and TxtMoneda19 holds the converted average cost.
                TxtMoneda18.Text = CDec(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda4.Text)
            Else
                ' When the currencies match, the last cost is copied into TxtMoneda4 unchanged.
                TxtMoneda4.Text = CDec(TxtMoneda18.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            End If
            ' BUCA LA CANTIDAD DE DECIMALES PARA EL PRODUCTO

            funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, 5, EmpCodigo, Name)

        End If
    End Sub

    ''' <summary>
    ''' Fecha1's own message is shown first. The remaining checks run only while cmdGrabar is
    ''' enabled, and the date must come after the current closing date.
    ''' </summary>
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Mensaje(Fecha1.Mensaje, WinPopup1)

        If Not cmdGrabar.Enabled Then Exit Sub
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        Dim aniofecha As String
        ' The first argument includes CONVERT(VARCHAR(10),GETDATE(),103), so the value read back
        ' is the database server's date as dd/mm/yyyy text, not the local clock.
        aniofecha = CDate(funcion.Descripcion_Tabla(Chr(39) & Chr(39) & "), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        aniofecha = CDate(aniofecha).Year

        ' A date in a later year than the server's is rejected, but the field is left as typed.
        If CDate(Fecha1.Text).Year > aniofecha Then
            MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Fecha1.Focus()
            Exit Sub
        End If


        Dim FechaMaquina As String
        FechaMaquina = CDate(funcion.Descripcion_Tabla(Chr(39) & Chr(39) & "), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        ' Users whose UsuNivel is not 1 may not change the date: any text that differs from the
        ' server date is replaced by it.
        If UsuNivel <> 1 Then
            If Fecha1.Text.Trim <> FechaMaquina.Trim Then
                MsgBox("NO tiene autorización para cambiar la fecha", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.Text = FechaMaquina
                Fecha1.Focus()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The shared lookup resolves the typed depot number into TextBox2.Tag and Label1, and its
        ' result is shown as the message.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox2, Me.Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then
            ' The chosen branch must have TIPO = 1; any other type is rejected as not being a
            ' depot.
            If funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo) <> 1 Then
                Mensaje("Código incorrecto. Se necesita depósito", WinPopup1)
                TextBox2.Text = ""
                Label1.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If

            codSucursalPertenece = SucCodigo

            ' Unless UsuNivel is 1, the depot's parent branch must be the user's branch
            ' (SucCodigo). Both sides of And are evaluated, so the lookup always runs.
            If funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo) <> codSucursalPertenece And UsuNivel <> 1 Then
                Mensaje("Este depósito no pertenece a esta sucursal.", WinPopup1)
                TextBox2.Text = ""
                Label1.Text = ""
                TextBox2.Focus()
                Exit Sub
            End If

            ' A non-zero result means the depot's description contains GRANJA; for such depots
            ' focus goes to the lot field, TextBox5.
            If funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL LIKE " & Chr(39) & "%GRANJA%" & Chr(39) & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo) <> 0 Then

                Mensaje("Ingrese Lote", WinPopup1)
                TextBox5.Focus()
            End If

        End If
        If UsuNivel = 1 Then Exit Sub
        ' For users whose UsuNivel is not 1, the voucher-type checks run again against the new
        ' depot, including the branch-ownership check at the end of TextBox3_Validated.
        TextBox3_Validated(Nothing, Nothing)


    End Sub

    ''' <summary>
    ''' Resolves the voucher type into TextBox3.Tag and Label20. On a new record it also finds the
    ''' next number and printer for this machine, then checks that the depot belongs to the user's
    ''' branch.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then

            ' Number and printer lookups happen only for new records; in modify mode the button
            ' text is "&Grabar Mod." and the existing number stays.
            If cmdGrabar.Text <> "&Grabar Mod." Then
                If Not TextBox3.Tag = 0 Then

                    ' The voucher type must have its AJUSTES flag set; "0" means it is not allowed
                    ' for adjustments.
                    If funcion.Descripcion_Tabla("AJUSTES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                        Mensaje("Este comprobante no esta marcado para que se utilize en los ajustes, favor verificar!", WinPopup1)
                        TextBox3.Focus()
                        Exit Sub
                    End If

                    If TextBox3.Text = "AP+" Then
                        RadioButton1.Checked = True
                        RadioButton2.Checked = False
                    End If

                    nomImpresora = ""
                    Try

                        ' DETPC holds one setup per branch, voucher type and machine IP: the
                        ' printer name, the last number used (ULTIMO) and the top of the range
                        ' (RANGO2).
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            Textbox4.Text = ""
                        End If

                        ' The next number is ULTIMO + 1 and is cleared if it goes past RANGO2. For
                        ' example, ULTIMO 149 with RANGO2 150 gives 150, while ULTIMO 150 gives
                        ' 151, which is cleared.
                        If Textbox4.Text <> "" Then
                            Textbox4.Text = Val(Textbox4.Text) + 1
                            If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                Textbox4.Text = ""
                            End If
                        End If

                    Catch
                        Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                    Finally
                        ' Finally runs on both the normal and the error path. The printer is
                        ' checked only when a number was found, and an invalid name is cleared
                        ' after the temporary PrintDocument reports it.
                        If Textbox4.Text = "" Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        Else
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                            Else
                                Dim myDoc As New Drawing.Printing.PrintDocument
                                myDoc.PrinterSettings.PrinterName = nomImpresora
                                If Not myDoc.PrinterSettings.IsValid Then
                                    Mensaje("La impresora especificada no es válida", WinPopup1)
                                    nomImpresora = ""
                                End If
                                myDoc.Dispose()
                            End If
                        End If
                    End Try

                Else
                    ' A Tag of 0 means no voucher type was resolved, so there is no number or
                    ' printer.
                    nomImpresora = ""
                    Textbox4.Text = ""
                End If

            End If

        End If

        If TextBox3.Text <> "" Then
            ' AJ- and AP+ vouchers, and users whose UsuNivel is 1, skip the branch check. For the
            ' rest, the depot's parent branch, or the depot itself when its parent is "0", must
            ' equal SucCodigo. Otherwise the depot fields are reset to the user's branch.
            If TextBox3.Text = "AJ-" Then
            Else
                If UsuNivel <> 1 Then
                    If TextBox3.Text <> "AP+" Then
                        Dim codsucursal As String = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                        If codsucursal = "0" Then codsucursal = TextBox2.Tag
                        If codsucursal <> SucCodigo Then
                            Mensaje("Solo puede utilizar las sucursales que pertenezcan a " & SucDescripcion, WinPopup1)

                            TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
                            TextBox2.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
                            Label1.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

                            TextBox2.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If Me.cmdGrabar.Enabled() Then
            ' While saving is possible, a number that already exists for this voucher type in
            ' AJUSTE is cleared and focus stays on it.
            If funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMAJUSTE", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If

        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Resolves the concept number into TextBox7 and Label29 through the same shared lookup
        ' used for the depot and the voucher type.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox7, Me.Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", EmpCodigo), WinPopup1)
    End Sub

End Class
End Namespace
