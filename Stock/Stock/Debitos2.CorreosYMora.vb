' Handles keyboard navigation and field validation on a client form, plus a separate mora panel
' for entering product lines. The three email boxes write straight to the CLIENTES row keyed by
' TextBox2.Tag when validated; an empty box either asks before clearing the stored value or is
' simply left empty. In the mora panel, validating txtcodigomora turns a barcode into a product
' code kept in txtcodigomora.Tag, and validating TxtMoneda205 then uses that code's IVA type to
' split the typed gross price into net and tax. limpiarcargamora puts Tag back to 0, which is what
' makes the next barcode lookup run. formateargrid builds the eight-column detail grid, and
' CargarDataTableDesdeDataGridView reads those same column names back into a typed DataTable.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per Start: it clears the radio buttons' highlight, re-applies both CheckedChanged
    ''' handlers, then stops itself so it does not fire again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        RadioButton1.BackColor = Color.Transparent
        RadioButton2.BackColor = Color.Transparent
        ' Both handlers are called with Nothing for sender and args, so they must not use either
        ' parameter.
        RadioButton1_CheckedChanged(Nothing, Nothing)
        RadioButton2_CheckedChanged(Nothing, Nothing)
        Timer1.Stop()
    End Sub

    Private Sub RadioButton2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.LostFocus
        TextBox4.Focus()
    End Sub

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' sender is Object, so SelectionStart and Select are late-bound. The code assumes a
        ' dd/mm/yyyy layout with separators at 2 and 5. After "12" is typed the caret sits at 2,
        ' so the month (start 3, length 2) is selected, which skips the separator. At 5 the
        ' four-digit year starting at 6 is selected.
        Dim sel As String = sender.SelectionStart
        Select Case sel
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Entering either date box selects the two day characters, which starts the day, month,
        ' year stepping done in Fecha_TextChanged.
        sender.Select(0, 2)
    End Sub

    Private Sub TxtWhatsapp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWhatsapp.KeyPress
        Dim NumAsc As Short
        NumAsc = Asc(e.KeyChar)
        ' Once the box holds one character, every key except backspace (8) is rejected, so it
        ' keeps at most one character. Enter is also marked handled here, but the navigation below
        ' still runs.
        If (Not NumAsc = 8 And TxtWhatsapp.Text.Length = 1) Then e.Handled = True
        If NumAsc = 13 Then
            ' Enter goes to TextBox36 when this box is "W" or TextBox35 is "S", and to TextBox38
            ' otherwise.
            If Me.TxtWhatsapp.Text = "W" Or Me.TextBox35.Text = "S" Then
                TextBox36.Focus()
            Else
                TextBox38.Focus()
            End If
        End If

        If NumAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtWhatsapp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWhatsapp.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox35.Focus()

            Case Keys.Down
                TextBox36.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The single quotes in value are doubled so the text literal stays intact. campoMail and
    ''' codCliente are joined in unchanged, and the callers here pass only the column names EMAIL,
    ''' EMAIL2 and EMAILSET. Any result of ExecuteScalar is ignored.
    ''' </summary>
    Sub UpdateEmail(codCliente As Long, campoMail As String, value As String)
        Principal.funcion.ExecuteScalar("UPDATE CLIENTES SET " & campoMail & " = '" & Replace(value, "'", "''") & "' WHERE CODCLIENTE = " & codCliente)
    End Sub

    ''' <summary>
    ''' The validity check uses the trimmed text, but the untrimmed Text is what gets saved. An
    ''' invalid address puts focus back in the box, so the user stays there until it is fixed or
    ''' emptied.
    ''' </summary>
    Private Sub txtEmail_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Validated
        If txtEmail.Text.Trim() <> "" Then
            If Principal.funcion.IsValidEmail(txtEmail.Text.Trim()) Then
                UpdateEmail(TextBox2.Tag, "EMAIL", txtEmail.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmail.Focus()
            End If
        Else
            ' ISNULL makes a NULL stored email read as empty. If the stored value is non-empty,
            ' clearing needs a Yes confirmation; if the user answers No, the database keeps its
            ' value while the box stays blank.
            Dim val As String = sentFuncion.Descripcion_Tabla("ISNULL(EMAIL,'')", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            If val <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    UpdateEmail(TextBox2.Tag, "EMAIL", txtEmail.Text)
                End If
            Else
                ' val is empty on this branch, so whitespace-only input is reduced to an empty box
                ' without touching the database.
                txtEmail.Text = val
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as txtEmail_Validated, but against the EMAIL2 column.
    ''' </summary>
    Private Sub txtEmail2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail2.Validated
        If txtEmail2.Text.Trim() <> "" Then
            If Principal.funcion.IsValidEmail(txtEmail2.Text.Trim()) Then
                UpdateEmail(TextBox2.Tag, "EMAIL2", txtEmail2.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmail2.Focus()
            End If
        Else
            Dim val As String = sentFuncion.Descripcion_Tabla("ISNULL(EMAIL2,'')", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            If val <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    UpdateEmail(TextBox2.Tag, "EMAIL2", txtEmail2.Text)
                End If
            Else
                txtEmail2.Text = val
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as txtEmail_Validated, but against the EMAILSET column.
    ''' </summary>
    Private Sub txtEmailSet_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailSet.Validated
        If txtEmailSet.Text.Trim() <> "" Then
            If Principal.funcion.IsValidEmail(txtEmailSet.Text.Trim()) Then
                UpdateEmail(TextBox2.Tag, "EMAILSET", txtEmailSet.Text)
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                txtEmailSet.Focus()
            End If
        Else
            Dim val As String = sentFuncion.Descripcion_Tabla("ISNULL(EMAILSET,'')", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
            If val <> "" Then
                If MsgBox("Esta seguro que desea borrar el campo de Email? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    UpdateEmail(TextBox2.Tag, "EMAILSET", txtEmailSet.Text)
                End If
            Else
                txtEmailSet.Text = val
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter steps through txtEmailSet, txtEmail, txtEmail2 and then TextBox7. Setting e.Handled
    ''' stops the Enter key from reaching the text box itself.
    ''' </summary>
    Private Sub txtEmailSet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSet.KeyPress
        Dim NumAsc As Short
        NumAsc = Asc(e.KeyChar)
        If NumAsc = 13 Then
            txtEmail.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        Dim NumAsc As Short
        NumAsc = Asc(e.KeyChar)

        If NumAsc = 13 Then
            txtEmail2.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmail2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail2.KeyPress
        Dim NumAsc As Short
        NumAsc = Asc(e.KeyChar)

        If NumAsc = 13 Then
            TextBox7.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys walk the same chain both ways: TextBox2, txtEmailSet, txtEmail, txtEmail2,
    ''' TextBox7.
    ''' </summary>
    Private Sub txtEmailSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmailSet.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                txtEmail.Focus()
        End Select
    End Sub

    Private Sub txtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtEmailSet.Focus()

            Case Keys.Down
                txtEmail2.Focus()
        End Select
    End Sub

    Private Sub txtEmail2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtEmail.Focus()

            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Tag 0 means "not yet resolved". A non-zero Tag skips the lookup entirely, so Tag must be
    ''' reset (as limpiarcargamora does) before a new code can be looked up.
    ''' </summary>
    Private Sub txtcodigomora_Validated(sender As Object, e As EventArgs) Handles txtcodigomora.Validated
        Try
            Dim precioproductos As Double

            'Tiene que buscar por cod de barra si se valida
            'Preguntamos si esta vacio el campo txtcodigo
            If txtcodigomora.Text.Trim() = "" Then


                'Y si el datagrid tiene items, me redirije al boton Agregar
                If Not dgdetallemora Is Nothing Then
                    ' An empty code while the grid already has rows is taken as "done entering"
                    ' and jumps to btncargarmora. With an empty grid, the empty code falls through
                    ' to the barcode lookup.
                    If dgdetallemora.Rows.Count > 0 Then
                        btncargarmora.Focus()
                        Exit Sub
                    End If
                End If
            End If

            'Si no, preguntamos si existe el PR
            If txtcodigomora.Tag = 0 Then
                ' The stored code's quotes are doubled, and the product code found is kept in Tag
                ' for TxtMoneda205_Validated.
                txtcodigomora.Tag = funcion.ExecuteScalar("SELECT ISNULL(CODPRODUCTO,0) FROM PRODUCTOS WHERE CODIGOBARRA = '" & txtcodigomora.Text.Trim().Replace("'", "''") & "'")

                If txtcodigomora.Tag = 0 Then
                    ' If focus has already left panelmora, an unknown code fails silently. The
                    ' message and refocus only happen while focus is still inside the panel or no
                    ' control is active.
                    If (Not Me.ActiveControl Is Nothing) AndAlso (Not panelmora.Contains(Me.ActiveControl)) Then
                    Else
                        txtcodigomora.Focus()
                        Mensaje("Este Producto no existe")
                    End If
                    Exit Sub
                End If

                'CARGAR DESCRIPCION 
                Dim valor As String
                ' The description is loaded only on a fresh lookup, so a Tag that is already
                ' resolved keeps whatever description is shown.
                valor = funcion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODPRODUCTO = " & txtcodigomora.Tag)
                txtdescripcionmora.Text = valor
            End If


            precioproductos = funcion.ExecuteScalar("SELECT TOP 1 PRECIOVENTA FROM PRECIO WHERE CODPRODUCTO = " & txtcodigomora.Tag)

        Catch ex As Exception
            ' Any failure, for example a conversion of a query result, is only shown to the user
            ' and leaves the fields as they were.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TxtMoneda205_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda205.KeyPress
        Dim NumAsc As Short
        NumAsc = Asc(e.KeyChar)
        If NumAsc = 13 Then
            TxtMoneda207.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Requires txtcodigomora.Tag to hold a resolved product code, because the IVA rate is found
    ''' through that product's CODIVA.
    ''' </summary>
    Private Sub TxtMoneda205_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda205.Validated
        If Me.TxtMoneda205.Text.Trim() = "" Then
            Mensaje("Debe ingresar un precio...")
            Exit Sub
        End If

        Dim codProducto As Integer = txtcodigomora.Tag
        Dim codIva As Integer = CInt(funcion.ExecuteScalar("SELECT CODIVA FROM PRODUCTOS WHERE CODPRODUCTO = " & codProducto))
        Dim porcIva As Double = CDbl(funcion.ExecuteScalar("SELECT PORCENTAJEIVA FROM IVA WHERE CODIVA = " & codIva))
        ' NUMIVA is trimmed, and a NULL becomes "-1", which matches none of the cases below.
        Dim tipoIva As String = funcion.ExecuteScalar("SELECT LTRIM(RTRIM(ISNULL(NUMIVA,-1))) AS NUMIVA FROM IVA WHERE CODIVA = " & codIva)

        'En el TxtMoneda205 tengo el total del Precio
        Dim totalPrecio As Double = CDbl(Me.TxtMoneda205.Text.Trim())
        'Pero luego le calculo dependiendo si tiene iva (10, 5) o si no tiene
        Dim totalPrecioCalculadoIva As Double = Math.Round(If(tipoIva = "0", totalPrecio, If(tipoIva = "5", totalPrecio / 1.05, If(tipoIva = "10", totalPrecio / 1.1, 0.0))), 0)

        ' Tax is taken from the rounded net, not from total minus net. For example, 1000 at type
        ' "10" gives 1000/1.1 = 909.09, rounded to 909, and the tax is 90.9, rounded to 91. At
        ' type "5", 105000 gives net 100000 and tax 5000. At type "0", net equals the total and
        ' tax is 0. Any other type gives 0 for both. Math.Round without a mode rounds midpoints to
        ' even.
        Dim totalIva As Double = Math.Round(If(tipoIva = "5", totalPrecioCalculadoIva / 20, If(tipoIva = "10", totalPrecioCalculadoIva / 10, 0.0)), 0)

        'Tengo que mostrar la Liquidación del Iva, y el precioTotal sin iva
        Me.TxtMoneda206.Text = totalIva.ToString
        ' These boxes show the values, so changing the type table means updating the If chain
        ' above.
        Me.TxtMoneda207.Text = totalPrecioCalculadoIva.ToString

    End Sub

    Private Sub TxtMoneda207_Validated(sender As Object, e As EventArgs) Handles TxtMoneda207.Validated

    End Sub

    ''' <summary>
    ''' Unlike TxtMoneda205, Enter here is not marked handled, so the key still reaches the text box
    ''' after focus moves to btnconfirmarmora.
    ''' </summary>
    Private Sub TxtMoneda207_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda207.KeyPress
        Dim NumAsc As Short
        NumAsc = Asc(e.KeyChar)
        If NumAsc = 13 Then
            btnconfirmarmora.Focus()
        End If

        If NumAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Sub cargardetallemora()

    End Sub

    ''' <summary>
    ''' Resetting Tag to 0 is what makes the next txtcodigomora validation look the barcode up
    ''' again.
    ''' </summary>
    Sub limpiarcargamora()
        txtcodigomora.Text = ""
        txtcodigomora.Tag = 0
        txtdescripcionmora.Text = ""
        TxtMoneda205.Text = ""
        TxtMoneda205.ResetText()
        TxtMoneda206.Text = ""
        TxtMoneda206.ResetText()
        TxtMoneda207.Text = ""
        TxtMoneda207.ResetText()
    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid from nothing by dropping all rows and columns first, so calling it
    ''' discards any loaded lines.
    ''' </summary>
    Sub formateargrid()
        dgdetallemora.Rows.Clear()
        dgdetallemora.Columns.Clear()

        btncargarmora.BackColor = SystemColors.ActiveCaption

        Dim dgcol As New DataGridViewTextBoxColumn
        ' The column Name values are the keys CargarDataTableDesdeDataGridView reads by name, so
        ' renaming one here breaks that export.
        dgcol.Name = "CODPRODUCTO"
        dgcol.HeaderText = "Codproducto"
        dgcol.Visible = False
        dgcol.Width = 0

        Dim dgcol1 As New DataGridViewTextBoxColumn
        dgcol1.Name = "CODIGO"
        dgcol1.HeaderText = "Codigo"
        dgcol1.Visible = True
        dgcol1.Width = 60

        Dim dgcol2 As New DataGridViewTextBoxColumn
        dgcol2.Name = "DESCRIPCION"
        dgcol2.HeaderText = "Descripcion"
        dgcol2.Visible = True
        dgcol2.Width = 240

        Dim dgcol3 As New DataGridViewTextBoxColumn
        dgcol3.Name = "PRECIO"
        dgcol3.HeaderText = "Precio"
        dgcol3.Visible = True
        dgcol3.Width = 90

        Dim dgcol4 As New DataGridViewTextBoxColumn
        dgcol4.Name = "CANTIDAD"
        dgcol4.HeaderText = "Cantidad"
        dgcol4.Visible = True
        dgcol4.Width = 80

        Dim dgcol5 As New DataGridViewTextBoxColumn
        dgcol5.Name = "IVA"
        dgcol5.HeaderText = "Iva"
        dgcol5.Visible = True
        dgcol5.Width = 90

        Dim dgcol6 As New DataGridViewTextBoxColumn
        dgcol6.Name = "GRAVADA"
        dgcol6.HeaderText = "Gravada"
        dgcol6.Visible = True
        dgcol6.Width = 110

        Dim dgcol7 As New DataGridViewTextBoxColumn
        ' Hidden like CODPRODUCTO: the column carries the tax percentage alongside each row
        ' without showing it.
        dgcol7.Name = "PORCENTAJEIVA"
        dgcol7.HeaderText = "PORCENTAJEIVA"
        dgcol7.Visible = False
        dgcol7.Width = 0

        ' The order of these Add calls sets the display order. Lookups elsewhere use names, not
        ' positions.
        dgdetallemora.Columns.Add(dgcol)
        dgdetallemora.Columns.Add(dgcol1)
        dgdetallemora.Columns.Add(dgcol2)
        dgdetallemora.Columns.Add(dgcol3)
        dgdetallemora.Columns.Add(dgcol4)
        dgdetallemora.Columns.Add(dgcol5)
        dgdetallemora.Columns.Add(dgcol6)
        dgdetallemora.Columns.Add(dgcol7)

        dgdetallemora.RowHeadersVisible = False
        dgdetallemora.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' Rows are read-only, and with AllowUserToAddRows off there is no empty new-row
        ' placeholder at the bottom.
        dgdetallemora.ReadOnly = True
        dgdetallemora.AllowUserToResizeColumns = False
        dgdetallemora.ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Bold)
        dgdetallemora.DefaultCellStyle.Font = New Font("Arial", 10)
        dgdetallemora.ColumnHeadersDefaultCellStyle.BackColor = Color.LightBlue
        dgdetallemora.DefaultCellStyle.BackColor = Color.White
        dgdetallemora.DefaultCellStyle.SelectionBackColor = Color.LightGreen
        dgdetallemora.DefaultCellStyle.SelectionForeColor = Color.Black
        dgdetallemora.AllowUserToAddRows = False

        If Not dgdetallemora Is Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                btncargarmora.BackColor = Color.OrangeRed
            Else
                btncargarmora.BackColor = SystemColors.ActiveCaption
            End If
        End If

        ' Clears TextBox50 to TextBox52 together with the grid, so they never show figures from
        ' rows that are gone.
        TextBox50.Text = ""
        TextBox51.Text = ""
        TextBox52.Text = ""
    End Sub

    ''' <summary>
    ''' Produces a fresh table with the grid's column names and typed numeric columns. The grid must
    ''' have all eight named columns, or the cell lookups fail.
    ''' </summary>
    Public Function CargarDataTableDesdeDataGridView(ByVal dgv As DataGridView) As DataTable
        Dim dt As New DataTable()

        ' Agregar columnas al DataTable
        dt.Columns.Add("CODPRODUCTO", GetType(String))
        dt.Columns.Add("CODIGO", GetType(String))
        dt.Columns.Add("DESCRIPCION", GetType(String))
        dt.Columns.Add("PRECIO", GetType(Decimal))
        dt.Columns.Add("CANTIDAD", GetType(Integer))
        dt.Columns.Add("IVA", GetType(Decimal))
        dt.Columns.Add("GRAVADA", GetType(Decimal))
        dt.Columns.Add("PORCENTAJEIVA", GetType(String))

        ' Recorrer las filas del DataGridView y agregarlas al DataTable
        For Each row As DataGridViewRow In dgv.Rows
            ' Skips the editing placeholder row, which matters for grids that allow adding rows.
            If Not row.IsNewRow Then
                Dim dataRow As DataRow = dt.NewRow()
                dataRow("CODPRODUCTO") = row.Cells("CODPRODUCTO").Value
                dataRow("CODIGO") = row.Cells("CODIGO").Value
                dataRow("DESCRIPCION") = row.Cells("DESCRIPCION").Value
                ' Convert.ToDecimal and ToInt32 turn a Nothing cell into 0, but non-numeric text
                ' throws.
                dataRow("PRECIO") = Convert.ToDecimal(row.Cells("PRECIO").Value)
                dataRow("CANTIDAD") = Convert.ToInt32(row.Cells("CANTIDAD").Value)
                dataRow("IVA") = Convert.ToDecimal(row.Cells("IVA").Value)
                dataRow("GRAVADA") = Convert.ToDecimal(row.Cells("GRAVADA").Value)
                ' PORCENTAJEIVA and CODPRODUCTO stay String columns, so the value is kept as text
                ' rather than converted to a number.
                dataRow("PORCENTAJEIVA") = row.Cells("PORCENTAJEIVA").Value
                dt.Rows.Add(dataRow)
            End If
        Next

        ' Devolver el DataTable
        Return dt
    End Function

End Class
End Namespace
