' Handlers for the ExtraMuro form's code boxes, key presses and panel buttons. Each code box is
' checked against a lookup table for the current company (EmpCodigo): PROCEDIMIENTOEXTRAMURO,
' ESTUDIOPROCEDIMIENTO or ORDENESTUDIO. A box's Tag gets the table key from
' sentFuncion.Validar_Tabla, and its paired label gets the text from Descripcion_Tabla. Pressing
' '*' opens Buscar_Tabla and reads back the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas. Enter moves focus along fixed chains of boxes. The buttons toggle
' which of Panel1, Panel3, GroupBox3, GroupBox11 and Panel4 are visible, and several paths call
' agregarDetalle and then limpiarDetalle.
Imports BD.Retorno
Imports Reportes
Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown by cmdUbicacion and hidden by cmdAgregar and by Enter in TextBox50; cmdVentas and
    ''' cmdIdentificacion leave its visibility as it was.
    ''' </summary>
    Friend WithEvents GroupBox3 As GroupBox

    Private Sub TextBox42_Validated(sender As Object, e As EventArgs) Handles TextBox42.Validated
        ' Three lookups run on the same typed number. The first passes cmdGrabar, the box, Label69
        ' and a column text that prefixes NUMPROCEDIMIENTOEXTRAMURO with a condition of 2 or 0,
        ' and its result goes to Mensaje with no popup. The Tag and label lookups that follow use
        ' the number and company only.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox42, Label69, "CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "(PROCEDIMIENTOEXTRAMUROCONDICION = 2 Or PROCEDIMIENTOEXTRAMUROCONDICION = 0)  AND NUMPROCEDIMIENTOEXTRAMURO", EmpCodigo), Nothing)
        ' Any key left in Tag by a '*' search is overwritten here, so the typed number always
        ' decides the final key.
        TextBox42.Tag = sentFuncion.Validar_Tabla("CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox42.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox42.Text, EmpCodigo)
        ' A description of "0" is treated as no match, so Label69 is blanked instead of showing 0.
        If Respuesta = "0" Then
            Label69.Text = ""
        Else
            Label69.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
        ' Keys.Enter has the value 13, the carriage-return character code, so pressing Enter moves
        ' focus to TextBox52.
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.TextBox52.Focus()
        End If
        ' Character 42 is '*'. It opens the search titled "Servicios de Otros Programas", limited
        ' to rows whose condition is 5, with a null condition counted as 0. The filter text is
        ' left ending at "CODEMPRESA = ".
        If Asc(e.KeyChar) = 42 Then

            Buscar_Tabla("PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "CODPROCEDIMIENTOEXTRAMURO",
                                    "NUMPROCEDIMIENTOEXTRAMURO", "Servicios de Otros Programas", "ISNULL(PROCEDIMIENTOEXTRAMUROCONDICION, 0) =5 AND CODEMPRESA = ",
                                    "", "", "", "", "", "", "", "", "", "", "")
            ' The box, Tag and Label41 change only when the search leaves a key other than 0.
            ' Otherwise the previous values stay.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox25.Tag = Campo_clave_tablas
                Me.TextBox25.Text = Campo_numero_tablas
                Me.Label41.Text = Campo_descripcion_tablas
            End If
            ' Marking the '*' as handled keeps it from being typed into the box.
            e.Handled = True
        End If

        ' A null character (code 0) is swallowed here and in the other KeyPress handlers that
        ' check it.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Tag takes the key from Validar_Tabla on number and company alone, with no condition filter.
    ''' Label41 shows the description when that key is above 0 and is cleared for an unknown
    ''' code.
    ''' </summary>
    Private Sub TextBox25_Validated(sender As Object, e As EventArgs) Handles TextBox25.Validated
        TextBox25.Tag = sentFuncion.Validar_Tabla("CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox25.Text, EmpCodigo)
        If TextBox25.Tag > 0 Then
            Me.Label41.Text = sentFuncion.Descripcion_Tabla("DESPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox25.Text, EmpCodigo)
        Else
            Me.Label41.Text = ""
        End If
    End Sub

    Private Sub TextBox37_Validated(sender As Object, e As EventArgs) Handles TextBox37.Validated
        ' A blank box is accepted without any message. Only "C", in any case and with spaces
        ' trimmed, passes. For example, " c " becomes "C".
        If Me.TextBox37.Text.Trim = "" Then

        Else
            Dim VariablePrueba As String = Me.TextBox37.Text.ToUpper
            ' Any other value shows the prompt and puts focus back, so the user stays on the box
            ' until it is fixed or cleared.
            If Me.TextBox37.Text.Trim.ToUpper <> "C" Then
                Mensaje("Favor, Ingrese C=CLINICAS", Me.WinPopup1)
                Me.TextBox37.Focus()

            Else
                ' C here and E in TextBox44 exclude each other. If TextBox44 already holds "e",
                ' entering "c" gives the conflict message and refocuses TextBox37.
                If Me.TextBox37.Text.Trim.ToUpper = "C" And Me.TextBox44.Text.Trim.ToUpper = "E" Then
                    Mensaje("El Paciente no puede ingresar por Clínica o Extra Muro  a la vez", Me.WinPopup1)
                    Me.TextBox37.Focus()
                Else

                End If
            End If


        End If

    End Sub

    Private Sub TextBox44_Validated(sender As Object, e As EventArgs) Handles TextBox44.Validated
        ' Mirrors TextBox37_Validated for the letter E. Blank is allowed, other letters are
        ' rejected, and "E" conflicts with a "C" already in TextBox37.
        If Me.TextBox44.Text.Trim = "" Then

        Else
            Dim VariablePrueba As String = Me.TextBox44.Text.ToUpper
            If Me.TextBox44.Text.Trim.ToUpper <> "E" Then
                Mensaje("Favor, Ingrese E=EXTRAMURO", Me.WinPopup1)
                Me.TextBox44.Focus()

            Else
                ' The same mutual check runs from both boxes, so the conflict is caught whichever
                ' box is filled second.
                If Me.TextBox37.Text.Trim.ToUpper = "C" And Me.TextBox44.Text.Trim.ToUpper = "E" Then
                    Mensaje("El Paciente no puede ingresar por Clínica o Extra Muro  a la vez", Me.WinPopup1)
                    Me.TextBox44.Focus()
                Else

                End If
            End If


        End If
    End Sub

    Private Sub TextBox44_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox44.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        ' On Enter, focus moves to TextBox3 only when the text is exactly "E", in any case, or
        ' empty. There is no Trim here, so "E " or any other text keeps focus in place.
        If keyascii = 13 Then
            Dim VariablePrueba As String = Me.TextBox44.Text.ToUpper
            If Me.TextBox44.Text.ToUpper = "E" Or Me.TextBox44.Text.ToUpper = "" Then
                Me.TextBox3.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox37_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        ' Enter always moves to TextBox44, whatever was typed, because the letter check happens on
        ' Validated.
        If keyascii = 13 Then
            Me.TextBox44.Focus()
        End If
    End Sub

    Private Sub Fecha3_KeyPress1(sender As Object, e As KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        ' Enter (13) sends focus to the cmdAgregar button.
        If keyascii = 13 Then
            Me.cmdAgregar.Focus()
        End If
    End Sub

    Private Sub TextBox36_Validated(sender As Object, e As EventArgs) Handles TextBox36.Validated
        ' Same pattern as TextBox42_Validated, but the dependent check accepts condition 4 or 0
        ' and writes to Label42.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox36, Label42, "CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "(PROCEDIMIENTOEXTRAMUROCONDICION = 4 Or PROCEDIMIENTOEXTRAMUROCONDICION = 0)  AND NUMPROCEDIMIENTOEXTRAMURO", EmpCodigo), Nothing)
        TextBox36.Tag = sentFuncion.Validar_Tabla("CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox36.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox36.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label42.Text = ""
        Else
            Label42.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox36_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Me.TextBox51.Focus()
        End If


        ' The search uses the same condition 4 or 0 filter as the Validated check, so picked rows
        ' match what validation expects.
        If keyascii = 42 Then
            Buscar_Tabla("PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "CODPROCEDIMIENTOEXTRAMURO",
                                   "NUMPROCEDIMIENTOEXTRAMURO", " Otras Cirugias ", "(PROCEDIMIENTOEXTRAMUROCONDICION = 4 OR PROCEDIMIENTOEXTRAMUROCONDICION = 0) AND CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            ' Campo_clave_tablas is compared with the string "0" here, while TextBox25 compares
            ' with the number 0. Either way, a zero key leaves the fields unchanged.
            If Campo_clave_tablas <> "0" Then
                Me.TextBox36.Tag = Campo_clave_tablas
                Me.TextBox36.Text = Campo_numero_tablas
                Me.Label42.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Calls agregarDetalle and then limpiarDetalle, in the same order used by cmdAgregar,
    ''' LinkLabel1 and Enter in TextBox50.
    ''' </summary>
    Private Sub Volcar1_Click(sender As Object, e As EventArgs)
        agregarDetalle()
        limpiarDetalle()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles cmdAgregar.Click
        ' A detail is added only when TextBox10, the client or patient document box per the
        ' message, is not empty. Otherwise nothing is added and the panels stay as they are.
        If TextBox10.Text.Length <> 0 Then
            agregarDetalle()
            limpiarDetalle()
            ' Switches to the sales view: Panel1, Panel3 and GroupBox3 are hidden, and GroupBox11
            ' and Panel4 are shown.
            Panel1.Visible = False
            Panel3.Visible = False
            TextBox38.Focus()
            GroupBox3.Visible = False
            GroupBox11.Visible = True
            Panel4.Visible = True
            ' This is the last Focus call, so focus ends on cmdVentas rather than TextBox38.
            cmdVentas.Focus()
        Else
            Mensaje("Ingrese N° de Documento del Cliente/Paciente", Nothing)
        End If


    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' After removing the detail and disabling buttons, the save button's caption becomes
        ' "&Grabar Mod." The ampersand makes Alt+G its access key.
        EliminarDetalle()
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
        ' Sets the eliminarlinea flag to 1; the handlers here only set it.
        eliminarlinea = 1
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' Textbox4's number is looked up in EXTRAMURO for the company. A result of 0 means no
        ' sheet, so printing is refused.
        Dim Banderaprueba As Long = sentFuncion.Validar_Tabla("CODEXTRAMURO", "EXTRAMURO", "NUMEXTRAMURO", Me.Textbox4.Text, EmpCodigo)
        If Banderaprueba = 0 Then
            Mensaje("No existe Número de planilla " + Textbox4.Text + " para imprimir !!!", Me.WinPopup1)
            ' On a miss, cmdBuscar is focused and enabled so the user can search for an existing
            ' sheet.
            Me.cmdBuscar.Focus()
            Me.cmdBuscar.Enabled = True

        Else

            ImprimirServicioDelDia()

        End If
    End Sub

    Private Sub TextBox47_Validated(sender As Object, e As EventArgs) Handles TextBox47.Validated
        ' Same check-then-describe pattern for ESTUDIOPROCEDIMIENTO, with no condition prefix on
        ' the number column, writing to Label81.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox47, Label81, "CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", EmpCodigo), Nothing)
        TextBox47.Tag = sentFuncion.Validar_Tabla("CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox47.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox47.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label81.Text = ""
        Else
            Label81.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox47_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox47.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves from TextBox47 to TextBox48. This chain continues to TextBox49 and then
        ' TextBox50.
        If keyascii = 13 Then
            Me.TextBox48.Focus()
        End If


        ' The '*' search on ESTUDIOPROCEDIMIENTO filters by company only. A picked row fills
        ' TextBox47, its Tag and Label81.
        If keyascii = 42 Then
            Buscar_Tabla("ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "CODESTUDIOPROCEDIMIENTO",
                                   "NUMESTUDIOPROCEDIMIENTO", "Buscar Procedimiento", " CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox47.Tag = Campo_clave_tablas
                Me.TextBox47.Text = Campo_numero_tablas
                Me.Label81.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox48_Validated(sender As Object, e As EventArgs) Handles TextBox48.Validated
        ' Second ESTUDIOPROCEDIMIENTO box; same check, with Label82 as its label.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox48, Label82, "CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", EmpCodigo), Nothing)
        TextBox48.Tag = sentFuncion.Validar_Tabla("CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox48.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox48.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label82.Text = ""
        Else
            Label82.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox48_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox48.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Me.TextBox49.Focus()
        End If


        ' Same search as TextBox47, but the result goes to TextBox48 and Label82.
        If keyascii = 42 Then
            Buscar_Tabla("ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "CODESTUDIOPROCEDIMIENTO",
                                   "NUMESTUDIOPROCEDIMIENTO", "Buscar Procedimiento", " CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox48.Tag = Campo_clave_tablas
                Me.TextBox48.Text = Campo_numero_tablas
                Me.Label82.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox49_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox49.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Me.TextBox50.Focus()
        End If

        ' Same search again; TextBox49's description goes to Label86, matching the label set in
        ' TextBox49_Validated.
        If keyascii = 42 Then
            Buscar_Tabla("ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "CODESTUDIOPROCEDIMIENTO",
                                   "NUMESTUDIOPROCEDIMIENTO", "Buscar Procedimiento", " CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox49.Tag = Campo_clave_tablas
                Me.TextBox49.Text = Campo_numero_tablas
                Me.Label86.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox49_Validated(sender As Object, e As EventArgs) Handles TextBox49.Validated
        ' Third ESTUDIOPROCEDIMIENTO box; Label86 holds its description or is blanked on "0".
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox49, Label86, "CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", EmpCodigo), Nothing)
        TextBox49.Tag = sentFuncion.Validar_Tabla("CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox49.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox49.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label86.Text = ""
        Else
            Label86.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox43_Validated(sender As Object, e As EventArgs) Handles TextBox43.Validated
        ' Same check-then-describe pattern against ORDENESTUDIO, writing to Label78.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox43, Label78, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)
        TextBox43.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox43.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox43.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label78.Text = ""
        Else
            Label78.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox43_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox43.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves from TextBox43 to TextBox45. This chain continues to TextBox46 and then
        ' TextBox14.
        If keyascii = 13 Then
            Me.TextBox45.Focus()
        End If


        ' The '*' search on ORDENESTUDIO filters by company only. A picked row fills TextBox43,
        ' its Tag and Label78.
        If keyascii = 42 Then
            Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO",
                                   "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox43.Tag = Campo_clave_tablas
                Me.TextBox43.Text = Campo_numero_tablas
                Me.Label78.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox45_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox45.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Me.TextBox46.Focus()
        End If

        ' Same ORDENESTUDIO search, feeding TextBox45 and Label79.
        If keyascii = 42 Then
            Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO",
                                   "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox45.Tag = Campo_clave_tablas
                Me.TextBox45.Text = Campo_numero_tablas
                Me.Label79.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox46_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox46.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            Me.TextBox14.Focus()
        End If


        ' Same ORDENESTUDIO search, feeding TextBox46 and Label80.
        If keyascii = 42 Then
            Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO",
                                   "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ",
                                   "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox46.Tag = Campo_clave_tablas
                Me.TextBox46.Text = Campo_numero_tablas
                Me.Label80.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox45_Validated(sender As Object, e As EventArgs) Handles TextBox45.Validated
        ' Second ORDENESTUDIO box, paired with Label79.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox45, Label79, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)
        TextBox45.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox45.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox45.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label79.Text = ""
        Else
            Label79.Text = Respuesta
        End If
    End Sub

    Private Sub TextBox46_Validated(sender As Object, e As EventArgs) Handles TextBox46.Validated
        ' Third ORDENESTUDIO box, paired with Label80.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox46, Label80, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)
        TextBox46.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox46.Text, EmpCodigo)
        Dim Respuesta As String = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox46.Text, EmpCodigo)
        If Respuesta = "0" Then
            Label80.Text = ""
        Else
            Label80.Text = Respuesta
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Needs the same document number as cmdAgregar. Unlike cmdAgregar, it also calls
        ' LimpiarDatabinds and then goes back to the identification panel.
        If TextBox10.Text.Length <> 0 Then
            agregarDetalle()
            limpiarDetalle()
            LimpiarDatabinds()
            ' Only Panel1 is shown and focus goes to TextBox10, ready for the next patient.
            ' GroupBox3 is not changed here.
            Panel1.Visible = True
            Panel3.Visible = False
            GroupBox11.Visible = False
            Panel4.Visible = False
            TextBox10.Focus()

        Else
            Mensaje("Ingrese N° de Documento del Cliente/Paciente", Nothing)
        End If


    End Sub

    Private Sub cmdIdentificacion_Click(sender As Object, e As EventArgs) Handles cmdIdentificacion.Click
        ' Shows only the identification panel and puts the cursor in TextBox10. Nothing is added
        ' or cleared.
        Panel1.Visible = True
        Panel3.Visible = False
        GroupBox11.Visible = False
        Panel4.Visible = False
        TextBox10.Focus()
    End Sub

    Private Sub cmdUbicacion_Click(sender As Object, e As EventArgs) Handles cmdUbicacion.Click
        Panel1.Visible = False
        ' Shows Panel3 together with GroupBox3, since GroupBox3 is hidden when a detail is added.
        Panel3.Visible = True
        GroupBox3.Visible = True
        GroupBox11.Visible = False
        Panel4.Visible = False
        TextBox38.Focus()
        ' cmdVentas takes focus last, so focus ends on it rather than TextBox38.
        cmdVentas.Focus()
    End Sub

    Private Sub cmdVentas_Click(sender As Object, e As EventArgs) Handles cmdVentas.Click
        ' Shows the sales area (GroupBox11 and Panel4) and hides the other two panels. It leaves
        ' GroupBox3 as it was.
        Panel1.Visible = False
        Panel3.Visible = False
        GroupBox11.Visible = True
        Panel4.Visible = True
    End Sub

    Private Sub TextBox50_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox50.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        ' Enter in the last study-procedure box adds and clears the detail, then switches to the
        ' sales view. Unlike cmdAgregar, there is no check that TextBox10 is filled.
        If keyascii = 13 Then
            agregarDetalle()
            limpiarDetalle()
            Panel1.Visible = False
            Panel3.Visible = False
            Panel4.Visible = True
            GroupBox3.Visible = False
            GroupBox11.Visible = True
            ' Focus goes to cmdIdentificacion, so another Enter can start the next identification.
            cmdIdentificacion.Focus()
        End If


        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        ' Moves focus to cmdIdentificacion and does nothing else.
        cmdIdentificacion.Focus()
    End Sub


End Class
End Namespace
