' Keeps the patient rows of a screening form in the DataTable detAjustes, edits them through a row
' of entry controls and shows them in dgDetalle. Pressing Enter moves focus along TextBox5,
' TextBox10, Fecha2, TextBox8, TextBox11, TextBox14 and TextBox12, and Enter in TextBox12 triggers
' the save through txtFocus, which calls agregarDetalle. agregarDetalle validates the fields,
' rejects a repeated ID number, writes the row through MakeDataSet and rebinds the grid. Two
' shared fields drive the editing: Linea is the 1-based number of the selected row (0 when none is
' selected), and EstadoDetalle is 0 when a save appends and 2 when it overwrites row Linea.
' Clicking a grid row loads it through CargarLinea, and EliminarDetalle deletes a row and
' renumbers the rest so that each "Lin" value matches its position.
Imports Funcion
Imports System.Data.SqlClient
Imports BD.Cola_de_impresion
Imports BD.CapaNegocio
Imports System.Drawing.Printing
Imports WinPopup
Imports sentMovimiento
Imports Sent

Namespace Stock
Partial Public Class Tamizaje

    ''' <summary>
    ''' Copies the editor values into detAjustes. When EstadoDetalle is 2 it overwrites row Linea,
    ''' which is at index Linea-1, and then resets both state fields so the next save appends. In
    ''' the other case it appends a row numbered one past the current count: with 3 rows, the new
    ''' row gets Lin 4 and sits at index 3.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1)("DescripcionPaciente") = TextBox9.Text

            ' Tag holds the sex key that comes from the lookup or from validation, and Text holds
            ' the F or M code that the grid shows.
            detAjustes.Rows(Linea - 1)("CodSexo") = TextBox5.Tag
            detAjustes.Rows(Linea - 1)("NumSexo") = TextBox5.Text
            detAjustes.Rows(Linea - 1)("NumCedula") = TextBox10.Text
            ' The date is stored in Fecha2's string form, which is the same value that CargarLinea
            ' later assigns back to Fecha2.Text.
            detAjustes.Rows(Linea - 1)("FecNac") = Fecha2.FechaCadena
            detAjustes.Rows(Linea - 1)("Telef") = TextBox8.Text
            detAjustes.Rows(Linea - 1)("PatologiaBase") = TextBox11.Text
            ' These four values are stored as the controls' text, and CargarLinea reads them back
            ' through CType to Decimal.
            detAjustes.Rows(Linea - 1)("AVODsc") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1)("AVOIsc") = TxtMoneda1.Text
            detAjustes.Rows(Linea - 1)("AVODph") = TxtMoneda5.Text
            detAjustes.Rows(Linea - 1)("AVOIph") = TxtMoneda7.Text
            detAjustes.Rows(Linea - 1)("SospCata") = TextBox14.Text
            detAjustes.Rows(Linea - 1)("NSE") = TextBox12.Text


            ' Leaving edit mode here means that a following save in the same session adds a new
            ' row instead of overwriting this one again.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim NumFilas As Integer = detAjustes.Rows.Count + 1
            Dim rowNew As DataRow = detAjustes.NewRow
            ' "Lin" is set before Add, so the row enters the table already numbered.
            rowNew("Lin") = NumFilas
            detAjustes.Rows.Add(rowNew)
            '//Update
            detAjustes.Rows(NumFilas - 1)("DescripcionPaciente") = TextBox9.Text
            detAjustes.Rows(NumFilas - 1)("CodSexo") = TextBox5.Tag
            detAjustes.Rows(NumFilas - 1)("NumSexo") = TextBox5.Text
            detAjustes.Rows(NumFilas - 1)("NumCedula") = TextBox10.Text
            detAjustes.Rows(NumFilas - 1)("FecNac") = Fecha2.FechaCadena
            detAjustes.Rows(NumFilas - 1)("Telef") = TextBox8.Text
            detAjustes.Rows(NumFilas - 1)("PatologiaBase") = TextBox11.Text
            detAjustes.Rows(NumFilas - 1)("AVODsc") = TxtMoneda3.Text
            detAjustes.Rows(NumFilas - 1)("AVOIsc") = TxtMoneda1.Text
            detAjustes.Rows(NumFilas - 1)("AVODph") = TxtMoneda5.Text
            detAjustes.Rows(NumFilas - 1)("AVOIph") = TxtMoneda7.Text
            detAjustes.Rows(NumFilas - 1)("SospCata") = TextBox14.Text
            detAjustes.Rows(NumFilas - 1)("NSE") = TextBox12.Text

        End If
    End Sub

    ''' <summary>
    ''' Builds the single table style for the grid, and agregarDetalle calls it on every save.
    ''' MappingName must match the TableName of the bound DataTable, or the DataGrid ignores the
    ''' style. Only the listed columns are shown, so CodSexo and the four acuity values stay in the
    ''' table without appearing in the grid.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detAjustes"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        Dim cs1 As DataGridTextBoxColumn
        '################ LIN ##########################
        cs1 = New DataGridTextBoxColumn
        ' Lin must stay as column 0, because dgDetalle_MouseUp reads the selected row number from
        ' column 0.
        cs1.MappingName = "Lin"
        cs1.HeaderText = "Nº"
        cs1.Width = 50
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "DescripcionPaciente"
        cs1.HeaderText = "Nombre y Apellido"
        ' This column takes the form width minus 800 pixels, so a form 1200 wide gives it 400.
        cs1.Width = Me.Width - 800
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NumSexo"
        cs1.HeaderText = "Sexo"
        cs1.Alignment = HorizontalAlignment.Center
        cs1.Width = 80
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Numcedula"
        cs1.HeaderText = "Nº CI"
        cs1.Width = 100
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "FecNac"
        cs1.HeaderText = "Fecha Nac."
        cs1.Width = 100
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "Telef"
        cs1.HeaderText = "Telef./Celular"
        cs1.Width = 100
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "PatologiaBase"
        cs1.HeaderText = "Pat. Base"
        cs1.Width = 60
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "SospCata"
        cs1.HeaderText = "Sospecha Catarata"
        cs1.Width = 60
        cs1.Alignment = HorizontalAlignment.Center
        ts1.GridColumnStyles.Add(cs1)

        cs1 = New DataGridTextBoxColumn
        cs1.MappingName = "NSE"
        cs1.HeaderText = "NSE"
        cs1.Width = 60
        cs1.Alignment = HorizontalAlignment.Center
        ts1.GridColumnStyles.Add(cs1)

        ts1.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so rows can be changed only through the entry controls and
        ' agregarDetalle.
        dgDetalle.ReadOnly = True
        ' Clearing the styles first lets this method run again without adding a second style with
        ' the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)
    End Sub

    ''' <summary>
    ''' Starts a fresh entry by clearing the editors and placing the cursor in the name field.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Loads row Linea into the editors, so Linea must already hold a valid 1-based row number. It
    ''' ends by setting EstadoDetalle to 2, which makes the next agregarDetalle overwrite this row
    ''' and skip it in the duplicate check.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Linea - 1)("DescripcionPaciente")

        TextBox5.Tag = detAjustes.Rows(Linea - 1)("CodSexo")
        TextBox5.Text = detAjustes.Rows(Linea - 1)("NumSexo")
        TextBox10.Text = detAjustes.Rows(Linea - 1)("NumCedula")
        Fecha2.Text = detAjustes.Rows(Linea - 1)("FecNac")
        TextBox8.Text = detAjustes.Rows(Linea - 1)("Telef")
        TextBox11.Text = detAjustes.Rows(Linea - 1)("PatologiaBase")
        ' Each stored value goes through CType to Decimal and is then assigned back to Text as a
        ' string.
        TxtMoneda3.Text = CType(detAjustes.Rows(Linea - 1)("AVODsc"), Decimal)
        TxtMoneda1.Text = CType(detAjustes.Rows(Linea - 1)("AVOIsc"), Decimal)
        TxtMoneda5.Text = CType(detAjustes.Rows(Linea - 1)("AVODph"), Decimal)
        TxtMoneda7.Text = CType(detAjustes.Rows(Linea - 1)("AVOIph"), Decimal)
        TextBox14.Text = detAjustes.Rows(Linea - 1)("SospCata")

        TextBox12.Text = detAjustes.Rows(Linea - 1)("NSE")

        ' Calls the date handler directly to recompute the age in TextBox15 from the loaded date.
        ' The handler ignores its arguments, so Nothing is enough.
        Fecha2_Validated(Nothing, Nothing)

        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Saves the editors as a grid row. Name, sex and ID number must be non-empty. Each failed
    ''' check shows a popup, returns focus to the name field and leaves the editors untouched, so
    ''' the user can correct the value and press Enter again.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese Nombre y Apellido", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Length = 0 Then
            Mensaje("Ingrese Sexo", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox10.Text.Length = 0 Then
            Mensaje("Ingrese Nº de Cédula", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Compares the ID number with every row. In edit mode it skips row Linea, so saving a row
        ' again with its own unchanged ID passes. For example, when editing row 2 of 3, only rows
        ' 1 and 3 are compared. When i equals Linea in edit mode, control falls into the Else
        ' branch, whose inner check requires EstadoDetalle 0, so that row is skipped.
        Dim longitud As Long = detAjustes.Rows.Count
        For i = 1 To longitud
            If EstadoDetalle = 2 And i <> Linea Then
                If detAjustes.Rows(i - 1)("NumCedula") = TextBox10.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(i - 1)("NumCedula") = TextBox10.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' The order matters: the row is written first, then the grid style is rebuilt, and only
        ' then are the editors cleared, because clearing earlier would lose the typed values.
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()

        ' Rebinds the grid and moves the current cell to column 0 of the last row, at index
        ' Count-1.
        If detAjustes.Rows.Count > 0 Then
            dgDetalle.DataSource = detAjustes
            Dim NumFilas As Integer = detAjustes.Rows.Count - 1
            Dim currentCellAddress As New DataGridCell(NumFilas, 0)
            dgDetalle.CurrentCell = currentCellAddress
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Deletes row Linea after the user answers Yes. When Linea is 0, nothing is deleted and only
    ''' the rebinding at the end runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim i As Integer

        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                'borra linea
                Dim dtsAuxiliar As New DataSet

                ' The index is captured before Linea is reset, so the delete still targets the
                ' selected row.
                i = Linea - 1
                Linea = 0

                ' A failed delete is reported as a prompt to select a line instead of raising an
                ' error.
                Try
                    detAjustes.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                'recalcula numeros de linea
                For i = 0 To detAjustes.Rows.Count - 1
                    ' Renumbering keeps Lin equal to position plus one, which dgDetalle_MouseUp
                    ' relies on when it reads Linea. For example, deleting row 2 of 4 leaves the
                    ' rows numbered 1, 2, 3.
                    detAjustes.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0
                MakeTotales()
            Else
                ' When the user answers No, the highlight is removed from the current row.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        ' Rebinds the grid in the same way as agregarDetalle. With no rows left, it removes the
        ' style and unbinds the grid.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim NumFilas As Integer = detAjustes.Rows.Count - 1
            Dim currentCellAddress As New DataGridCell(NumFilas, 0)
            dgDetalle.CurrentCell = currentCellAddress
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' A row can be loaded for editing only while cmdGrabar is enabled. Otherwise focus goes to
    ''' cmdNuevo and the click is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Column 0 holds Lin, so Linea becomes the 1-based row number. A click outside any row
            ' gives a hit-test row of -1, Item then throws, and the empty Catch means nothing is
            ' loaded.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns focus after a scroll: to the name field while saving is enabled, and to cmdNuevo
    ''' otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' txtFocus works as a command slot. Pressing Enter in TextBox12 writes "linea" here and
        ' focuses it. The text is rewritten before agregarDetalle runs, and agregarDetalle clears
        ' the editors itself only when the save succeeds.
        If txtFocus.Text = "linea" Then
            ' Because the text is rewritten first, a later focus on txtFocus takes the second
            ' branch and only clears the editors, so the same row is not saved twice.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        ElseIf txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' "nolimpiar" only sends focus back to the name field and leaves the editors as they are.
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub


    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        End If
    End Sub


    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original",
            "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)

        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub
    ''' <summary>
    ''' An asterisk (ASCII 42) opens the city lookup while saving is enabled, and the asterisk is
    ''' always swallowed, so it never appears in the box. Enter moves focus on to TextBox6.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("CIUDAD C INNER JOIN ZONA D ON C.CODZONA = D.CODZONA", "C.DESCIUDAD", "C.CODCIUDAD", "C.NUMCIUDAD", "Buscar Ciudad", "C.CODEMPRESA = ", "", "", "D.DESZONA", "Zona", "", "", "", "", "", "", "")
                ' Only a nonzero key from the lookup is copied: the key goes to Tag, the number to
                ' Text and the description to Label7.
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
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
    ''' Loads the product's price rows into detPrecio, then searches them in up to five passes that
    ''' are less strict each time. Pass 1 needs the list, the currency in TextBox6.Tag and the
    ''' branch in txtNumSucursal.Tag. Pass 2 drops the branch, and pass 5 needs only the list.
    ''' Passes 3 to 5 end the search on a match without reading a price.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i As Integer

        Dim y As Integer
        Const VARIANTEVENTA As Integer = 5
        Dim Precio As Decimal
        Dim PrecioProducto As String

        Dim d As Long

        Dim codmoneda As Long
        d = CODIGO_LISTA

        Dim dtsAuxiliar As DataSet = SentTamizaje.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = dtsAuxiliar.Tables("Table")

        Precio = 0
        y = 1
        ' Setting y to 6 does not leave the For loop. The remaining rows fall through Select Case
        ' because no case matches 6, so the first matching row wins. The later increment makes y
        ' 7, which ends the While.
        While y <= VARIANTEVENTA
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i)("codmoneda")
                Dim CODLISTA As Decimal = detPrecio.Rows(i)("codlista")
                Select Case y
                    Case 1
                        If detPrecio.Rows(i)("codlista") = d And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag And detPrecio.Rows(i)("CODSUCURSAL") = txtNumSucursal.Tag Then
                            PrecioProducto = detPrecio.Rows(i)("precioventa")
                            Precio = CType(PrecioProducto, Decimal)
                            y = 6
                        End If
                    Case 2
                        If detPrecio.Rows(i)("CODLISTA") = d And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            PrecioProducto = detPrecio.Rows(i)("precioventa")
                            Precio = CType(PrecioProducto, Decimal)
                            y = 6
                        End If
                    Case 3
                        If detPrecio.Rows(i)("CODLISTA") = d And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            y = 6
                        End If
                    Case 4
                        If detPrecio.Rows(i)("CODLISTA") = d And detPrecio.Rows(i)("codmoneda") = TextBox6.Tag Then
                            y = 6
                        End If
                    Case 5

                        If detPrecio.Rows(i)("CODLISTA") = d Then
                            y = 6
                        End If
                End Select
            Next
            y = y + 1
        End While

    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus to TextBox7 and TextBox6.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' An empty city number skips validation. Otherwise the message helper reports the result, and
    ''' Tag and Label7 are filled by looking up NUMCIUDAD within the current company.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label7, "CODCIUDAD", "CIUDAD", "DESCIUDAD", "NUMCIUDAD", EmpCodigo), Nothing)
            TextBox2.Tag = Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox2.Text, CStr(EmpCodigo))
            Label7.Text = Descripcion_Tabla("DESCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox2.Text, CStr(EmpCodigo))
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ImprimirComprobante()
    End Sub

    Private Sub txtNumSucursal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursal.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Zeroing KeyAscii after the move makes the next test mark the Enter key as handled, so it
        ' is not processed as typed text.
        If KeyAscii = 13 Then
            TextBox14.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Marking the arrow keys as handled stops the caret from moving while focus jumps to TextBox8
    ''' or TxtMoneda3.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        If (e.KeyCode = Keys.Up) Then
            e.Handled = True
            TextBox8.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            e.Handled = True
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub verPrecio()
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move focus to TextBox9 and TextBox10.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An asterisk opens the sex lookup while saving is enabled, and a nonzero key fills Tag and
    ''' Text. Enter moves focus on to TextBox10.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("SEXO", "DESSEXO", "CODSEXO", "NUMSEXO", "Sexo", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Trims the input and accepts only an uppercase F or M, and then resolves Tag from NUMSEXO for
    ''' the company. Any other value, or a blank, only shows the message, and Text and Tag are left
    ''' as they are.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        With TextBox5
            If .Text.Trim <> "" Then
                .Text = .Text.Trim
                If (.Text.Trim = "F") Or (.Text.Trim = "M") Then
                    .Tag = Validar_Tabla("CODSEXO", "SEXO", "NUMSEXO", .Text, CStr(EmpCodigo))
                Else
                    Mensaje("Favor, ingrese F o M", WinPopup1)
                    Exit Sub
                End If
            Else
                Mensaje("Favor, ingrese F o M", WinPopup1)
                Exit Sub
            End If
        End With
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown

    End Sub

    ''' <summary>
    ''' Enter continues the entry chain at TextBox8.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
    End Sub

    ''' <summary>
    ''' Enter continues the entry chain at TextBox11.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
    End Sub

    ''' <summary>
    ''' Enter continues the entry chain at TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter here triggers the save: writing "linea" and focusing txtFocus makes its GotFocus
        ' handler call agregarDetalle.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click


    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
    End Sub

    ''' <summary>
    ''' Enter moves focus from this field back to TextBox11.
    ''' </summary>
    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox11.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        ' Computes the age only when the text parses as a date. Otherwise it clears both the age
        ' and the date, so CargarLinea also blanks a stored date that does not parse.
        If IsDate(Fecha2.Text) Then
            TextBox15.Text = ""
            ' DateDiff with DateInterval.Year counts calendar year boundaries crossed, so one is
            ' taken off while this year's birthday is still ahead.
            Dim edad As Long = DateDiff(DateInterval.Year, Fecha2.FechaDate, Date.Today)
            ' Example: for a birthday later in the year than today, DateDiff gives 30,
            ' AddYears(30) lands after today, and the age shown is 29.
            If CDate(Fecha2.FechaDate).AddYears(CInt(edad)) > Date.Today Then edad -= 1
            TextBox15.Text = edad
        Else
            TextBox15.Text = ""
            Fecha2.Text = ""
        End If

    End Sub

    Private Sub TxtMoneda5_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

End Class

End Namespace
