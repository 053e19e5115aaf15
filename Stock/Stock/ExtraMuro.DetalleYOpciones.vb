' Handles the detail grid and patient data panel of the ExtraMuro form: loading a chosen detail
' row into the panel's fields, adding and deleting detail rows, and keyboard navigation and
' lookups for single fields. A grid click stores the clicked row in Me.Linea, and CargarLineaOtro
' and EliminarDetalle both use that as the row index into detAjustes. Coded fields share one
' pattern: the text box Tag holds the internal key, its Text holds the visible number and a label
' shows the description. cmdGrabar.Enabled works as the edit-mode switch; lookups, grid clicks and
' scrolling check it, and some of them send focus to cmdNuevo when it is off. Buscar_Tabla lookups
' return their choice through the shared Campo_*_tablas fields, where a key of 0 means nothing was
' picked.
Imports System
Imports System.Linq
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows
Imports System.Windows.Forms
Imports MetroFramework
Imports Funcion.Funcion
Imports Stock.Funciones_generales
Imports Stock.ModuloFacturacion
Imports Stock.sentFuncion
Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies each column of detAjustes row Me.Linea into the panel controls, so Me.Linea must
    ''' already hold a valid row index (the grid MouseUp handler sets it). CStr on a DBNull cell
    ''' throws InvalidCastException, so every column read here through CStr must hold a value.
    ''' </summary>
    Private Sub CargarLineaOtro(ByVal Numero As Int64)
        'actualizamos los datos del detallel en los valores del panel
        TextBox10.Text = CStr(detAjustes.Rows(Me.Linea)("NumCedula"))
        TextBox9.Text = CStr(detAjustes.Rows(Me.Linea)("DescripcionPaciente"))
        ' Tag keeps the sex key while Text shows its number; TextBox5_Validated later rebuilds the
        ' Tag from the number when the user edits it.
        TextBox5.Tag = detAjustes.Rows(Me.Linea)("CodSexo")
        TextBox5.Text = CStr(detAjustes.Rows(Me.Linea)("NumSexo"))
        Fecha2.Text = CStr(detAjustes.Rows(Me.Linea)("FecNac"))
        TextBox8.Text = CStr(detAjustes.Rows(Me.Linea)("Telef"))


        ' Each coded item below fills three controls: key into Tag, number into Text, description
        ' into the matching label.
        TextBox11.Tag = detAjustes.Rows(Me.Linea)("CodProcedimiento")
        TextBox11.Text = CStr(detAjustes.Rows(Me.Linea)("NumProcedimiento"))
        Label68.Text = CStr(detAjustes.Rows(Me.Linea)("DesProcedimiento"))

        TextBox14.Tag = detAjustes.Rows(Me.Linea)("CodProceEstudio")
        TextBox14.Text = CStr(detAjustes.Rows(Me.Linea)("NumProceEstudio"))
        Label18.Text = CStr(detAjustes.Rows(Me.Linea)("DesProceEstudio"))
        TextBox29.Tag = detAjustes.Rows(Me.Linea)("CodProceEstudio2")
        TextBox29.Text = CStr(detAjustes.Rows(Me.Linea)("NumProceEstudio2"))
        Label48.Text = CStr(detAjustes.Rows(Me.Linea)("DesProceEstudio2"))

        TextBox47.Tag = detAjustes.Rows(Me.Linea)("CodProceEstudio3")
        TextBox47.Text = CStr(detAjustes.Rows(Me.Linea)("NumProceEstudio3"))
        Label81.Text = CStr(detAjustes.Rows(Me.Linea)("DesProceEstudio3"))
        TextBox48.Tag = detAjustes.Rows(Me.Linea)("CodProceEstudio4")
        TextBox48.Text = CStr(detAjustes.Rows(Me.Linea)("NumProceEstudio4"))
        Label82.Text = CStr(detAjustes.Rows(Me.Linea)("DesProceEstudio4"))
        TextBox49.Tag = detAjustes.Rows(Me.Linea)("CodProceEstudio5")
        TextBox49.Text = CStr(detAjustes.Rows(Me.Linea)("NumProceEstudio5"))
        Label86.Text = CStr(detAjustes.Rows(Me.Linea)("DesProceEstudio5"))


        TextBox17.Tag = detAjustes.Rows(Me.Linea)("CodOrdenEstudio")
        TextBox17.Text = CStr(detAjustes.Rows(Me.Linea)("NumOrdenEstudio"))
        Label23.Text = CStr(detAjustes.Rows(Me.Linea)("DesOrdenEstudio"))
        TextBox26.Tag = detAjustes.Rows(Me.Linea)("CodOrdenEstudio2")
        TextBox26.Text = CStr(detAjustes.Rows(Me.Linea)("NumOrdenEstudio2"))
        Label43.Text = CStr(detAjustes.Rows(Me.Linea)("DesOrdenEstudio2"))
        TextBox27.Tag = detAjustes.Rows(Me.Linea)("CodOrdenEstudio3")
        TextBox27.Text = CStr(detAjustes.Rows(Me.Linea)("NumOrdenEstudio3"))
        Label45.Text = CStr(detAjustes.Rows(Me.Linea)("DesOrdenEstudio3"))
        TextBox43.Tag = detAjustes.Rows(Me.Linea)("CodOrdenEstudio4")
        TextBox43.Text = CStr(detAjustes.Rows(Me.Linea)("NumOrdenEstudio4"))
        Label78.Text = CStr(detAjustes.Rows(Me.Linea)("DesOrdenEstudio4"))
        TextBox45.Tag = detAjustes.Rows(Me.Linea)("CodOrdenEstudio5")
        TextBox45.Text = CStr(detAjustes.Rows(Me.Linea)("NumOrdenEstudio5"))
        Label79.Text = CStr(detAjustes.Rows(Me.Linea)("DesOrdenEstudio5"))
        TextBox46.Tag = detAjustes.Rows(Me.Linea)("CodOrdenEstudio6")
        TextBox46.Text = CStr(detAjustes.Rows(Me.Linea)("NumOrdenEstudio6"))
        Label80.Text = CStr(detAjustes.Rows(Me.Linea)("DesOrdenEstudio6"))
        TextBox19.Tag = detAjustes.Rows(Me.Linea)("CodInterConsultas")
        TextBox19.Text = CStr(detAjustes.Rows(Me.Linea)("NumInterConsultas"))
        Label26.Text = CStr(detAjustes.Rows(Me.Linea)("DesInterConsultas"))

        TextBox24.Tag = detAjustes.Rows(Me.Linea)("CodInterConsultas2")
        TextBox24.Text = CStr(detAjustes.Rows(Me.Linea)("NumInterConsultas2"))
        Label38.Text = CStr(detAjustes.Rows(Me.Linea)("DesInterConsultas2"))


        TextBox20.Tag = detAjustes.Rows(Me.Linea)("CODDIAGNOSTICO1")
        TextBox20.Text = CStr(detAjustes.Rows(Me.Linea)("CODIGODIAGNOSTICO1"))
        Label32.Text = CStr(detAjustes.Rows(Me.Linea)("DESDIAGNOSTICO1"))
        TextBox21.Tag = detAjustes.Rows(Me.Linea)("CODDIAGNOSTICO2")
        TextBox21.Text = CStr(detAjustes.Rows(Me.Linea)("CODIGODIAGNOSTICO2"))
        Label33.Text = CStr(detAjustes.Rows(Me.Linea)("DESDIAGNOSTICO2"))
        TextBox22.Tag = detAjustes.Rows(Me.Linea)("CODDIAGNOSTICO3")
        TextBox22.Text = CStr(detAjustes.Rows(Me.Linea)("CODIGODIAGNOSTICO3"))
        Label34.Text = CStr(detAjustes.Rows(Me.Linea)("DESDIAGNOSTICO3"))


        TextBox34.Text = CStr(detAjustes.Rows(Me.Linea)("HIPERTENSION"))
        ' Single-line If: "H" and "N" set the label, and any other value leaves Label55 with its
        ' previous text. The two checks that follow work the same way.
        If TextBox34.Text = "H" Then Label55.Text = "HIPERTENSION" Else If TextBox34.Text = "N" Then Label55.Text = "NO"
        TextBox31.Text = CStr(detAjustes.Rows(Me.Linea)("DIABETES"))
        If TextBox31.Text = "D" Then Label54.Text = "DIABETES" Else If TextBox31.Text = "N" Then Label54.Text = "NO"
        TextBox50.Text = CStr(detAjustes.Rows(Me.Linea)("CONTROL"))
        TextBox28.Text = CStr(detAjustes.Rows(Me.Linea)("FICHANUMERO"))
        TextBox23.Text = CStr(detAjustes.Rows(Me.Linea)("PLANQUIRURGICO"))
        If TextBox23.Text = "S" Then Label40.Text = "SI" Else If TextBox23.Text = "N" Then Label40.Text = "NO"

        TextBox30.Tag = detAjustes.Rows(Me.Linea)("CODDISCAPACIDAD")
        TextBox30.Text = CStr(detAjustes.Rows(Me.Linea)("NUMDISCAPACIDAD"))
        Label51.Text = CStr(detAjustes.Rows(Me.Linea)("DESDISCAPACIDAD"))
        TextBox38.Text = CStr(detAjustes.Rows(Me.Linea)("REFRACCION"))

        TextBox42.Tag = detAjustes.Rows(Me.Linea)("CODPROCEDIMIENTOEXTRAMURO1")
        TextBox42.Text = CStr(detAjustes.Rows(Me.Linea)("NUMPROCEDIMIENTOEXTRAMURO1"))
        Label69.Text = CStr(detAjustes.Rows(Me.Linea)("DESPROCEDIMIENTOEXTRAMURO1"))

        TextBox41.Tag = detAjustes.Rows(Me.Linea)("CODPROCEDIMIENTOEXTRAMURO2")
        TextBox41.Text = CStr(detAjustes.Rows(Me.Linea)("NUMPROCEDIMIENTOEXTRAMURO2"))
        Label71.Text = CStr(detAjustes.Rows(Me.Linea)("DESPROCEDIMIENTOEXTRAMURO2"))

        ' INGRESO is written to only one of the two boxes: "S" goes to TextBox32, any other value
        ' goes to TextBox33, and the box that is not written keeps whatever it held.
        Dim INGRESO = detAjustes.Rows(Me.Linea)("INGRESO")
        If INGRESO = "S" Then
            TextBox32.Text = INGRESO
        Else
            TextBox33.Text = INGRESO
        End If
        Dim ATENCION = detAjustes.Rows(Me.Linea)("ATENCION")
        ' ATENCION fills at most one of two boxes: "C" goes to TextBox37 and "E" to TextBox44, and
        ' each box is emptied when the value does not match, so a row with "C" leaves TextBox44
        ' blank.
        If ATENCION = "C" Then
            TextBox37.Text = ATENCION
        Else
            TextBox37.Text = ""
        End If
        If ATENCION = "E" Then
            TextBox44.Text = ATENCION
        Else
            TextBox44.Text = ""
        End If

        TextBox36.Tag = detAjustes.Rows(Me.Linea)("CODESPECIALISTA")
        TextBox36.Text = CStr(detAjustes.Rows(Me.Linea)("NROESPECIALISTA"))
        Label42.Text = CStr(detAjustes.Rows(Me.Linea)("DESESPECIALISTA"))
        TextBox25.Tag = detAjustes.Rows(Me.Linea)("CODCENTRO1")
        TextBox25.Text = CStr(detAjustes.Rows(Me.Linea)("NUMCENTRO1"))
        Label41.Text = CStr(detAjustes.Rows(Me.Linea)("DESCENTRO1"))

        TextBox39.Tag = detAjustes.Rows(Me.Linea)("CODCIUDAD")
        TextBox39.Text = CStr(detAjustes.Rows(Me.Linea)("NUMCIUDAD"))
        ' The zone is not stored in the row, so it is read from the database through the city key
        ' just placed in TextBox39.Tag. ISNULL turns a null zone name into an empty string, so a
        ' city "X" with no zone shows as "X-".
        Dim zona As String = funcion.ExecuteScalar("SELECT ISNULL(LTRIM(RTRIM(DESZONA)),'') FROM ZONA Z INNER JOIN CIUDAD C ON Z.CODZONA=C.CODZONA WHERE C.CODCIUDAD=" & TextBox39.Tag & "")
        Label67.Text = CStr(detAjustes.Rows(Me.Linea)("DESCIUDAD") + "-" + zona)

        TextBox3.Tag = detAjustes.Rows(Me.Linea)("CODIGOMEDICO")
        TextBox3.Text = CStr(detAjustes.Rows(Me.Linea)("NROMEDICO"))
        Label20.Text = CStr(detAjustes.Rows(Me.Linea)("MEDICO"))
        TextBox35.Tag = detAjustes.Rows(Me.Linea)("CODIGORUTA")
        TextBox35.Text = CStr(detAjustes.Rows(Me.Linea)("NRORUTA"))
        Label63.Text = CStr(detAjustes.Rows(Me.Linea)("RUTA"))
        TextBox16.Tag = detAjustes.Rows(Me.Linea)("CODIGOPROGRAMA")
        TextBox16.Text = CStr(detAjustes.Rows(Me.Linea)("NROPROGRAMA"))
        Label15.Text = CStr(detAjustes.Rows(Me.Linea)("PROGRAMA"))
        ' Setting Text in code does not raise Validated, so the date handler is called directly
        ' with no sender or event args to rerun its logic on the loaded birth date.
        Me.Fecha2_Validated(Nothing, Nothing)
        TextBox10.Focus()
        ' Sets the detail state to 2; EliminarDetalle sets it back to 0 after a deletion.
        Me.EstadoDetalle = 2

    End Sub
    ''' <summary>
    ''' Rebuilds the detail dataset and grid style, clears the entry fields, then binds the grid
    ''' only when detAjustes has rows, leaving the cursor on the last row.
    ''' </summary>
    Public Sub agregarDetalle()

        LimpiarDatabinds()
        MakeDataSet()
        MakeDataStyle()
        Me.limpiarDetalle()
        TextBox50.Text = ""

        If detAjustes.Rows.Count > 0 Then

            Me.dgDetalle.DataSource = Me.detAjustes
            ' Puts the current cell on the last row, first column; with 3 rows the cell is (2, 0).
            Dim rowIndex As Integer = Me.detAjustes.Rows.Count - 1
            Dim cell As New DataGridCell(rowIndex, 0)
            dgDetalle.CurrentCell = cell
        Else
            ' With no rows the table styles and data source are removed, so the grid shows nothing
            ' instead of an empty styled table.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        LimpiarDatabinds()
        TextBox10.Focus()


    End Sub

    ''' <summary>
    ''' Deletes detail row Me.Linea after the user confirms, renumbers the Lin column and then
    ''' rebinds the grid the same way agregarDetalle does.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim ultimo As Integer
        Dim detEliminado As DataSet
        Dim id As Int64
        ' A Linea of 0 skips both the prompt and the deletion, and the code goes straight to the
        ' grid refresh.
        If Not Me.Linea = 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                detEliminado = New DataSet
                ultimo = Me.Linea
                ' Linea is reset before the delete so no later code keeps using the index of the
                ' removed row.
                Me.Linea = 0
                ' A bad index, such as -1 stored by a click outside any row, throws here; the
                ' exception is caught and shown as a prompt to pick a line, and renumbering still
                ' runs.
                Try
                    Me.detAjustes.Rows(ultimo).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                ' Rows left in the collection get consecutive Lin values from 1; deleting the
                ' second of rows 1, 2, 3 leaves Lin 1 and 2.
                For i As Integer = 0 To Me.detAjustes.Rows.Count - 1
                    Me.detAjustes.Rows(i)("Lin") = i + 1
                Next
                Me.EstadoDetalle = 0
            Else
                ' When the user answers No, the grid selection is dropped and focus goes back to
                ' the entry fields.
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If
        End If

        If Me.detAjustes.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = Me.detAjustes
            Dim rowIndex As Integer = Me.detAjustes.Rows.Count - 1
            Dim cell As New DataGridCell(rowIndex, 0)
            dgDetalle.CurrentCell = cell
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
        Me.TextBox10.Focus()


    End Sub

    ''' <summary>
    ''' Loads the clicked grid row into the entry panel, but only in edit mode; otherwise focus
    ''' moves to cmdNuevo and the click is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If Not cmdGrabar.Enabled Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try

            Dim oDG As DataGrid = DirectCast(sender, DataGrid)
            ' HitTest maps the mouse position to a grid row and returns -1 when the point is not
            ' on a row, such as the header or empty space.
            Dim DG_HitTest As DataGrid.HitTestInfo = oDG.HitTest(e.X, e.Y)
            ' Linea is stored even when the row is -1, so a later EliminarDetalle call sees -1
            ' rather than the previous row.
            Me.Linea = DG_HitTest.Row
            If DG_HitTest.Row <> -1 Then
                dgDetalle.Select(DG_HitTest.Row)
                ' When eliminarlinea is 1 the row is only selected and not loaded, so the panel
                ' keeps its current contents.
                If eliminarlinea = 1 Then
                    Return
                End If
                CargarLinea()
                Panel1.Visible = True
                Panel3.Visible = False
                GroupBox11.Visible = False
                Panel4.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Any scroll moves focus off the grid: to TextBox9 in edit mode, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled Then
            Me.TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' txtFocus acts as a command marker read by its Text when it gets focus. "linea" is first
    ''' changed to "agregarNuevoDetalle()" and agregarDetalle runs; the second check then matches
    ''' the new text, so agregarNuevoDetalle runs right after it in the same call.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs)

        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' "nolimpiar" only moves focus to TextBox9, with no add or clear.
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If

    End Sub

    Private Sub RadioButton1_Click(sender As Object, e As EventArgs)
        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Key shortcuts: F10 opens LinkLabel1 and F9 opens LinkLabel3, only while that link is
    ''' enabled. Nothing is passed as the event args, so those handlers must not read e.
    ''' </summary>
    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F10 Then
            If LinkLabel1.Enabled = True Then LinkLabel1_LinkClicked(sender, Nothing)
        End If
        If e.KeyCode = Keys.F9 Then
            If LinkLabel3.Enabled = True Then LinkLabel3_LinkClicked(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' In the city box "*" opens the city lookup joined with its zone, Enter moves to TextBox6, and
    ''' a null character is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' ASCII 42 is "*". It is always marked handled, so it never appears in the box, even when
        ' the lookup does not open because edit mode is off.
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled Then
                Buscar_Tabla("CIUDAD C INNER JOIN ZONA D ON C.CODZONA = D.CODZONA", _
                             "C.DESCIUDAD", "C.CODCIUDAD", "C.NUMCIUDAD", "Buscar Ciudad", _
                             "C.CODEMPRESA = ", "", _
                             "", "D.DESZONA", "Zona", "", "", "", "", "", "", "")
                ' A key of 0 means the lookup was closed without a choice, so the box keeps its
                ' old value.
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Me.Label7.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows step along the chain TextBox3, TextBox2, TextBox6, TextBox16; the other
    ''' KeyDown handlers keep the same order.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                Exit Select
            Case Keys.Down
                TextBox6.Focus()
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Turns the typed city number into its key and builds the label from the city name and its
    ''' department name. The order matters: the department lookup searches by the key that was just
    ''' stored in TextBox2.Tag.
    ''' </summary>
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Dim ciudad, zonas, dpto As Object
        If Not TextBox2.Text.Trim = "" Then

            Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Me.Label7, "CODCIUDAD", "CIUDAD", "DESCIUDAD", "NUMCIUDAD", EmpCodigo), Nothing)
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox2.Text, EmpCodigo)
            ciudad = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox2.Text, EmpCodigo)
            dpto = sentFuncion.Descripcion_Tabla("CODDEPARTAMENTO", "CIUDAD", "CODCIUDAD", TextBox2.Tag, EmpCodigo)
            zonas = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "DEPARTAMENTO", "CODDEPARTAMENTO", dpto, EmpCodigo)
            ' With city "X" in department "Y" the label reads "X-DEPARTEMENTO-Y"; the variable
            ' zonas holds the department name, not a zone.
            Me.Label7.Text = ciudad & "-DEPARTEMENTO-" & zonas
        End If
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                Exit Select
            Case Keys.Down
                TextBox16.Focus()
                Exit Select
        End Select
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                Exit Select
            Case Keys.Down
                Fecha2.Focus()
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Same "*" lookup pattern as the city box, for the SEXO table, but no description label is
    ''' filled.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled Then
                Buscar_Tabla("SEXO", "DESSEXO", "CODSEXO", "NUMSEXO", "Sexo", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only "F" or "M" after trimming and stores the matching SEXO key in Tag. An empty or
    ''' other value shows a message and focus returns to the box, because Validated runs after focus
    ''' has already left.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        With Me.TextBox5
            If Not .Text.Trim = "" Then
                .Text = .Text.Trim
                If .Text.Trim = "F" Or .Text.Trim = "M" Then
                    .Tag = sentFuncion.Validar_Tabla("CODSEXO", "SEXO", "NUMSEXO", .Text, EmpCodigo)
                Else
                    Mensaje("Favor, ingrese F o M", WinPopup1)
                    Me.TextBox5.Focus()
                    Exit Sub
                End If

            Else
                Mensaje("Favor, ingrese F o M", WinPopup1)
                Me.TextBox5.Focus()
                Exit Sub
            End If
        End With
    End Sub
    ''' <summary>
    ''' Enter moves forward along the patient fields: Fecha2 to TextBox8, then TextBox8 to
    ''' TextBox28.
    ''' </summary>
    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox28.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter writes "linea" into txtFocus and focuses it, so txtFocus_GotFocus runs the add-detail
    ''' sequence.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = 0
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
