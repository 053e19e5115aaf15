' Handles entry and checking of the code fields on this form, plus printing of an existing sheet.
' Each code box follows the same two-part pattern. Its Validated handler checks the typed number
' against a table for the current EmpCodigo and stores the resolved key in the box's Tag. It also
' shows the description in a paired label. Its KeyPress handler moves focus along a fixed chain on
' Enter and opens an MdBuscador lookup on '*', copying the chosen key, number and description into
' Tag, Text and label, so each Tag holds whichever key was written last.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Namespace Stock
Partial Public Class ExtraMuro
    Inherits Form

    ''' <summary>
    ''' Prints only after confirming that the sheet number typed in Textbox4 exists for this
    ''' company; Validar_Tabla returning 0 is treated as no such sheet.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click


        Dim rbno As Long
        rbno = sentFuncion.Validar_Tabla("CODEXTRAMURO", "EXTRAMURO", "NUMEXTRAMURO", Textbox4.Text, EmpCodigo)
        If rbno = 0 Then
            Mensaje("No existe Número de planilla " & Textbox4.Text & " para imprimir !!!", WinPopup1)
            ' Hands control back to the search button so the user can pick another sheet; printing
            ' is skipped entirely on this path.
            cmdBuscar.Enabled = True
            cmdBuscar.Focus()
            Exit Sub
        End If

        ' Reached only when Validar_Tabla gave a non-zero key, so ImprimirComprobante is never
        ' called for an unknown sheet number.
        ImprimirComprobante()

    End Sub

    ''' <summary>
    ''' Validated fires after focus has already left, so this only warns about an empty phone
    ''' number; it neither refocuses nor blocks leaving the box, and a non-empty value is accepted
    ''' as typed.
    ''' </summary>
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated


        If TextBox8.Text.Length = 0 Then
            Mensaje("Ingrese un Número de Teléfono", WinPopup1)
        Else

        End If


        Exit Sub

    End Sub

    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        Dim CadenaNombre As String

        ' The dependent-table helper receives the save button and the label along with the key,
        ' table, description and number column names; whatever text it returns is shown through
        ' Mensaje with no popup target.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label18, "CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", EmpCodigo), Nothing)

        ' The same table is queried again by number to keep the key in Tag; as Button1_Click
        ' treats it, a result of 0 means no match, and that 0 is what Tag then holds.
        TextBox14.Tag = sentFuncion.Validar_Tabla("CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox14.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox14.Text, EmpCodigo)

        ' Descripcion_Tabla returns the string "0" when nothing was found, so the label is blanked
        ' instead of displaying that marker.
        If CadenaNombre = "0" Then
            Label18.Text = ""
        Else
            Label18.Text = CadenaNombre

        End If


    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        Dim CadenaNombre As String

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label23, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)

        TextBox17.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox17.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox17.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label23.Text = ""
        Else
            Label23.Text = CadenaNombre

        End If


    End Sub


    ''' <summary>
    ''' Enter moves focus to TextBox26, '*' opens the study-order search, and a NUL character is
    ''' swallowed; the Enter key itself is not marked handled.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Keys are compared by character code: 13 is Enter, 42 is '*' and 0 is the NUL character.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox26.Focus()

        End If

        If KeyAscii = 42 Then
            ' The search is limited by a CODEMPRESA condition; after it closes, its results are
            ' read from the Campo_* properties of MdBuscador rather than from a return value.
            MdBuscador.Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO", "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of "0" means the search ended without a selection, so the box, its Tag and the
            ' label keep their previous values.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox17.Tag = MdBuscador.Campo_clave_tablas
                TextBox17.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas

            End If

            ' Marking the key handled stops the '*' from being inserted into the box after the
            ' search fills it.
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Same key handling as TextBox17, but for the study/procedure table; Enter continues to
    ''' TextBox29.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox29.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "CODESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", "Buscar Estudio/Procedimiento", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox14.Tag = MdBuscador.Campo_clave_tablas
                TextBox14.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Same validation pattern for the interconsultation table, with the description shown in
    ''' Label26.
    ''' </summary>
    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Dim CadenaNombre As String

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label26, "CODINTERCONSULTAS", "INTERCONSULTAS", "DESINTERCONSULTAS", "NUMINTERCONSULTAS", EmpCodigo), Nothing)

        TextBox19.Tag = sentFuncion.Validar_Tabla("CODINTERCONSULTAS", "INTERCONSULTAS", "NUMINTERCONSULTAS", TextBox19.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESINTERCONSULTAS", "INTERCONSULTAS", "NUMINTERCONSULTAS", TextBox19.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label26.Text = ""
        Else
            Label26.Text = CadenaNombre
        End If


    End Sub

    ''' <summary>
    ''' Enter continues to TextBox24; '*' searches the interconsultation table and fills TextBox19
    ''' and Label26.
    ''' </summary>
    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox24.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("INTERCONSULTAS", "DESINTERCONSULTAS", "CODINTERCONSULTAS", "NUMINTERCONSULTAS", "Buscar Inter Consultas", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox19.Tag = MdBuscador.Campo_clave_tablas
                TextBox19.Text = MdBuscador.Campo_numero_tablas
                Label26.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Second interconsultation box; a selection from the search fills TextBox24 and Label38, and
    ''' Enter continues to TextBox23.
    ''' </summary>
    Private Sub TextBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox23.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("INTERCONSULTAS", "DESINTERCONSULTAS", "CODINTERCONSULTAS", "NUMINTERCONSULTAS", "Buscar Inter Consultas", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox24.Tag = MdBuscador.Campo_clave_tablas
                TextBox24.Text = MdBuscador.Campo_numero_tablas
                Label38.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Second study-order box; a search selection goes to Label43, and Enter continues to
    ''' TextBox27.
    ''' </summary>
    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox27.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO", "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox26.Tag = MdBuscador.Campo_clave_tablas
                TextBox26.Text = MdBuscador.Campo_numero_tablas
                Label43.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Third study-order box; a search selection goes to Label45, and Enter continues to TextBox47.
    ''' </summary>
    Private Sub TextBox27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox47.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO", "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox27.Tag = MdBuscador.Campo_clave_tablas
                TextBox27.Text = MdBuscador.Campo_numero_tablas
                Label45.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Second study/procedure box; a search selection goes to Label48, and Enter continues to
    ''' TextBox20, the first diagnosis box.
    ''' </summary>
    Private Sub TextBox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox20.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "CODESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", "Buscar Estudio/Procedimiento", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox29.Tag = MdBuscador.Campo_clave_tablas
                TextBox29.Text = MdBuscador.Campo_numero_tablas
                Label48.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Disability code check; unlike the other Validated handlers it also insists on a value.
    ''' </summary>
    Private Sub TextBox30_Validated(sender As Object, e As EventArgs) Handles TextBox30.Validated
        Dim CadenaNombre As String

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox30, Label51, "CODDISCAPACIDAD", "DISCAPACIDAD", "DESDISCAPACIDAD", "NUMDISCAPACIDAD", EmpCodigo), Nothing)

        TextBox30.Tag = sentFuncion.Validar_Tabla("CODDISCAPACIDAD", "DISCAPACIDAD", "NUMDISCAPACIDAD", TextBox30.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESDISCAPACIDAD", "DISCAPACIDAD", "NUMDISCAPACIDAD", TextBox30.Text, EmpCodigo)

        ' The emptiness test runs only after the helper and both lookups have already been called
        ' with the empty text. On empty input the warning popup appears and focus goes to
        ' TextBox35, not back to this box.
        If TextBox30.Text = "" Then
            Mensaje("Favor,Ingrese una Discapacidad", WinPopup1)
            TextBox35.Focus()
        Else
            If CadenaNombre = "0" Then
                Label51.Text = ""

            Else
                Label51.Text = CadenaNombre
            End If

        End If


    End Sub

    ''' <summary>
    ''' Extramural procedure check with a condition filter on the dependent-table helper only.
    ''' </summary>
    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        Dim CadenaNombre As String

        ' The number-column argument carries the condition clause in front of
        ' NUMPROCEDIMIENTOEXTRAMURO, so this helper call is limited to procedures whose condition
        ' is 1 or 0. The two sentFuncion calls below pass the plain column and carry no such
        ' clause.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox11, Label68, "CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "(PROCEDIMIENTOEXTRAMUROCONDICION = 1 Or PROCEDIMIENTOEXTRAMUROCONDICION = 0)  AND NUMPROCEDIMIENTOEXTRAMURO", EmpCodigo), Nothing)

        TextBox11.Tag = sentFuncion.Validar_Tabla("CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox11.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", TextBox11.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label68.Text = ""

        Else
            Label68.Text = CadenaNombre
        End If


    End Sub

    ''' <summary>
    ''' Enter continues to TextBox42; '*' opens the procedure search with the same condition 1 or 0
    ''' filter as the helper call in TextBox11_Validated.
    ''' </summary>
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox42.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "CODPROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", "Cirugías de Cataratas", "(PROCEDIMIENTOEXTRAMUROCONDICION = 1 OR PROCEDIMIENTOEXTRAMUROCONDICION = 0) AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label68.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' First of three diagnosis boxes, which chain TextBox20 to TextBox21 to TextBox22. Diagnoses
    ''' are matched on the CODIGO column, and the '*' search lists only rows with
    ''' DIAGNOSTICOCONDICION = 1.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then

            TextBox21.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("DIAGNOSTICOPACIENTE", "DESDIAGNOSTICO", "CODDIAGNOSTICO", "CODIGO", "DIAGNOSTICOS PACIENTES", "DIAGNOSTICOCONDICION = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox20.Tag = MdBuscador.Campo_clave_tablas
                TextBox20.Text = MdBuscador.Campo_numero_tablas
                Label32.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' The text is uppercased before any lookup, so all three calls use the uppercase form; for
    ''' example, "ab1" is looked up as "AB1".
    ''' </summary>
    Private Sub TextBox20_Validated(sender As Object, e As EventArgs) Handles TextBox20.Validated
        Dim CadenaNombre As String

        TextBox20.Text = TextBox20.Text.ToUpper()
        ' None of the three calls here passes the DIAGNOSTICOCONDICION = 1 filter used by the '*'
        ' search, so typing a code is not limited that way.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox20, Label32, "CODDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "DESDIAGNOSTICO", "CODIGO", EmpCodigo), Nothing)
        TextBox20.Tag = sentFuncion.Validar_Tabla("CODDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "CODIGO", TextBox20.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "CODIGO", TextBox20.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label32.Text = ""

        Else
            Label32.Text = CadenaNombre
            ' On a found code, focus jumps straight to TextBox21, so a valid entry advances
            ' without pressing Enter; on a miss, the label is blanked and focus is left alone.
            TextBox21.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Second diagnosis box; it uppercases and resolves the same way and advances to TextBox22 when
    ''' the code is found.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        Dim CadenaNombre As String

        TextBox21.Text = TextBox21.Text.ToUpper()

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label33, "CODDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "DESDIAGNOSTICO", "CODIGO", EmpCodigo), Nothing)
        TextBox21.Tag = sentFuncion.Validar_Tabla("CODDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "CODIGO", TextBox21.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "CODIGO", TextBox21.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label33.Text = ""

        Else
            Label33.Text = CadenaNombre
            TextBox22.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Enter continues to TextBox22; the '*' search fills TextBox21 and Label33.
    ''' </summary>
    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox22.Focus()

        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("DIAGNOSTICOPACIENTE", "DESDIAGNOSTICO", "CODDIAGNOSTICO", "CODIGO", "DIAGNOSTICOS PACIENTES", "DIAGNOSTICOCONDICION = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox21.Tag = MdBuscador.Campo_clave_tablas
                TextBox21.Text = MdBuscador.Campo_numero_tablas
                Label33.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Last diagnosis box; Enter here also switches sections of the form before moving on.
    ''' </summary>
    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then
            ' Hides Panel1 and GroupBox11 and shows Panel3 and GroupBox3, so TextBox38 in the next
            ' section is visible before it receives focus.
            Panel1.Visible = False
            Panel3.Visible = True
            GroupBox3.Visible = True
            GroupBox11.Visible = False
            TextBox38.Focus()

        End If

        If KeyAscii = 42 Then

            ' Same filtered diagnosis search as the other two boxes, with the selection shown in
            ' Label34.
            MdBuscador.Buscar_Tabla("DIAGNOSTICOPACIENTE", "DESDIAGNOSTICO", "CODDIAGNOSTICO", "CODIGO", "DIAGNOSTICOS PACIENTES", "DIAGNOSTICOCONDICION = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox22.Tag = MdBuscador.Campo_clave_tablas
                TextBox22.Text = MdBuscador.Campo_numero_tablas
                Label34.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Third diagnosis box, uppercased and resolved like the first two.
    ''' </summary>
    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        Dim CadenaNombre As String

        TextBox22.Text = TextBox22.Text.ToUpper()

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox22, Label34, "CODDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "DESDIAGNOSTICO", "CODIGO", EmpCodigo), Nothing)
        TextBox22.Tag = sentFuncion.Validar_Tabla("CODDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "CODIGO", TextBox22.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESDIAGNOSTICO", "DIAGNOSTICOPACIENTE", "CODIGO", TextBox22.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label34.Text = ""

        Else
            Label34.Text = CadenaNombre
            ' On a found code focus goes to TextBox38, but the panel switch is done only by the
            ' Enter branch of TextBox22_KeyPress, not here.
            TextBox38.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Study-order check for TextBox26, with its description in Label43.
    ''' </summary>
    Private Sub TextBox26_Validated(sender As Object, e As EventArgs) Handles TextBox26.Validated
        Dim CadenaNombre As String

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox26, Label43, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)

        TextBox26.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox26.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox26.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label43.Text = ""

        Else
            Label43.Text = CadenaNombre

        End If


    End Sub

    ''' <summary>
    ''' Study-order check for TextBox27, with its description in Label45.
    ''' </summary>
    Private Sub TextBox27_Validated(sender As Object, e As EventArgs) Handles TextBox27.Validated
        Dim CadenaNombre As String

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox27, Label45, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)

        TextBox27.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox27.Text, EmpCodigo)
        CadenaNombre = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox27.Text, EmpCodigo)

        If CadenaNombre = "0" Then
            Label45.Text = ""

        Else
            Label45.Text = CadenaNombre

        End If


    End Sub

    ''' <summary>
    ''' Enter continues to TextBox32; '*' opens the disability search.
    ''' </summary>
    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox32.Focus()

        End If

        If KeyAscii = 42 Then
            ' This uses Buscar_Tabla_Ultimo instead of Buscar_Tabla, passing TIPODISCAPACIDAD
            ' where the other searches pass a title and no CODEMPRESA condition string.
            MdBuscador.Buscar_Tabla_Ultimo("DISCAPACIDAD", "DESDISCAPACIDAD", "CODDISCAPACIDAD", "NUMDISCAPACIDAD", "TIPODISCAPACIDAD", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox30.Tag = MdBuscador.Campo_clave_tablas
                TextBox30.Text = MdBuscador.Campo_numero_tablas
                Label51.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Accepts only D or N after trimming and uppercasing. For example, " d " becomes "D" and
    ''' Label54 shows "DIABETES"; "X" raises the warning and refocuses the box.
    ''' </summary>
    Private Sub TextBox31_Validated(sender As Object, e As EventArgs) Handles TextBox31.Validated
        If TextBox31.Text.Trim <> "" Then
            TextBox31.Text = TextBox31.Text.Trim.ToUpper()

            ' The text was already trimmed and uppercased just above, so the repeated Trim and
            ' ToUpper calls here do not change the result.
            If TextBox31.Text.Trim.ToUpper <> "D" And TextBox31.Text.Trim.ToUpper <> "N" Then
                Mensaje("Favor, Ingrese D=DIABETES, N=N0", WinPopup1)
                TextBox31.Focus()
            Else
                ' Only "D" or "N" can reach this branch, so exactly one of the two label texts is
                ' set.
                If TextBox31.Text = "D" Then
                    Label54.Text = "DIABETES"
                ElseIf TextBox31.Text = "N" Then
                    Label54.Text = "NO"
                End If

            End If

        Else
            ' An empty or blank entry is rejected too: the box is refocused so the user must
            ' choose D or N.
            Mensaje("Favor,Ingrese D=DIABETES, N=NINGUNO", WinPopup1)
            TextBox31.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Enter continues to TextBox34 and a NUL character is swallowed; this box has no '*' search,
    ''' since only D or N are valid.
    ''' </summary>
    Private Sub TextBox31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox34.Focus()

        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
End Class
End Namespace
