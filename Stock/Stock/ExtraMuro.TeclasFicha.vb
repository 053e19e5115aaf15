' Keyboard navigation and field checks for the ExtraMuro form's data-entry fields. Enter and the
' Up/Down arrows move focus along a fixed order of controls. Typing an asterisk in some fields
' opens an MdBuscador search, and the chosen row's key, number and description are copied into the
' textbox's Tag, its Text and a companion label. Validated handlers do two kinds of checks: they
' accept one-letter answers such as S/N and show the meaning in a label, or they look up typed
' numbers through sentFuncion, storing the row key in Tag and the description in a label. Several
' handlers read cmdGrabar.Enabled, so search and route checks only act while the record can be
' saved.
Imports Stock
Imports Funcion
Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach TextBox40's KeyPress and
    ''' Validated handlers; its S/N answer is shown as SI or NO in Label64.
    ''' </summary>
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label

    Private Sub TextBox28_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim campo As Short
        ' Asc gives the character code, so Enter arrives as a carriage return (13), which equals
        ' Keys.Enter and moves focus to the city field.
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox39.Focus()
        ' A NUL character (code 0) is swallowed so it never reaches the textbox.
        If campo = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox23_Validated(sender As Object, e As System.EventArgs) Handles TextBox23.Validated
        ' Empty input is rejected as well: the Else branch repeats the prompt and refocuses, so
        ' the user cannot leave this field blank.
        If TextBox23.Text.Trim <> "" Then
            ' Input is trimmed and upper-cased before comparing, so " s " counts as "S" and sets
            ' Label40 to SI; anything else, such as "X", shows the prompt in WinPopup1 and returns
            ' focus here.
            If TextBox23.Text.Trim.ToUpper <> "S" And TextBox23.Text.Trim.ToUpper <> "N" Then
                Principal.Mensaje("Favor, Ingrese S=SI, N=NO ", WinPopup1)
                TextBox23.Focus()
            Else

                If TextBox23.Text.Trim.ToUpper = "S" Then
                    Label40.Text = "SI"
                ElseIf TextBox23.Text.Trim.ToUpper = "N" Then
                    Label40.Text = "NO"
                End If

            End If
        Else
            Principal.Mensaje("Favor,Ingrese S=SI, N=NO ", WinPopup1)
            TextBox23.Focus()
        End If
    End Sub


    Private Sub TextBox23_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox11.Focus()
    End Sub

    Private Sub TextBox24_Validated(sender As Object, e As System.EventArgs) Handles TextBox24.Validated
        Dim _descripcion As String
        ' Principal.Mensaje shows the result of the dependent-table check with no popup. Then
        ' Validar_Tabla maps the typed number to the row's code, which is kept in Tag for later
        ' use, and Descripcion_Tabla fetches the display text. All three calls use the same table,
        ' number column and company code.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox24, Me.Label38, "CODINTERCONSULTAS",
            "INTERCONSULTAS",
            "DESINTERCONSULTAS",
            "NUMINTERCONSULTAS",
            Principal.EmpCodigo), Nothing)
        TextBox24.Tag = sentFuncion.Validar_Tabla(
            "CODINTERCONSULTAS",
            "INTERCONSULTAS",
            "NUMINTERCONSULTAS",
            TextBox24.Text, Principal.EmpCodigo)
        _descripcion = sentFuncion.Descripcion_Tabla(
          "DESINTERCONSULTAS",
            "INTERCONSULTAS",
            "NUMINTERCONSULTAS",
            TextBox24.Text, Principal.EmpCodigo)
        ' A description of "0" is shown as an empty label instead of the literal zero.
        If _descripcion = "0" Then
            Label38.Text = ""
        Else
            Label38.Text = _descripcion
        End If
    End Sub

    Private Sub TextBox29_Validated(sender As Object, e As System.EventArgs) Handles TextBox29.Validated
        Dim _descripcion As String
        ' Same three-step lookup as TextBox24, applied to the study/procedure table, with the
        ' description going to Label48.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox29, Me.Label48, "CODESTUDIOPROCEDIMIENTO",
          "ESTUDIOPROCEDIMIENTO",
          "DESESTUDIOPROCEDIMIENTO",
          "NUMESTUDIOPROCEDIMIENTO",
          Principal.EmpCodigo), Nothing)
        TextBox29.Tag = sentFuncion.Validar_Tabla(
              "CODESTUDIOPROCEDIMIENTO",
              "ESTUDIOPROCEDIMIENTO",
              "NUMESTUDIOPROCEDIMIENTO",
              TextBox29.Text, Principal.EmpCodigo)
        _descripcion = sentFuncion.Descripcion_Tabla(
              "DESESTUDIOPROCEDIMIENTO",
              "ESTUDIOPROCEDIMIENTO",
                "NUMESTUDIOPROCEDIMIENTO",
              TextBox29.Text, Principal.EmpCodigo)
        ' A returned "0" clears Label48 instead of displaying it.
        If _descripcion = "0" Then
            Label48.Text = ""
        Else
            Label48.Text = _descripcion
        End If
    End Sub

    Private Sub TextBox34_Validated(sender As Object, e As System.EventArgs) Handles TextBox34.Validated
        If TextBox34.Text.Trim <> "" Then
            Dim txt As String
            txt = TextBox34.Text
            txt.ToUpper()
            ' Accepts only H or N after trimming and upper-casing. H shows HIPERTENSION in Label55
            ' and N shows NO; anything else, or an empty box, shows the prompt and refocuses.
            If TextBox34.Text.Trim.ToUpper <> "H" And TextBox34.Text.Trim.ToUpper <> "N" Then
                Principal.Mensaje("Favor,Ingrese H=HIPERTENSION, N=N0", WinPopup1)
                TextBox34.Focus()
            Else

                If TextBox34.Text.Trim.ToUpper = "H" Then
                    Label55.Text = "HIPERTENSION"
                ElseIf TextBox34.Text.Trim.ToUpper = "N" Then
                    Label55.Text = "NO"
                End If

            End If
        Else
            Principal.Mensaje("Favor,Ingrese H=HIPERTENSION, N=NO", WinPopup1)
            TextBox34.Focus()
        End If
    End Sub

    Private Sub TextBox35_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        ' Enter moves on to TextBox36.
        If campo = Keys.Enter Then TextBox36.Focus()
        ' Code 42 is the asterisk. It opens the route search, and a non-zero key from MdBuscador
        ' means a row was picked, so its key, number and description fill Tag, Text and Label63.
        If campo = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "",
                                      "", "", "", "", "", "",
                                      "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox35.Tag = MdBuscador.Campo_clave_tablas
                TextBox35.Text = MdBuscador.Campo_numero_tablas
                Label63.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the asterisk itself out of the textbox, whether or not
            ' a row was chosen.
            e.Handled = True
        End If
        If campo = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox34_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox30.Focus()
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox33.Focus()
    End Sub


    ''' <summary>
    ''' Same Enter handling as TextBox32, sending focus to TextBox33.
    ''' </summary>
    Private Sub TextBox37_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox33.Focus()
    End Sub

    ''' <summary>
    ''' The route check runs only while cmdGrabar is enabled, so nothing is verified when the form
    ''' is not in a saving state.
    ''' </summary>
    Private Sub TextBox35_Validated(sender As Object, e As System.EventArgs) Handles TextBox35.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox35.Text.Trim.Length = 0 Then
                Principal.Mensaje("Debe ingresar el Turno", Nothing)
                TextBox35.Focus()
                Exit Sub
            End If
            Dim _descripcion As String
            ' The label is cleared first so an old route description does not stay on screen if
            ' the new code fails the check below.
            Label63.Text = ""
            TextBox35.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS",
                  "NUMRUTA", TextBox35.Text, Principal.EmpCodigo)
            ' Validar_Tabla returning 0 is treated as an unknown route. The user is sent back to
            ' the field and no description is fetched.
            If TextBox35.Tag = 0 Then
                Principal.Mensaje("Codigo no existe...Verifique!!!", Nothing)
                TextBox35.Focus()
                Exit Sub
            End If
            _descripcion = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS",
            "NUMRUTA", TextBox35.Text, Principal.EmpCodigo)
            Label63.Text = _descripcion
        End If
    End Sub

    Private Sub TextBox38_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox19.Focus()
    End Sub

    Private Sub TextBox33_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox16.Focus()
    End Sub

    ''' <summary>
    ''' Up/Down arrows link the fields in a chain: TextBox20, 21, 22, 14, 29, 38, 19, 24, 23, 11.
    ''' Each handler sends Up to the previous field and Down to the next one, so changing one link
    ''' means updating its neighbour too.
    ''' </summary>
    Private Sub TextBox21_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()

            Case Keys.Down
                TextBox22.Focus()

        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()

            Case Keys.Down
                TextBox14.Focus()

        End Select
    End Sub

    Private Sub TextBox38_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox38.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()

            Case Keys.Down
                TextBox19.Focus()

        End Select
    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox38.Focus()

            Case Keys.Down
                TextBox24.Focus()

        End Select
    End Sub

    Private Sub TextBox24_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()

            Case Keys.Down
                TextBox23.Focus()

        End Select
    End Sub

    Private Sub TextBox23_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox24.Focus()

            Case Keys.Down
                TextBox11.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Would place TextBox40 between TextBox23 (Up) and TextBox41 (Down) in the arrow-key chain.
    ''' </summary>
    Private Sub TextBox40_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()

            Case Keys.Down
                TextBox41.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox17, 26, 27 and 47 form a second arrow chain that starts below TextBox41.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox41.Focus()

            Case Keys.Down
                TextBox26.Focus()

        End Select
    End Sub

    Private Sub TextBox26_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                TextBox27.Focus()

        End Select
    End Sub

    Private Sub TextBox27_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()

            Case Keys.Down
                TextBox47.Focus()

        End Select
    End Sub

    Private Sub TextBox14_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()

            Case Keys.Down
                TextBox29.Focus()

        End Select
    End Sub

    Private Sub TextBox29_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()

            Case Keys.Down
                TextBox38.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox30 sits between TextBox34 (Up) and TextBox32 (Down).
    ''' </summary>
    Private Sub TextBox30_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox34.Focus()

            Case Keys.Down
                TextBox32.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' TextBox15, 8, 28 and 39 form another chain; Fecha2 leads into it from TextBox5.
    ''' </summary>
    Private Sub TextBox28_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()

            Case Keys.Down
                TextBox39.Focus()

        End Select
    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()

            Case Keys.Down
                TextBox28.Focus()

        End Select
    End Sub

    Private Sub Fecha2_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()

            Case Keys.Down
                TextBox15.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox20 goes to TextBox46, which joins the main chain to the field above it.
    ''' </summary>
    Private Sub TextBox20_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox46.Focus()

            Case Keys.Down
                TextBox21.Focus()

        End Select
    End Sub

    Private Sub TextBox40_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        ' Enter goes straight to the procedure field TextBox41, matching the focus move
        ' TextBox40_Validated makes after a valid answer.
        If campo = Keys.Enter Then TextBox41.Focus()
    End Sub

    Private Sub TextBox41_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        If campo = Keys.Enter Then TextBox17.Focus()
        ' An asterisk opens the procedure search. The filter limits rows to condition values 3 or
        ' 0, and the title labels it as other surgeries. A key other than "0" fills Tag, Text and
        ' Label71.
        If campo = 42 Then
            MdBuscador.Buscar_Tabla("PROCEDIMIENTOEXTRAMURO",
                             "DESPROCEDIMIENTOEXTRAMURO",
                             "CODPROCEDIMIENTOEXTRAMURO",
                             "NUMPROCEDIMIENTOEXTRAMURO",
                             " Otras Cirugias ",
                             "(PROCEDIMIENTOEXTRAMUROCONDICION = 3 OR PROCEDIMIENTOEXTRAMUROCONDICION = 0) AND CODEMPRESA = ",
                             "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox41.Tag = MdBuscador.Campo_clave_tablas
                TextBox41.Text = MdBuscador.Campo_numero_tablas
                Label71.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If campo = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox40_Validated(sender As Object, e As System.EventArgs) Handles TextBox40.Validated
        If TextBox40.Text.Trim <> "" Then
            Dim txt As String
            txt = TextBox40.Text
            txt.ToUpper()

            ' S shows SI and N shows NO in Label64, then focus moves to TextBox41. Other input, or
            ' an empty box, shows the prompt and stays here.
            If TextBox40.Text.Trim.ToUpper <> "S" And TextBox40.Text.Trim.ToUpper <> "N" Then
                Principal.Mensaje("Favor, Ingrese S=SI, N=N0", WinPopup1)
                TextBox40.Focus()
            Else

                If TextBox40.Text.Trim.ToUpper = "S" Then
                    Label64.Text = "SI"
                ElseIf TextBox40.Text.Trim.ToUpper = "N" Then
                    Label64.Text = "NO"
                End If
                TextBox41.Focus()
            End If
        Else
            Principal.Mensaje("Favor,Ingrese S=SI, N=NO", WinPopup1)
            TextBox40.Focus()
        End If
    End Sub


    Private Sub TextBox41_Validated(sender As Object, e As System.EventArgs) Handles TextBox41.Validated
        Dim _descripcion As String
        ' The dependent check is given a number-column argument that carries the condition 3-or-0
        ' restriction. The following Validar_Tabla and Descripcion_Tabla calls use the plain
        ' number column, so they are not limited by condition.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox41, Me.Label71, "CODPROCEDIMIENTOEXTRAMURO",
            "PROCEDIMIENTOEXTRAMURO",
            "DESPROCEDIMIENTOEXTRAMURO",
            "(PROCEDIMIENTOEXTRAMUROCONDICION = 3 Or PROCEDIMIENTOEXTRAMUROCONDICION = 0)  AND NUMPROCEDIMIENTOEXTRAMURO",
            Principal.EmpCodigo), Nothing)
        TextBox41.Tag = sentFuncion.Validar_Tabla(
            "CODPROCEDIMIENTOEXTRAMURO",
            "PROCEDIMIENTOEXTRAMURO",
            "NUMPROCEDIMIENTOEXTRAMURO",
            TextBox41.Text, Principal.EmpCodigo)
        _descripcion = sentFuncion.Descripcion_Tabla(
          "DESPROCEDIMIENTOEXTRAMURO",
            "PROCEDIMIENTOEXTRAMURO",
            "NUMPROCEDIMIENTOEXTRAMURO",
            TextBox41.Text, Principal.EmpCodigo)
        ' A description of "0" is shown as blank in Label71.
        If _descripcion = "0" Then
            Label71.Text = ""
        Else
            Label71.Text = _descripcion
        End If
    End Sub

    ''' <summary>
    ''' An empty box passes without a message; only non-empty input is checked.
    ''' </summary>
    Private Sub TextBox32_Validated(sender As Object, e As System.EventArgs) Handles TextBox32.Validated
        If TextBox32.Text.Trim <> "" Then
            Dim txt As String
            txt = TextBox32.Text
            txt.ToUpper()
            ' Only S is accepted here. If TextBox33 already holds R, the pair is rejected and
            ' focus returns, so S and R can never be saved together.
            If TextBox32.Text.Trim.ToUpper <> "S" Then
                Principal.Mensaje("Favor,Ingrese S para NUEVO", WinPopup1)
                TextBox32.Focus()
            Else
                If TextBox32.Text.Trim.ToUpper = "S" And TextBox33.Text.Trim.ToUpper = "R" Then
                    Principal.Mensaje("El Paciente no puede ser Recurrente o Nuevo a la vez", WinPopup1)
                    TextBox32.Focus()
                    Exit Sub
                End If
                ' Once the answer is valid, focus moves on to TextBox33 so the paired field is
                ' filled next.
                TextBox33.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox33_Validated(sender As Object, e As System.EventArgs) Handles TextBox33.Validated
        If TextBox33.Text.Trim <> "" Then
            Dim txt As String
            txt = TextBox33.Text
            txt.ToUpper()
            ' R or N is accepted, and empty input passes silently. The same S-with-R check as in
            ' TextBox32_Validated runs from this side, so the conflict is caught whichever field
            ' is edited last.
            If (TextBox33.Text.Trim.ToUpper <> "R") And (TextBox33.Text.Trim.ToUpper <> "N") Then
                Principal.Mensaje("Favor, Ingrese R para Retorno", WinPopup1)
                TextBox33.Focus()
            Else
                If TextBox32.Text.Trim.ToUpper = "S" And TextBox33.Text.Trim.ToUpper = "R" Then
                    Principal.Mensaje("El Paciente no puede ser Recurrente o Nuevo a la vez", WinPopup1)
                    TextBox33.Focus()
                    Exit Sub
                Else
                End If
            End If
        End If
    End Sub

    Private Sub TextBox38_Validated(sender As Object, e As System.EventArgs) Handles TextBox38.Validated
        If TextBox38.Text.Trim <> "" Then
            Dim txt As String
            txt = TextBox38.Text
            txt.ToUpper()
            ' R shows REFRACCION in Label57 and moves focus to TextBox19; N shows NO and leaves
            ' focus to the normal tab order. An empty box is rejected with the prompt.
            If TextBox38.Text.Trim.ToUpper <> "R" And TextBox38.Text.Trim.ToUpper <> "N" Then
                Principal.Mensaje("Favor, Ingrese R=REFRACCION, N=N0", WinPopup1)
                TextBox38.Focus()
            Else

                If TextBox38.Text.Trim.ToUpper = "R" Then
                    Label57.Text = "REFRACCION"
                    TextBox19.Focus()
                ElseIf TextBox38.Text.Trim.ToUpper = "N" Then
                    Label57.Text = "NO"
                Else
                End If
            End If
        Else
            Principal.Mensaje("Favor, Ingrese R=REFRACCION, N=N0", WinPopup1)
            TextBox38.Focus()
        End If
    End Sub


    Private Sub TextBox39_Validated(sender As Object, e As System.EventArgs) Handles TextBox39.Validated
        ' Nothing is checked or displayed when the city box is empty.
        If TextBox39.Text.Trim <> "" Then
            Dim _descripcion, _codigo_departamento, _descripcion_departamento, _codigo_pais, _descripcion_pais
            Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox39, Me.Label67, "CODCIUDAD",
                "CIUDAD",
                "DESCIUDAD",
                "NUMCIUDAD",
                Principal.EmpCodigo), Nothing)
            ' Tag must hold the city code before the department lookup below, because that lookup
            ' searches CIUDAD by CODCIUDAD using Tag and not by the typed number.
            TextBox39.Tag = sentFuncion.Validar_Tabla(
                "CODCIUDAD",
                "CIUDAD",
                "NUMCIUDAD",
                TextBox39.Text, Principal.EmpCodigo)
            _descripcion = sentFuncion.Descripcion_Tabla(
              "DESCIUDAD",
                "CIUDAD",
                "NUMCIUDAD",
                TextBox39.Text, Principal.EmpCodigo)

            ' Descripcion_Tabla is reused as a general single-column fetch. It walks city to
            ' department code, department code to department name and country code, and country
            ' code to country name. Each step feeds the next, so the order cannot change.
            _codigo_departamento = sentFuncion.Descripcion_Tabla(
                "CODDEPARTAMENTO",
                "CIUDAD",
                "CODCIUDAD",
                TextBox39.Tag, Principal.EmpCodigo)
            _descripcion_departamento = sentFuncion.Descripcion_Tabla(
                "DESDEPARTAMENTO",
                "DEPARTAMENTO",
                "CODDEPARTAMENTO",
                _codigo_departamento, Principal.EmpCodigo)
            _codigo_pais = sentFuncion.Descripcion_Tabla(
                "CODPAIS",
                "DEPARTAMENTO",
                "CODDEPARTAMENTO",
                _codigo_departamento, Principal.EmpCodigo)
            _descripcion_pais = sentFuncion.Descripcion_Tabla(
               "DESPAIS",
               "PAIS",
               "CODPAIS",
               _codigo_pais, Principal.EmpCodigo)

            ' All three names are trimmed and joined into one line in Label67, replacing any
            ' description the search had put there.
            Label67.Text = "CIUDAD-" & _descripcion.Trim & " - DEPARTEMENTO - " & _descripcion_departamento.Trim & "- PAIS-" & _descripcion_pais.Trim
        End If
    End Sub

    Private Sub TextBox39_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        ' The asterisk opens a city search only while cmdGrabar is enabled. The query joins CIUDAD
        ' to ZONA so the zone description is listed as an extra column.
        If campo = 42 Then
            If cmdGrabar.Enabled = True Then
                MdBuscador.Buscar_Tabla("CIUDAD C INNER JOIN ZONA D ON C.CODZONA = D.CODZONA", "C.DESCIUDAD", "C.CODCIUDAD", "C.NUMCIUDAD", "Buscar Ciudad", _
                                            "C.CODEMPRESA = ", "", "", "D.DESZONA", "Zona", "", "",
                                            "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox39.Tag = MdBuscador.Campo_clave_tablas
                    TextBox39.Text = MdBuscador.Campo_numero_tablas
                    Label67.Text = MdBuscador.Campo_descripcion_tablas
                End If
            End If
            ' The asterisk is swallowed even when the search did not open, so it is never typed
            ' into the city code.
            e.Handled = True
        End If
        ' Enter moves to TextBox31.
        If campo = Keys.Enter Then TextBox31.Focus()
        If campo = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox42_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim campo As Short
        campo = Asc(e.KeyChar)
        ' Enter moves from this field to TextBox41.
        If campo = Keys.Enter Then TextBox41.Focus()
        ' An asterisk opens the procedure search limited to condition values 0 or 2 and titled
        ' retina surgery. A key other than "0" fills TextBox42's Tag and Text and Label69.
        If campo = 42 Then
            MdBuscador.Buscar_Tabla("PROCEDIMIENTOEXTRAMURO",
                             "DESPROCEDIMIENTOEXTRAMURO",
                             "CODPROCEDIMIENTOEXTRAMURO",
                             "NUMPROCEDIMIENTOEXTRAMURO",
                             "Cirugía de Retina",
                             "(PROCEDIMIENTOEXTRAMUROCONDICION = 0 OR PROCEDIMIENTOEXTRAMUROCONDICION = 2) AND CODEMPRESA = ",
                             "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox42.Tag = MdBuscador.Campo_clave_tablas
                TextBox42.Text = MdBuscador.Campo_numero_tablas
                Label69.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If campo = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
