' Handles keyboard navigation and field validation for the Boda form. The Enter key moves focus
' forward through a fixed chain of fields, and the Up and Down arrows move between neighbouring
' fields. The '*' key opens a Buscar_Tabla lookup, whose choice comes back in the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values, and a null
' character is always swallowed. The Validated handlers check each typed code against its table,
' show the result in WinPopup1 and then load dependent data: the printer and next voucher number
' for the branch and voucher type, the customer's credit and due-date terms, and the currency
' settings. The branch field must be resolved before the voucher-type field, because the voucher
' lookups filter on TextBox17.Tag.
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detail rows of the current entry. TextBox9's Enter handler reads the row count to choose
    ''' between the cancel and save buttons, so this table must exist before that key is pressed
    ''' there.
    ''' </summary>
    Dim detBoda As DataTable
    ''' <summary>
    ''' Set from the customer's LIMCREDITO in TextBox2_Validated.
    ''' </summary>
    Dim LimiteCredito As Decimal
    ''' <summary>
    ''' Set from the customer's CLIENTEEXENTO in TextBox2_Validated. Val turns an empty or
    ''' non-numeric result into 0.
    ''' </summary>
    Dim ClienteExento As Integer
    ''' <summary>
    ''' The customer's payment term in days, set in TextBox2_Validated. It is forced to 30 when the
    ''' table gives 0 or nothing.
    ''' </summary>
    Dim diasVencimiento As Integer

    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Asc codes used by all KeyPress handlers here: 13 is Enter, 42 is '*', 0 is the null
    ''' character.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            TextBox18.Focus()
        End If

        If es_clave = 42 Then
            ' The trailing arguments are left empty. TextBox9's call shows the same positions
            ' filled with a filter and extra columns.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Only a key other than "0" is copied, so a "0" result leaves the field as it was.
            If Not (Campo_clave_tablas = "0") Then
                ' Tag keeps the internal key, Text shows the user-facing number and Label29 the
                ' description.
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            ' Marking '*' as handled keeps the asterisk itself out of the text box.
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

    End Sub
    ''' <summary>
    ''' Enter here skips TextBox6 and the two amount fields and goes straight to TextBox9, whereas
    ''' the Down arrow goes to TextBox6.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            TextBox9.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

    End Sub

    ''' <summary>
    ''' The currency lookup sets only Tag and Text. The description is resolved later, in
    ''' TextBox6_Validated, through a throwaway label.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = "0") Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas

            End If
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

        If es_clave = 13 Then
            TxtMoneda1.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

    End Sub

    ''' <summary>
    ''' This handler is bound to TxtMoneda1 despite its name, and Enter continues to TxtMoneda17.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            TxtMoneda17.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            TextBox9.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

    End Sub

    ''' <summary>
    ''' Product field. '*' opens the product lookup, and Enter either continues with the line or
    ''' ends line entry when the field is empty.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 42 Then
            ' This call also passes a filter on PRODUCTOACTIVO and CODEMPRESA, plus two extra
            ' columns with their headers: the original code, and the entry date formatted with SQL
            ' Server CONVERT style 103.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos",
                        "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original",
                         "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso",
                         "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

        If es_clave = 13 Then
            ' An empty code on Enter calls limpiarDetalle, then sends focus to Cancel when detBoda
            ' has no rows, or to Save when it has any. For example, with 3 rows, Enter on an empty
            ' field lands on cmdGrabar.
            If TextBox9.Text = "" Then
                limpiarDetalle()

                If detBoda.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                    Exit Sub

                Else
                    cmdGrabar.Focus()
                    Exit Sub
                End If
            End If
            ' A non-empty code continues to the first amount field.
            TxtMoneda3.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            TxtMoneda4.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If
    End Sub

    ''' <summary>
    ''' When TxtMoneda4 is read-only, Enter skips TxtMoneda5 and goes to txtFocus instead.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            If TxtMoneda4.ReadOnly = True Then
                ' txtFocus is given the text "linea" before it takes focus; TxtMoneda5's handler
                ' sets the same text when it has no checkbox to go to.
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                TxtMoneda5.Focus()
            End If

        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            ' When TextBox19 is enabled, focus ends on CheckBox3: TextBox19 is focused first, then
            ' CheckBox3 is selected and focused, and the last call wins.
            If TextBox19.Enabled = True Then
                TextBox19.Focus()
                CheckBox3.Select()
                CheckBox3.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()

            End If

        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If
    End Sub


    ''' <summary>
    ''' Enter on TxtMoneda10 moves to TxtMoneda11; neither field is part of the arrow chain below.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then
            TxtMoneda11.Focus()
        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If
    End Sub

    ''' <summary>
    ''' The Enter branch is empty, so TextBox10 only drops the null character.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim es_clave As Int16 = Asc(e.KeyChar)

        If es_clave = 13 Then

        End If

        If es_clave = 0 Then
            e.Handled = True ' (Indica que el evento no se transmite)
        End If
    End Sub

    ''' <summary>
    ''' Arrow chain, going Down: TextBox17 → TextBox3 → Fecha1 → TextBox2 → TextBox8, then TextBox7
    ''' → TextBox18 → TextBox6 → TxtMoneda1 → TxtMoneda17 → TextBox9 → TxtMoneda3 → TxtMoneda4 →
    ''' TxtMoneda5 → back to TextBox17. Up walks the chain in reverse, and Up from TextBox7 goes to
    ''' TextBox2. The keys are not marked handled.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TextBox3.Focus()
            Case Keys.Up

                TxtMoneda5.Focus()


        End Select

    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                Fecha1.Focus()
            Case Keys.Up

                TextBox17.Focus()


        End Select

    End Sub
    Private Sub Fecha1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TextBox2.Focus()
            Case Keys.Up

                TextBox3.Focus()


        End Select

    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TextBox8.Focus()
            Case Keys.Up

                Fecha1.Focus()


        End Select

    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TextBox18.Focus()
            Case Keys.Up

                TextBox2.Focus()


        End Select

    End Sub
    Private Sub TextBox18_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TextBox6.Focus()
            Case Keys.Up

                TextBox7.Focus()


        End Select

    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode


            Case Keys.Down
                TxtMoneda1.Focus()
            Case Keys.Up

                TextBox18.Focus()


        End Select

    End Sub
    Private Sub txtCotizacion1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TxtMoneda17.Focus()
            Case Keys.Up

                TextBox6.Focus()

        End Select

    End Sub

    Private Sub TxtMoneda17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TextBox9.Focus()
            Case Keys.Up

                TxtMoneda1.Focus()

        End Select

    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode


            Case Keys.Up
                TxtMoneda17.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()

        End Select

    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select

    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode

            Case Keys.Down
                TxtMoneda5.Focus()

            Case Keys.Up
                TxtMoneda3.Focus()

        End Select

    End Sub
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

        Select Case e.KeyCode


            Case Keys.Down
                TextBox17.Focus()

            Case Keys.Up
                TxtMoneda4.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda2 is outside the main chain; its arrows jump into it at TxtMoneda1 and TextBox2.
    ''' </summary>
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' TextBox4 holds the next voucher number. Arrows from it lead to TextBox3 and Fecha1, yet Down
    ''' from TextBox3 skips it.
    ''' </summary>
    Private Sub TextBox4_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down

                Fecha1.Focus()
        End Select


    End Sub
    ''' <summary>
    ''' Both cases are empty, so the arrows do nothing extra in TextBox10.
    ''' </summary>
    Private Sub TextBox10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

            Case Keys.Down

        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda6 is also outside the chain and links TxtMoneda5 to TextBox9.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

#Region "Validated"
    ''' <summary>
    ''' TextBox17.Tag, resolved here, is part of every DETPC filter in TextBox3_Validated.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL",
                                                            "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL",
                                                            EmpCodigo), WinPopup1)

    End Sub
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE",
                                                           "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO",
                                                           EmpCodigo), WinPopup1)

        ' The printer and number lookup runs only when, after validation, cmdGrabar is enabled and
        ' TextBox3 is editable. Otherwise nomImpresora and TextBox4 are left as they were.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            ' A Tag of 0 means no voucher type was resolved, so the printer name and number are
            ' cleared in the Else branch.
            If Not (TextBox3.Tag = 0) Then

                nomImpresora = ""
                Try

                    ' DETPC rows are keyed by branch, voucher type and machine IP. The filter text
                    ' ends in " AND IP", and IpMaquina is passed as the value compared to it.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag &
                                                " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina,
                                                             EmpCodigo)

                    'Esta parte si encuentra un numero de comprobante lo guarda en la variable 
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC",
                                                        "CODSUCURSAL = " & TextBox17.Tag &
                                                        " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                        IpMaquina, EmpCodigo) Then
                        ' A stored last number is copied into TextBox4. Without one, TextBox4 is
                        ' emptied so the increment step below is skipped.
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC",
                               "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag &
                               " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If


                    If TextBox4.Text <> "" Then
                        ' The next number is the last one plus 1, and it is blanked when it
                        ' exceeds RANGO2. For example, ULTIMO 41 gives 42: with RANGO2 at 40 the
                        ' field is emptied, and with RANGO2 at 100 it stays 42.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC",
                               "CODSUCURSAL = " & TextBox17.Tag &
                                " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                " AND IP",
                                IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        End If
                    End If


                Catch

                    ' Any exception clears the voucher type, its label and the number, so the user
                    ' has to enter the voucher type again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""

                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""

                Finally

                    ' Finally runs after both success and error. After an error, nomImpresora was
                    ' just cleared, so the missing-printer message follows the error message. Both
                    ' empty and "0" count as no printer.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' PrinterSettings.IsValid is false when the name matches no installed
                        ' printer, and then nomImpresora is emptied. The PrintDocument serves only
                        ' this check and is disposed at once.
                        Dim docImpresion As PrintDocument = New PrintDocument()
                        docImpresion.PrinterSettings.PrinterName = nomImpresora
                        If Not docImpresion.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        docImpresion.Dispose()
                    End If

                End Try

            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If

        End If

    End Sub
    ''' <summary>
    ''' Fecha1 supplies its own message. If FechaCadena is not a date, focus is pulled back to the
    ''' field.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not (IsDate(Fecha1.FechaCadena)) Then
            Fecha1.Focus()
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The customer description shown in Label19 is the trimmed surname and first name joined
        ' by a space.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE",
                                                           "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE",
                                                           EmpCodigo), WinPopup1)
        ' Customer data is loaded only when cmdGrabar is enabled after validation and a code was
        ' typed.
        If cmdGrabar.Enabled = True Then
            If Not (TextBox2.Text = "") Then
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                ' The column text embeds ISNULL(LIMCREDITO,0), and CDec converts the returned text
                ' to Decimal.
                LimiteCredito = CDec(funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                ' A zero or missing term becomes 30 before PrimerVencimiento is called, so the
                ' first due date is computed with a non-zero term.
                If diasVencimiento = 0 Then diasVencimiento = 30
                PrimerVencimiento()
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
                ' The customer's TELEFONO and DIRECCION values are written into TextBox7 and
                ' TextBox18. These two lookups pass the code untrimmed, unlike the ones above.
                TextBox7.Text = funcion.Descripcion_Tabla("TELEFONO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                TextBox18.Text = funcion.Descripcion_Tabla("DIRECCION", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

            Else
                ' With an empty code, a message is shown without the popup argument and focus
                ' returns to the customer field.
                Mensaje("Ingrese Codigo de la Novia")
                TextBox2.Focus()
            End If
        Else

        End If

    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR",
                                                           "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR",
                                                           EmpCodigo), WinPopup1)
    End Sub


    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' No currency description is shown on the form, so a throwaway Label receives it.
        Dim dLabel As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, dLabel, "CODMONEDA",
                                                            "MONEDA", "DESMONEDA", "NUMMONEDA",
                                                            EmpCodigo))

        ' A Tag of 0 means no currency was resolved, and MonedaPredeterminada applies the default.
        ' Otherwise DecimalMoneda runs before MonedaCotizacion.
        If TextBox6.Tag = 0 Then

            MonedaPredeterminada()

        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

#End Region

End Class
End Namespace
