' Handles the keyboard and validation events of a production order entry form for derived
' products. KeyDown handlers move focus between fields with the arrow keys. KeyPress handlers
' filter typed characters, advance focus on Enter and open a table lookup on '*'; the selection
' comes back through Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
' Validated handlers check the entered codes and set form state: TextBox2 fills
' codSucursalPertenece, which TextBox3 then uses to find the printer and the next voucher number,
' so the branch must be validated before the voucher type.
Namespace Stock
Partial Public Class OrdenProduccionDerivado
    Inherits System.Windows.Forms.Form

    '------no edita---

#Region "evento text"
    ''' <summary>
    ''' Up and Down arrows form a chain of fields: TxtMoneda2 ↔ TextBox9 ↔ TxtMoneda3 ↔ TxtMoneda4 →
    ''' TextBox2.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda4.Focus()
        End If
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If

    End Sub
#End Region
#Region "evento tecla"
    ''' <summary>
    ''' Filters keys against StringCadena using InStr, which returns 0 when the character is absent.
    ''' The Enter and '*' branches therefore run only if StringCadena contains those characters.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr(StringCadena, Chr(KeyAscii))
        If Resultado = 0 Then
            ' Zeroing the copy sets up the shared check at the end of the handler, which swallows
            ' the keystroke with e.Handled.
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                ' Opens the branch lookup. A nonzero Campo_clave_tablas afterwards means a row was
                ' chosen. The key goes into Tag, the visible number into Text and the name into
                ' the label.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas

                End If
                ' The '*' is always swallowed, even if the lookup was cancelled, so it never
                ' appears in the code field.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter and lookup pattern as TextBox2, applied to the voucher type. Enter moves on to
    ''' the supplier field.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr(StringCadena, Chr(KeyAscii))
        If Resultado = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Supplier field. Its lookup adds name, ID number and RUC columns to the search grid.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr(StringCadena, Chr(KeyAscii))
        If Resultado = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    ' The label is filled with surname plus name through a separate query.
                    ' Campo_descripcion_tablas holds only the APELLIDO description column passed
                    ' to the lookup.
                    Label7.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The date field accepts only digits, '/', '*', backspace (8), Enter (13) and space.
    ''' Everything else is zeroed and swallowed below.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr("0123456789/*" & Chr(8) & Chr(13) & " ", Chr(KeyAscii))
        If Resultado = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If

            If KeyAscii = 42 Then
                ' '*' shows the date control's own message instead of opening a table lookup.
                Mensaje(Fecha1.Mensaje, WinPopup1)
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Free text field filtered by StringCadena. Enter jumps to the product field TextBox9, which
    ''' starts the detail entry.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr(StringCadena, Chr(KeyAscii))
        If Resultado = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr(StringCadena, Chr(KeyAscii))
        If Resultado = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            ' The currency lookup opens only while the field is editable.
            If KeyAscii = 42 And TextBox8.ReadOnly = False Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label11.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter returns focus to the product field. No character filtering is done here.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Entry point for each detail line. On Enter with an empty field, data entry is treated as
    ''' finished: focus goes to cmdGrabar if saving is enabled, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Resultado As Integer = InStr(StringCadena, Chr(KeyAscii))
        If Resultado = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox9.Text = "" Then
                    If cmdGrabar.Enabled = True Then
                        cmdGrabar.Focus()
                    Else
                        cmdNuevo.Focus()
                    End If
                Else
                    ' With a product code present, Enter moves to TxtMoneda3. Pressing Enter there
                    ' adds the line.
                    TxtMoneda3.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                ' The lookup lists only products that have a formula with PF.ESTADO = 1. The
                ' formula number and date are shown as extra columns, and the product is
                ' identified by its barcode.
                Buscar_Tabla("PRODUCTOS P INNER JOIN PRODUCCIONDERIVADOFORMULA PF ON PF.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Fórmula", "PF.ESTADO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(PF.NUMFORMULA)", "Fórmula Nº", "CONVERT(VARCHAR, PF.FECHAFORMULA, 103)", "Fecha", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    ' The description is fetched by product key, because the lookup's display text
                    ' is the barcode and not the name.
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                    ' TextBox15 takes Campo1_clave from the same lookup.
                    TextBox15.Text = Campo1_clave
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
            ' Focus moves back to TextBox9 before AgregarProductos runs, so after the line is
            ' added the user is ready to type the next product.
            AgregarProductos()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Branch field that can only be filled by the lookup. Enter moves to TextBox9, '*' opens the
    ''' search, and every other key is swallowed.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
            e.Handled = True
        ElseIf KeyAscii = 42 Then
            ' For a date other than today, stock is computed as of that date by FN_STOCK_SUCURSAL.
            ' For today, the stored PS.CANTIDAD is used and only rows with quantity above zero are
            ' listed.
            If Fecha1.FechaCadena <> Now.ToShortDateString() Then
                ' Lists branches that stock the product in TextBox14.Tag. It excludes the current
                ' branch (TextBox2.Tag) and branches whose parent is that branch. Both Tags are
                ' concatenated into the filter, so they must hold codes before '*' is pressed.
                Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", "PS.CODPRODUCTO = " & TextBox14.Tag & " AND PS.CODSUCURSAL <> " & TextBox2.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND S.CODEMPRESA = ", "", "", "ISNULL(DBO.FN_STOCK_SUCURSAL(PS.CODSUCURSAL, PS.CODPRODUCTO, CAST('" & Fecha1.FechaCadena & "' AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0)", "Cantidad", "", "", "", "", "", "", "", "", 0, "100")

            Else
                Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", "PS.CODPRODUCTO = " & TextBox14.Tag & " AND PS.CODSUCURSAL <> " & TextBox2.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND PS.CANTIDAD > 0 AND CODEMPRESA = ", "", "", "PS.CANTIDAD", "Cantidad", "", "", "", "", "", "", "", "", 0, "100")
            End If

            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        Else
            e.Handled = True
        End If

    End Sub
#End Region

#Region "evento validated"
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        ' Validates the branch code and shows any message returned by the helper. cmdGrabar is
        ' passed so the helper can act on it.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then
            ' Resolves the parent branch and falls back to the branch itself when there is none.
            ' For example, branch 5 with no parent gives 5, and branch 7 whose parent is 3 gives
            ' 3. The result keys the DETPC lookups in TextBox3_Validated.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox2.Tag
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        ' Checks the voucher setup only for a new record. It is skipped when saving is disabled,
        ' the field is read-only, or the save button shows the modify caption.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then

            ' Rejects voucher types whose PRODUCCIONES flag reads "0" and returns focus to the
            ' field.
            If funcion.Descripcion_Tabla("PRODUCCIONES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                Mensaje("Este comprobante no esta marcado para que se utilize en la producción, favor verificar!", WinPopup1)
                TextBox3.Focus()
                Exit Sub
            End If

            ' A zero key means no voucher is selected, so the printer name and the number are
            ' cleared (see the Else branch).
            If Not TextBox3.Tag = 0 Then

                nomImpresora = ""
                Dim errorConsulta As Boolean = False
                Try

                    ' DETPC is keyed by parent branch, voucher type and this machine's IP. The IP
                    ' is supplied as the key value after the trailing "AND IP".
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    ' ULTIMO is read only if a row exists. Otherwise TextBox4 is left blank, and
                    ' the Finally block reports a missing range.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If TextBox4.Text <> "" Then

                        ' The proposed number is the last used number plus one. For example, with
                        ' ULTIMO 120 and RANGO2 150, the result is 121.
                        TextBox4.Text = Val(TextBox4.Text) + 1

                        ' Past the upper limit the number is blanked. For example, ULTIMO 150
                        ' gives 151, which is over 150, so the voucher is rejected in Finally.
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        End If

                    End If

                Catch
                    ' Marks the failure so Finally does not show a second message.
                    errorConsulta = True
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label4.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Finally also runs after the Catch, which has already blanked TextBox4, so an
                    ' error shows only the Catch's message and the voucher is cleared.
                    If TextBox4.Text = "" Then
                        If Not errorConsulta Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        End If
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label4.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        ' Reached with a valid number. A missing printer name only produces a
                        ' warning, and the voucher stays selected.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            ' A throwaway PrintDocument checks whether the named printer is
                            ' installed. If it is not, nomImpresora is cleared but the number is
                            ' kept.
                            Dim printDoc As New Drawing.Printing.PrintDocument
                            printDoc.PrinterSettings.PrinterName = nomImpresora
                            If Not printDoc.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            printDoc.Dispose()
                        End If
                    End If
                End Try

            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates the supplier code, using the surname plus name expression as the description.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control's message is shown before the early exit, so it appears even while
        ' saving is disabled.
        Mensaje(Fecha1.Mensaje, WinPopup1)
        Dim Año As String
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        ' Dates at or before the closing date are rejected: the field is blanked and focus returns
        ' to it.
        If ControlFechaCierre(Fecha1.FechaCadena) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()

        Else
            ' Reads a date from the server through Descripcion_Tabla. It is then reduced to its
            ' year, so the check uses the server's clock rather than the workstation's.
            Año = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))

            Año = CDate(Año).Year
            ' A year later than the server's year only produces a warning and refocuses the field;
            ' the text is not cleared.
            If CDate(Fecha1.Text).Year > Año Then
                MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
                Fecha1.Focus()
            Else

            End If
        End If

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        ' After validating the currency code, a blank field gets the default currency. Otherwise
        ' the exchange rate is loaded and then the decimal places. This is done only while saving
        ' is enabled.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox8.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
