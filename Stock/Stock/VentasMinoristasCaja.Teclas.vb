' Handles keyboard input and field validation on a retail sales form. KeyPress handlers accept
' only characters found in StringCadena, move focus on Enter, and on '*' open a Buscar_Tabla
' lookup whose result they read back from the shared Campo_*_tablas values into a box's Tag (key)
' and Text (number). KeyDown handlers map Up (38) and Down (40) to focus moves, mostly forming a
' loop through the header fields. TextBox17_Validated sets codSucursalPertenece, which
' TextBox3_Validated then combines with IpMaquina to read the printer, timbrado, validity dates
' and next comprobante number. For those lookups to use the right branch, TextBox17 has to be
' validated before TextBox3.
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A character missing from StringCadena sets KeyAscii to 0, and the check at the end turns
        ' that into e.Handled = True, so the box never receives it. Enter and '*' reach the Select
        ' only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    If TextBox8.Text = "" Then
                        cmdAceptarPresupuesto.Focus()
                    Else
                        TextBox5.Focus()
                    End If
                Case 42
                    ' After the lookup, Campo_clave_tablas holds the chosen key. The code treats 0
                    ' as no selection and clears both Tag and Text. Otherwise Tag keeps the key
                    ' for later queries and Text shows Campo_numero_tablas.
                    Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
                    If Campo_clave_tablas = 0 Then
                        TextBox8.Tag = 0
                        TextBox8.Text = ""
                    Else
                        TextBox8.Tag = Campo_clave_tablas
                        TextBox8.Text = Campo_numero_tablas
                    End If
                    ' Marks the '*' as handled so the asterisk is not typed into the box that the
                    ' lookup has just filled.
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' The presupuesto search below filters on TextBox8.Tag, so every key is swallowed here and
        ' focus returns to TextBox8 until a comprobante type is entered.
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox8.Focus()
            e.Handled = True
        Else
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                Select Case KeyAscii
                    Case 13
                        AgregarPresupuestoVenta()
                    Case 42
                        ' The search lists only presupuestos for the client in TextBox2.Tag and
                        ' the comprobante in TextBox8.Tag that have ESTADO = 0 and do not already
                        ' appear in VENTASPRESUPUESTO. Val returns 0 for an empty or non-numeric
                        ' Tag.
                        Buscar_Tabla("PRESUPUESTOVENTAS", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "CODPRESUPUESTO", "NUMPRESUPUESTO", "Buscar Presupuesto de Venta", "CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO)  AND ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ")
                        If Campo_clave_tablas = 0 Then
                            TextBox5.Tag = 0
                            TextBox5.Text = ""
                        Else
                            TextBox5.Tag = Campo_clave_tablas
                            TextBox5.Text = Campo_numero_tablas
                        End If
                        e.Handled = True
                End Select
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case 13
                    ' On Enter, an empty envase box jumps to the accept button. Otherwise focus
                    ' moves on to TxtMoneda28, then TxtMoneda30 and TextBox21 through the handlers
                    ' below.
                    If TextBox19.Text = "" Then
                        cmdAceptarEnvase.Focus()
                    Else
                        TxtMoneda28.Focus()
                    End If
                Case 42
                    Buscar_Tabla("ENVASE", "DESENVASE", "CODENVASE", "NUMENVASE", "Buscar Envase")
                    If Campo_clave_tablas = 0 Then
                        TextBox19.Tag = 0
                        TextBox19.Text = ""
                        ' Label39 shows the envase description from Campo_descripcion_tablas and
                        ' is cleared together with the Tag and Text when nothing is chosen.
                        Label39.Text = ""
                    Else
                        TextBox19.Tag = Campo_clave_tablas
                        TextBox19.Text = Campo_numero_tablas
                        Label39.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter advances focus only. No characters are filtered here, because KeyAscii is never set to
    ''' 0.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TxtMoneda30.Focus()
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox21.Focus()
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys walk the header fields in this order: TextBox17, TextBox3, Fecha1, TextBox2,
    ''' TextBox7, TextBox18, TextBox6, TxtMoneda1, TxtMoneda17, TextBox9, TxtMoneda33, TxtMoneda3,
    ''' TxtMoneda4, TxtMoneda5, and back to TextBox17. Up from TextBox17 goes to TxtMoneda5.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda5.Focus()
            Case 40
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox17.Focus()
            Case 40
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox3.Focus()
            Case 40
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()
            Case 40
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
            Case 40
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox7.Focus()
            Case 40
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox18.Focus()
            Case 40
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox6.Focus()
            Case 40
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda17_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda1.Focus()
            Case 40
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox9 returns to TextBox2, not to TxtMoneda17, which Down reaches from
    ''' TxtMoneda17.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
            Case 40
                TxtMoneda33.Focus()
        End Select
    End Sub

    Private Sub txtmoneda33_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda33.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda33.Focus()
            Case 40
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda3.Focus()
            Case 40
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda4.Focus()
            Case 40
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda13.Focus()
            Case 40
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TxtMoneda2 is not in the loop above: Up goes to TxtMoneda1 and Down goes to TextBox2.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda1.Focus()
            Case 40
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox3.Focus()
            Case 40
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case 38

            Case 40

        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda5.Focus()
            Case 40
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows move to TextBox5, and TextBox5 sends both back here, so the arrows toggle
    ''' between the comprobante and presupuesto boxes.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox5.Focus()
            Case 40
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox8.Focus()
            Case 40
                TextBox8.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox19 and TxtMoneda28 toggle the same way. TxtMoneda30 leads Up to TxtMoneda28 and Down
    ''' to TextBox19.
    ''' </summary>
    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda28.Focus()
            Case 40
                TxtMoneda28.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda28_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda28.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox19.Focus()
            Case 40
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda28.Focus()
            Case 40
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        ' The result of the branch-code validation is passed straight to Mensaje for display.
        ' Label31 and cmdGrabar are handed to the validation routine together with the box.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox17.Text <> "" Then
            ' If the branch has a CODSUCURSALPERTENECE, that parent branch is used. ISNULL turns a
            ' missing value into 0, and 0 falls back to the branch's own Tag. For example, a
            ' parent of 3 gives 3, and no parent on branch 5 gives 5.
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox17.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then
                codSucursalPertenece = TextBox17.Tag
            End If
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        ' The comprobante code is validated first. A Tag of 0 afterwards is taken to mean no
        ' comprobante, which skips the lookups and clears the printer name and number below.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' Recomputation happens only while saving is enabled and the box is editable. Otherwise
        ' the shown number and printer stay as they are.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If Not TextBox3.Tag = 0 Then
                ' A VENTAS value of "0" on TIPOCOMPROBANTE means the comprobante is not enabled
                ' for sales. Exiting here still runs the Finally block, but it skips the call to
                ' Fecha1_Validated at the end.
                If funcion.Descripcion_Tabla("VENTAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en las Ventas, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
                nomImpresora = ""
                Try
                    ' Each DETPC lookup is keyed by the resolved branch, the comprobante and this
                    ' machine's IP. The filter text ends in "AND IP" so that the routine can
                    ' compare it with IpMaquina. Any exception goes to the Catch, which clears the
                    ' comprobante fields.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    TextBox20.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    FechaValidezInicio = funcion.Descripcion_Tabla("convert(varchar(10),INICIOVALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    FechaValidez = funcion.Descripcion_Tabla("convert(varchar(10),VALIDEZ,103)", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' When no ULTIMO row matches, TextBox4 is left empty, so no number is
                    ' generated.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If Not TextBox4.Text = "" Then
                        ' The next number is ULTIMO + 1. If it exceeds RANGO2, TextBox4 is cleared
                        ' instead. For example, ULTIMO 41 gives 42, which is kept only while
                        ' RANGO2 is at least 42.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        Else
                            ' The bare sequence number is kept in Tag, and Text is rebuilt as
                            ' branch code, expedition point and the number padded to 7 digits.
                            ' With CodSucursalTimbrado "001" and PuntoExpedicion "002", 42 becomes
                            ' "0010020000042".
                            TextBox4.Tag = TextBox4.Text
                            TextBox4.Text = ""
                            ' Comprobante codes "AUI" and "310" use PuntoExpedicion2, and all
                            ' other codes use PuntoExpedicion. The length test runs on the
                            ' untrimmed CodSucursalTimbrado, so it must be exactly 3 characters,
                            ' spaces included.
                            If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = CodSucursalTimbrado.Trim & PuntoExpedicion2 & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                    Exit Sub
                                End If
                                ' Calls TextBox4's Validated handler directly so that the
                                ' generated number goes through the same checks as a typed one.
                                TextBox4_Validated(Nothing, Nothing)
                            Else
                                If CodSucursalTimbrado.Length = 3 Then
                                    TextBox4.Text = CodSucursalTimbrado.Trim & PuntoExpedicion & CStr(TextBox4.Tag).PadLeft(7, "0"c)
                                Else
                                    Mensaje("El timbrado de la factura es Incorrecto. Verifique!", WinPopup1)
                                    Exit Sub
                                End If
                                TextBox4_Validated(Nothing, Nothing)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally

                    ' Finally runs on every exit from the Try, including the Exit Sub paths and
                    ' after the Catch. An empty or "0" name is reported, and any other name is
                    ' tested through PrinterSettings.IsValid and cleared if it is not valid.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        Dim PrintDoc As New PrintDocument
                        PrintDoc.PrinterSettings.PrinterName = nomImpresora
                        If Not PrintDoc.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        PrintDoc.Dispose()
                    End If

                    '****Selecciona la impresora que tiene asignada la TERMINAL****
                End Try
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
        ' Runs after every path that does not exit early, including the case where saving is
        ' disabled, so the date checks follow the comprobante checks.
        Fecha1_Validated(Nothing, Nothing)
    End Sub
End Class
End Namespace
