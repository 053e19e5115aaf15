' Drives the ExtraMuro form's link actions, arrow-key navigation and route and doctor lookups.
' LinkLabel2 shows detAjustes in dgDetalle and opens the MdBuscador picker for the patients of the
' load typed in Textbox4. It then moves the grid to the first line of the chosen patient, and also
' loads that line through CargarLineaOtro when cmdGrabar is enabled. Route and doctor boxes share
' one pattern: Enter jumps ahead, '*' opens a search that fills Tag with the key, Text with the
' number and a label with the description, and Validated re-checks a typed code only while
' cmdGrabar is enabled.
Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim Numcedulas As String
        Dim j As Integer
        Dim VistaAjuste As DataView
        ' The grid is bound to a view over a copy of detAjustes, so sorting by LIN orders the
        ' display without touching the rows of detAjustes itself.
        If detAjustes.Rows.Count <> 0 Then
            VistaAjuste = detAjustes.Copy.DefaultView
            VistaAjuste.Sort = "LIN"
            ' A view with no visible rows clears the grid and its table styles. Otherwise the
            ' styles are built, the view is bound with the first row current, and Panel1 and
            ' Panel3 give way to GroupBox11 and Panel4.
            If VistaAjuste.Count = 0 Then
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
            Else
                MakeDataStyle()
                dgDetalle.DataSource = VistaAjuste
                dgDetalle.CurrentRowIndex = 0
                Panel1.Visible = False
                Panel3.Visible = False
                GroupBox11.Visible = True
                Panel4.Visible = True
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' Joins every Numcedula with ", ", for example rows 101 and 205 give "101, 205". The
        ' string stays empty when detAjustes has no rows, which sends the code to the warning
        ' branch and ends the handler before any search.
        Numcedulas = ""
        For j = 0 To detAjustes.Rows.Count - 1 Step 1
            If j = 0 Then
                Numcedulas = detAjustes.Rows(j).Item("Numcedula")
            Else
                Numcedulas = Numcedulas & ", " & detAjustes.Rows(j).Item("Numcedula")
            End If
        Next
        If Numcedulas <> "" Then
            ' Lists the patients of the extramuro load whose NUMEXTRAMURO equals Textbox4, with
            ' apellido and nombre as the description and the ficha number as an extra column.
            ' Single quotes in the typed text are doubled so the value stays one SQL string
            ' literal.
            MdBuscador.Buscar_Tabla("EXTRAMURO E  " & vbCrLf & " INNER JOIN EXTRAMURODETALLE ED ON E.CODEXTRAMURO=ED.CODEXTRAMURO" & vbCrLf & " LEFT OUTER JOIN CLIENTES C ON ED.CODCLIENTEMAESTRO=C.CODCLIENTE ", " LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "Ed.NUMCEDULA", " RTRIM(ED.NUMCEDULA)", "Listado de Pacientes de la Carga N°= " & Textbox4.Text & "", " E.NUMEXTRAMURO='" & Textbox4.Text.Replace("'", "''") & "' AND  E.CODEMPRESA = ",
                         "", "", " ", "", " RTRIM(ED.FICHANUMERO)", " N° DE FICHA", " ", "", "", "", "")
        Else
            Mensaje("Verifique... NO se encuentra ningun cliente/paciente..", WinPopup1)
            Textbox4.Focus()
            Exit Sub
        End If
        ' The picker leaves Campo_clave_tablas as "0" when nothing was chosen. That case ends in
        ' the "not found" message.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            Dim vistaDetaAux As DataView
            vistaDetaAux = detAjustes.Copy.DefaultView
            vistaDetaAux.Sort = "LIN"
            ' The chosen key is matched against the NumCedula column of a fresh sorted copy, so
            ' only that patient's lines remain in LIN order.
            vistaDetaAux.RowFilter = "NumCedula = '" & MdBuscador.Campo_clave_tablas & "'"
            ' With cmdGrabar disabled the grid is only positioned. When it is enabled, the line is
            ' also loaded through CargarLineaOtro. In both branches Exit For keeps only the first
            ' matching line.
            If Me.cmdGrabar.Enabled = False Then
                For i = 0 To vistaDetaAux.Count - 1 Step 1
                    ' LIN is 1-based and grid rows are 0-based, so LIN 3 selects row 2. This
                    ' relies on the grid, bound to the LIN-sorted view above, holding LIN values
                    ' 1, 2, 3… in order.
                    dgDetalle.Select(vistaDetaAux(i)("LIN") - 1)
                    Dim currentCell As DataGridCell = New DataGridCell(vistaDetaAux(i)("LIN") - 1, 0)
                    dgDetalle.CurrentCell = currentCell
                    Exit For
                Next
            Else
                For i = 0 To vistaDetaAux.Count - 1 Step 1
                    dgDetalle.Select(vistaDetaAux(i)("LIN") - 1)
                    CargarLineaOtro(vistaDetaAux(i)("LIN") - 1)
                    Dim currentCell As DataGridCell = New DataGridCell(vistaDetaAux(i)("LIN") - 1, 0)
                    dgDetalle.CurrentCell = currentCell
                    Exit For
                Next
            End If
        Else
            Mensaje("El empleado buscado.. no se entra verifique..", WinPopup1)

        End If
        Textbox4.Focus()
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The KeyDown handlers link boxes into one vertical chain walked by Up and Down: TextBox28,
    ''' 39, 31, 34, 30, 32, 33, 16, 37, 44, 3, 35, 36, 51, 53, 25, 52, 54, 43, 45, 46, 20. Changing
    ''' one link needs the matching Up or Down in its neighbour's handler.
    ''' </summary>
    Private Sub TextBox39_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox28.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox39.Focus()
            Case Keys.Down
                TextBox34.Focus()
        End Select
    End Sub

    Private Sub TextBox34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox34.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox33.Focus()
        End Select
    End Sub

    Private Sub TextBox33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox44 sits between TextBox37 above and TextBox3 below. TextBox35's Up returns to
    ''' TextBox3, which continues the chain.
    ''' </summary>
    Private Sub TextBox44_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox44.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox36 enters the doctor and route group, starting at TextBox51.
    ''' </summary>
    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox35.Focus()
            Case Keys.Down
                TextBox51.Focus()
        End Select
    End Sub

    Private Sub TextBox25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox53.Focus()
            Case Keys.Down
                TextBox52.Focus()
        End Select
    End Sub

    Private Sub TextBox43_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox43.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox54.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox43.Focus()
            Case Keys.Down
                TextBox46.Focus()
        End Select
    End Sub

    Private Sub TextBox46_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox46.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox37_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox44.Focus()
        End Select
    End Sub

    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A second, separate chain runs TextBox23, 11, 42, 41, 17.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox42.Focus()
        End Select
    End Sub

    Private Sub TextBox42_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox41.Focus()
        End Select
    End Sub

    Private Sub TextBox41_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox41.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox42.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A third chain runs TextBox27, 47, 48, 49, 50 and ends on the cmdAgregar button.
    ''' </summary>
    Private Sub TextBox47_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox47.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()
            Case Keys.Down
                TextBox48.Focus()
        End Select
    End Sub

    Private Sub TextBox48_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox48.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox47.Focus()
            Case Keys.Down
                TextBox49.Focus()
        End Select
    End Sub

    Private Sub TextBox49_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox49.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox48.Focus()
            Case Keys.Down
                TextBox50.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last box of the chain hands focus to cmdAgregar, and no box leads back from it
    ''' here.
    ''' </summary>
    Private Sub TextBox50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox50.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox49.Focus()
            Case Keys.Down
                cmdAgregar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Clears the detail fields, then runs the identification button's click handler directly,
    ''' passing along this link's sender and event args. Focus ends on TextBox10.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        limpiarDetalle()
        cmdIdentificacion.Focus()
        cmdIdentificacion_Click(sender, e)
        TextBox10.Focus()
    End Sub

    ''' <summary>
    ''' While cmdGrabar is enabled, looks up the typed route number. Tag receives the CODRUTA
    ''' returned by Validar_Tabla, and a positive key also fetches DESRUTA into Label90. An unknown
    ''' number leaves the label blank, and the Tag holds whatever key Validar_Tabla returned.
    ''' </summary>
    Private Sub TextBox53_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox53.Validated
        Dim AuxRuta As String
        Dim Cod As Long
        If Me.cmdGrabar.Enabled = True Then
            Label90.Text = ""
            TextBox53.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox53.Text, EmpCodigo)
            If TextBox53.Tag > 0 Then
                AuxRuta = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox53.Text, EmpCodigo)
                Label90.Text = AuxRuta
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same route lookup as TextBox53, writing to TextBox54's Tag and Label92.
    ''' </summary>
    Private Sub TextBox54_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox54.Validated
        Dim AuxRuta As String
        Dim Cod As Long
        If Me.cmdGrabar.Enabled = True Then
            Label92.Text = ""
            TextBox54.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox54.Text, EmpCodigo)
            If TextBox54.Tag > 0 Then
                AuxRuta = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox54.Text, EmpCodigo)
                Label92.Text = AuxRuta
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter (13) moves focus to TextBox25 without marking the key handled. '*' (42) opens the
    ''' route search and is marked handled, so the asterisk never reaches the text. A pick with a
    ''' nonzero key fills Tag, Text and Label90 together, and a cancelled search leaves them
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox53_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox53.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox53.Tag = MdBuscador.Campo_clave_tablas
                TextBox53.Text = MdBuscador.Campo_numero_tablas
                Label90.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TextBox53_KeyPress for TextBox54, with Label92 as the description. Enter jumps to
    ''' TextBox43, the same target as Down.
    ''' </summary>
    Private Sub TextBox54_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox54.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox43.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox54.Tag = MdBuscador.Campo_clave_tablas
                TextBox54.Text = MdBuscador.Campo_numero_tablas
                Label92.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' validacion_codigo_tabla_dependiente receives the textbox, its label and cmdGrabar, and its
    ''' result is passed to Mensaje. When Tag then holds a positive doctor key, a positive
    ''' MEDICOTECNICO value marks a technician: a warning is shown and focus returns to TextBox51.
    ''' </summary>
    Private Sub TextBox51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox51.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox51, Label87, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), WinPopup1)
        If Me.cmdGrabar.Enabled = True Then
            If TextBox51.Tag > 0 Then
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox51.Tag, EmpCodigo) > 0 Then
                    Mensaje("El medico " & TextBox51.Text.Trim() & " es un técnico.", WinPopup1)

                    TextBox51.Focus()
                Else

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter jumps to TextBox54, matching TextBox52's Down key, so Enter and Down follow the same
    ''' order through this group.
    ''' </summary>
    Private Sub TextBox52_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox52.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox54.Focus()
        End If
        If KeyAscii = 42 Then
            ' The search excludes doctors whose MEDICOTECNICO is 1, treating NULL as 0, so only a
            ' typed code can reach the technician check in the Validated handler.
            MdBuscador.Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Médicos", "ISNULL(MEDICOTECNICO, 0) <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox52.Tag = MdBuscador.Campo_clave_tablas
                TextBox52.Text = MdBuscador.Campo_numero_tablas
                Label88.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Doctor box for Label87. Enter goes to TextBox53, the same target as its Down key.
    ''' </summary>
    Private Sub TextBox51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox51.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox53.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Médicos", "ISNULL(MEDICOTECNICO, 0) <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox51.Tag = MdBuscador.Campo_clave_tablas
                TextBox51.Text = MdBuscador.Campo_numero_tablas
                Label87.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' These Up/Down targets, and those of TextBox54, 53 and 51 below, match the Enter jumps of the
    ''' KeyPress handlers, so Enter walks the group 51, 53, 25, 52, 54, 43 just as Down does.
    ''' </summary>
    Private Sub TextBox52_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox52.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox25.Focus()
            Case Keys.Down
                TextBox54.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same check as TextBox51_Validated, applied to TextBox52 and Label88. A technician code
    ''' triggers the warning and pulls focus back to the box.
    ''' </summary>
    Private Sub TextBox52_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox52.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox52, Label88, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), WinPopup1)

        If Me.cmdGrabar.Enabled = True Then
            If TextBox52.Tag > 0 Then
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox52.Tag, EmpCodigo) > 0 Then
                    Mensaje("El medico " & TextBox52.Text.Trim() & " es un técnico.", WinPopup1)
                    TextBox52.Focus()
                Else

                End If
            End If
        End If
    End Sub

    Private Sub TextBox54_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox54.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox52.Focus()
            Case Keys.Down
                TextBox43.Focus()
        End Select
    End Sub

    Private Sub TextBox53_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox53.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox51.Focus()
            Case Keys.Down
                TextBox25.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox51 returns to TextBox36, the box before the doctor and route group.
    ''' </summary>
    Private Sub TextBox51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox51.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox36.Focus()
            Case Keys.Down
                TextBox53.Focus()
        End Select
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub dgDetalle_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Move

    End Sub
End Class
End Namespace
