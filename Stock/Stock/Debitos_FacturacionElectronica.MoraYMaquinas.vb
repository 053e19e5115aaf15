' Drives the mora-charge panel and the machine entry boxes of this form, along with Enter and
' arrow-key navigation and focus highlighting of radio buttons. A single mora detail is typed into
' txtcodigomora and TxtMoneda205 to TxtMoneda207, checked by agregarDetalleMora, added as one row
' to dgdetallemora and copied, rounded, into TextBox50 to TextBox52. formateargrid must have built
' the grid's eight columns first, because the row array is matched to them by position and
' CargarDataTableDesdeDataGridView reads them by name. Machine data moves through TextBox40 to
' TextBox43, where '*' opens a lookup and Enter on the last box calls agregarMaq. Enter in the
' TxtMoneda amount boxes calls Cargar_DetVentasCopia and then moves focus along a fixed chain.
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda207_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda207.TextChanged

    End Sub

    ''' <summary>
    ''' Enter recalculates through Cargar_DetVentasCopia and then moves focus down the chain 162,
    ''' 161, 160, 158, 159 and finally TxtMoneda50. Only a NUL character (code 0) is swallowed, so
    ''' every other key, Enter included, still reaches the control.
    ''' </summary>
    Private Sub TxtMoneda162_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda162.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda161.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnconfirmarmora_Click(sender As Object, e As EventArgs) Handles btnconfirmarmora.Click
        agregarDetalleMora()
    End Sub

    ''' <summary>
    ''' Validates the mora input boxes and adds at most one detail row to dgdetallemora. On any
    ''' rejection it shows a message, clears the inputs and returns, leaving the grid and the totals
    ''' unchanged.
    ''' </summary>
    Sub agregarDetalleMora()
        ' Only one mora line is allowed: if the grid already holds a row, the new input is
        ' discarded instead of added.
        If dgdetallemora IsNot Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                Mensaje("Sólo se puede agregar un detalle de este tipo...")
                limpiarcargamora()
                txtcodigomora.Focus()
                Exit Sub
            End If
        End If

        'declaro las variables
        Dim codigomora As String
        Dim descripcionmora As String
        Dim cantidadmora As String
        Dim montomora As String
        Dim ivamora As String
        Dim grabadamora As String

        'le  asigno valores a las variables
        codigomora = txtcodigomora.Text.Trim
        descripcionmora = txtdescripcionmora.Text.Trim
        montomora = TxtMoneda205.Text.Trim()
        ' Quantity is fixed at one, so the mora amount is the whole line price.
        cantidadmora = "1"
        ivamora = TxtMoneda206.Text.Trim
        grabadamora = TxtMoneda207.Text.Trim

        ' A blank or whitespace-only value in any of the five boxes rejects the entry. The content
        ' is not checked for being numeric here; Double.Parse below throws on text it cannot read,
        ' and it does so before the row is added.
        If String.IsNullOrWhiteSpace(codigomora) OrElse String.IsNullOrWhiteSpace(descripcionmora) OrElse
       String.IsNullOrWhiteSpace(montomora) OrElse String.IsNullOrWhiteSpace(ivamora) OrElse
       String.IsNullOrWhiteSpace(grabadamora) Then
            Mensaje("Ingrese un producto válido para este proceso..")
            limpiarcargamora()
            Exit Sub
        End If

        ' The element order must match the column order built in formateargrid: product key from
        ' the Tag, code, description, price, quantity, IVA, gravada, and a fixed "10" in the
        ' hidden PORCENTAJEIVA column. limpiarcargamora sets the Tag to 0, so a code that was
        ' never looked up stores "0" as its key.
        Dim row As String() = New String() {txtcodigomora.Tag.ToString(), codigomora, descripcionmora, montomora, cantidadmora, ivamora, grabadamora, "10"}

        'asigno los datos en los textbox de totales 
        TextBox50.Text = Math.Round(Double.Parse(grabadamora), 0)
        TextBox51.Text = Math.Round(Double.Parse(ivamora), 0)
        TextBox52.Text = Math.Round(Double.Parse(montomora), 0)

        'Add data row to grid control
        dgdetallemora.Rows.Add(row)

        'limpio los texbox y cmbox
        limpiarcargamora()

        ' Clearing CurrentCell leaves the new row unselected, and focus goes back to the code box
        ' for the next entry.
        dgdetallemora.CurrentCell = Nothing
        txtcodigomora.Focus()
    End Sub


    'para la limpieza del detalle 
    Private Sub btncancelarmora_Click(sender As Object, e As EventArgs) Handles btncancelarmora.Click
        Dim pregunta As DialogResult 'variable que guardara la respuesta
        ' Yes drops the mora detail completely: the grid and its totals are rebuilt empty, the
        ' cargar-mora handler and TxtMoneda51's validation are rerun, and the panel is hidden. No
        ' only clears the input boxes and keeps the row already added.
        pregunta = MessageBox.Show(Me, "Estas seguro de cancelar el cobro de mora?", "Cobro de Mora", MessageBoxButtons.YesNo)
        If pregunta = DialogResult.Yes Then
            Call formateargrid() 'metodo para formatear grilla 
            ' The handlers are called directly with Nothing for sender and e, so they must not
            ' depend on either argument.
            Call btncargarmora_Click(Nothing, Nothing)
            Call TxtMoneda51_Validated(Nothing, Nothing)
            panelmora.Visible = False
            If dgdetallemora IsNot Nothing Then
                ' The button turns OrangeRed while a mora row exists and goes back to
                ' ActiveCaption when the grid is empty, so its colour reflects the state left by
                ' the calls above.
                If dgdetallemora.Rows.Count > 0 Then
                    btncargarmora.BackColor = System.Drawing.Color.OrangeRed
                Else
                    btncargarmora.BackColor = SystemColors.ActiveCaption
                End If
            End If

        Else
            limpiarcargamora()
            txtcodigomora.Focus()
        End If
    End Sub

    'para limpiar los controles utilizados en el detalle
    Sub limpiarcargamora()

        txtcodigomora.Text = ""
        txtcodigomora.Tag = 0
        txtdescripcionmora.Text = ""
        TxtMoneda205.Text = ""
        ' ResetText is called after assigning "" so that each TxtMoneda box also returns to its
        ' default text.
        TxtMoneda205.ResetText()
        TxtMoneda206.Text = ""
        TxtMoneda206.ResetText()
        TxtMoneda207.Text = ""
        TxtMoneda207.ResetText()
    End Sub
    ''' <summary>
    ''' Rebuilds dgdetallemora from scratch: all rows and columns are removed, then the eight
    ''' columns are recreated. It also empties TextBox50 to TextBox52, hides the panel and sets the
    ''' button back to "Cobrar Mora" with the ActiveCaption colour.
    ''' </summary>
    Sub formateargrid()

        'para limpiar los registros del grid 
        dgdetallemora.Rows.Clear()
        'para limpiar las columnas del grid 
        dgdetallemora.Columns.Clear()
        btncargarmora.BackColor = SystemColors.ActiveCaption
        ' The product key column is kept but hidden with zero width, so it travels with the row
        ' without being shown.
        Dim col_Codproducto As New DataGridViewTextBoxColumn()
        col_Codproducto.Name = "CODPRODUCTO"
        col_Codproducto.HeaderText = "Codproducto"
        col_Codproducto.Visible = False
        col_Codproducto.Width = 0

        Dim col_codigo As New DataGridViewTextBoxColumn()
        col_codigo.Name = "CODIGO"
        col_codigo.HeaderText = "Codigo"
        col_codigo.Visible = True
        col_codigo.Width = 60

        Dim col_descripcion As New DataGridViewTextBoxColumn()
        col_descripcion.Name = "DESCRIPCION"
        col_descripcion.HeaderText = "Descripcion"
        col_descripcion.Visible = True
        col_descripcion.Width = 240

        Dim col_precio As New DataGridViewTextBoxColumn()
        col_precio.Name = "PRECIO"
        col_precio.HeaderText = "Precio"
        col_precio.Visible = True
        col_precio.Width = 90

        Dim col_cantidad As New DataGridViewTextBoxColumn()
        col_cantidad.Name = "CANTIDAD"
        col_cantidad.HeaderText = "Cantidad"
        col_cantidad.Visible = True
        col_cantidad.Width = 80

        Dim col_iva As New DataGridViewTextBoxColumn()
        col_iva.Name = "IVA"
        col_iva.HeaderText = "Iva"
        col_iva.Visible = True
        col_iva.Width = 90

        Dim col_gravada As New DataGridViewTextBoxColumn()
        col_gravada.Name = "GRAVADA"
        col_gravada.HeaderText = "Gravada"
        col_gravada.Visible = True
        col_gravada.Width = 110

        ' Hidden column that carries the fixed "10" written by agregarDetalleMora.
        Dim col_PorcentajeIVA As New DataGridViewTextBoxColumn()
        col_PorcentajeIVA.Name = "PORCENTAJEIVA"
        col_PorcentajeIVA.HeaderText = "PORCENTAJEIVA"
        col_PorcentajeIVA.Visible = False
        col_PorcentajeIVA.Width = 0

        ' The order in which columns are added sets the cell positions used by Rows.Add(row) in
        ' agregarDetalleMora. Reordering these lines would put values under the wrong headers.
        dgdetallemora.Columns.Add(col_Codproducto)
        dgdetallemora.Columns.Add(col_codigo)
        dgdetallemora.Columns.Add(col_descripcion)
        dgdetallemora.Columns.Add(col_precio)
        dgdetallemora.Columns.Add(col_cantidad)
        dgdetallemora.Columns.Add(col_iva)
        dgdetallemora.Columns.Add(col_gravada)
        dgdetallemora.Columns.Add(col_PorcentajeIVA)

        'selecciona todo la fila

        dgdetallemora.RowHeadersVisible = False
        dgdetallemora.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' The grid is read-only and AllowUserToAddRows is off, so rows can only come from
        ' agregarDetalleMora.
        dgdetallemora.ReadOnly = True
        dgdetallemora.AllowUserToResizeColumns = False
        dgdetallemora.ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Bold)
        dgdetallemora.DefaultCellStyle.Font = New Font("Arial", 10)




        dgdetallemora.ColumnHeadersDefaultCellStyle.BackColor = Color.LightBlue
        dgdetallemora.DefaultCellStyle.BackColor = Color.White
        dgdetallemora.DefaultCellStyle.SelectionBackColor = Color.LightGreen
        dgdetallemora.DefaultCellStyle.SelectionForeColor = Color.Black
        dgdetallemora.AllowUserToAddRows = False


        If dgdetallemora IsNot Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                btncargarmora.BackColor = System.Drawing.Color.OrangeRed
            Else
                btncargarmora.BackColor = SystemColors.ActiveCaption
            End If
        End If
        ' The totals are cleared together with the grid so that they never show a mora that has
        ' been removed.
        TextBox50.Text = ""
        TextBox51.Text = ""
        TextBox52.Text = ""

        Call limpiarcargamora()
        panelmora.Visible = False 'para ocultar el panel de mora
        'con esto volvemos a setear el boton para cargar mora
        btncargarmora.Text = "Cobrar Mora"
        btncargarmora.BackColor = SystemColors.ActiveCaption


    End Sub

    ''' <summary>
    ''' Copies the named columns of any grid with the same column names into a new typed DataTable,
    ''' with one DataRow for each real grid row. PRECIO, IVA and GRAVADA are converted to Decimal
    ''' and CANTIDAD to Integer; the other columns are copied as they are.
    ''' </summary>
    Function CargarDataTableDesdeDataGridView(dgv As DataGridView) As DataTable
        'creo una tabla que no tenga la estructura de la consulta de la tabla
        Dim dtCarga As New DataTable
        'esta estructura es igual a la consulta de la grilla creada para este proyecto
        dtCarga.Columns.Add("CODPRODUCTO", GetType(String))
        dtCarga.Columns.Add("CODIGO", GetType(String))
        dtCarga.Columns.Add("DESCRIPCION", GetType(String))
        dtCarga.Columns.Add("PRECIO", GetType(Decimal))
        dtCarga.Columns.Add("CANTIDAD", GetType(Integer))
        dtCarga.Columns.Add("IVA", GetType(Decimal))
        dtCarga.Columns.Add("GRAVADA", GetType(Decimal))
        dtCarga.Columns.Add("PORCENTAJEIVA", GetType(String))

        ' Recorremos cada fila del DataGridView
        For Each row As DataGridViewRow In dgv.Rows
            ' The placeholder row of a grid that allows adding rows is skipped. dgdetallemora has
            ' none, because AllowUserToAddRows is False.
            If Not row.IsNewRow Then ' omitir la fila vacía final
                Dim dataRow As DataRow = dtCarga.NewRow()
                dataRow("CODPRODUCTO") = row.Cells("CODPRODUCTO").Value
                dataRow("CODIGO") = row.Cells("CODIGO").Value
                dataRow("DESCRIPCION") = row.Cells("DESCRIPCION").Value
                ' Convert.ToDecimal reads string cells with the current culture, turns a Nothing
                ' cell into 0 and throws on text that is not a number. For example, the cell
                ' "45454.55" becomes 45454.55D.
                dataRow("PRECIO") = Convert.ToDecimal(row.Cells("PRECIO").Value)
                dataRow("CANTIDAD") = Convert.ToInt32(row.Cells("CANTIDAD").Value)
                dataRow("IVA") = Convert.ToDecimal(row.Cells("IVA").Value)
                dataRow("GRAVADA") = Convert.ToDecimal(row.Cells("GRAVADA").Value)
                dataRow("PORCENTAJEIVA") = row.Cells("PORCENTAJEIVA").Value
                dtCarga.Rows.Add(dataRow)
            End If
        Next

        Return dtCarga
    End Function


    ''' <summary>
    ''' Same Enter behaviour as the other amount boxes: recalculate, then move to TxtMoneda160.
    ''' </summary>
    Private Sub TxtMoneda161_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda161.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda160.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda160_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda160.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda158.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTimbrado_TextChanged(sender As Object, e As EventArgs) Handles txtTimbrado.TextChanged

    End Sub

    Private Sub txtSucursalCob_TextChanged(sender As Object, e As EventArgs) Handles txtSucursalCob.TextChanged

    End Sub

    Private Sub txtTipoComprobante_TextChanged(sender As Object, e As EventArgs) Handles txtTipoComprobante.TextChanged

    End Sub

    Private Sub TextBox27_TextChanged(sender As Object, e As EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged_1(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda158_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda158.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda159.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda159_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda159.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda50.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Second Enter chain: 171, 170, 169, 168, 167, 165, 166 and finally TxtMoneda154, with a
    ''' recalculation through Cargar_DetVentasCopia at each step.
    ''' </summary>
    Private Sub TxtMoneda171_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda171.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda170.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda170_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda170.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda169.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda169_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda169.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda168.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda168_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda168.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda167.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda167_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda167.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda165.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda165_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda165.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda166.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda166_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda166.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = System.Windows.Forms.Keys.Enter Then
            Cargar_DetVentasCopia()
            TxtMoneda154.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves six boxes: the Down arrow jumps to TxtMoneda51 and the Up arrow to
    ''' TxtMoneda17, whichever of the six boxes has focus.
    ''' </summary>
    Private Sub TxtMon_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda151.KeyDown,
        TxtMoneda62.KeyDown, TxtMoneda66.KeyDown, TxtMoneda67.KeyDown, TxtMoneda68.KeyDown, TxtMoneda69.KeyDown
        If e.KeyCode = Keys.Down Then
            TxtMoneda51.Focus()
        ElseIf e.KeyCode = Keys.Up Then
            TxtMoneda17.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Machine code entry. A character that is not found in Principal.StringCadena (InStr returns
    ''' 0, which equals False) is turned into Key 0 and swallowed. An allowed Enter moves on to
    ''' TextBox41, and an allowed '*' (character code 42) opens the machine lookup.
    ''' </summary>
    Private Sub TextBox40_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Key)) = False Then
            Key = 0
        Else
            If Key = Keys.Enter Then
                TextBox41.Focus()
            End If
            If Key = 42 Then
                ' After the lookup the code reads Campo_clave_tablas. A value of 0 is treated as
                ' no choice and clears the box, its Tag and Label139. Any other value is kept as
                ' the Tag, and the number and the trimmed description are loaded for that key and
                ' the company in Principal.EmpCodigo.
                Call Buscar_Tabla_Ultimo("MAQUINA", "DESMAQUINA", "CODMAQUINA", "NUMMAQUINA", "Buscar Máquina", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox40.Tag = 0
                    TextBox40.Text = ""
                    Label139.Text = ""
                Else
                    TextBox40.Tag = Campo_clave_tablas
                    TextBox40.Text = sentFuncion.Descripcion_Tabla("NUMMAQUINA", "MAQUINA", "CODMAQUINA", Campo_clave_tablas, Principal.EmpCodigo)
                    Label139.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESMAQUINA)", "MAQUINA", "CODMAQUINA", Campo_clave_tablas, Principal.EmpCodigo)
                End If

                ' The '*' itself is swallowed, so it never appears in the code box.
                e.Handled = True
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Machine number entry: the same character filter, and Enter moves on to the state box.
    ''' </summary>
    Private Sub TextBox41_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Key)) = False Then
            Key = 0
        Else
            If Key = Keys.Enter Then
                TextBox42.Focus()
            End If
        End If

        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Machine state entry. It works like TextBox40, with '*' searching ESTADOMAQUINA and filling
    ''' TextBox42, its Tag and Label137.
    ''' </summary>
    Private Sub TextBox42_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Key)) = False Then
            Key = 0
        Else
            If Key = Keys.Enter Then
                TextBox43.Focus()
            End If
            If Key = 42 Then
                Call Buscar_Tabla_Ultimo("ESTADOMAQUINA", "DESCRIPCION", "CODESTADO", "NUMESTADO", "Buscar Estado de Máquina", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox42.Tag = 0
                    TextBox42.Text = ""
                    Label137.Text = ""
                Else
                    TextBox42.Tag = Campo_clave_tablas
                    TextBox42.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOMAQUINA", "CODESTADO", Campo_clave_tablas, Principal.EmpCodigo)
                    Label137.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCRIPCION)", "ESTADOMAQUINA", "CODESTADO", Campo_clave_tablas, Principal.EmpCodigo)
                End If

                e.Handled = True
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Last field of the machine entry. An allowed Enter calls agregarMaq.
    ''' </summary>
    Private Sub TextBox43_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox43.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Key)) = False Then
            Key = 0
        Else
            If Key = Keys.Enter Then
                Call agregarMaq()
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the machine inputs in order and stops at the first one that fails, moving focus to
    ''' that box. The code and the number only need to be non-empty. The state must have a nonzero
    ''' Val, so text such as "abc" (Val 0) is rejected. TextBox43 is not checked.
    ''' </summary>
    Sub agregarMaq()
        If TextBox40.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox40.Focus()
            Exit Sub
        End If
        If TextBox41.Text = "" Then
            Mensaje("El Numero ingresado no existe")
            TextBox41.Focus()
            Exit Sub
        End If
        If Val(TextBox42.Text) = 0 Then
            Mensaje("Ingrese el Estado")
            TextBox42.Focus()
            Exit Sub
        End If

        ' The data set is built and styled before binding, since the grid reads the table
        ' "dtMaquina" from myDataSet.
        Call MakeDataSetMaquina()
        Call MakeDataStyleMaquina()

        dgMaquina.DataSource = myDataSet.tables("dtMaquina")

        ' When dtMaquina has no rows the grid is unbound instead of showing an empty table.
        If (dtMaquina.Rows.Count > 0) Then
        Else
            dgMaquina.DataSource = Nothing
        End If

        LimpiarNuevaMaq()

    End Sub

    ''' <summary>
    ''' Only the Text of the four boxes is cleared. Tag values and Label139 and Label137 keep their
    ''' last values.
    ''' </summary>
    Sub LimpiarNuevaMaq()
        TextBox40.Text = ""
        TextBox41.Text = ""
        TextBox42.Text = ""
        TextBox43.Text = ""
    End Sub

    ''' <summary>
    ''' The length must be exactly 8 characters. Otherwise the message is shown and focus is sent
    ''' back to txtTimbrado. Only the length is checked.
    ''' </summary>
    Private Sub TextBox45_Validated(sender As Object, e As EventArgs) Handles txtTimbrado.Validated
        If txtTimbrado.TextLength <> 8 Then
            Mensaje("El Número de Timbrado debe tener 8 dígitos")
            txtTimbrado.Focus()
        End If
    End Sub

    Private Sub TextBox46_GotFocus(sender As Object, e As EventArgs) Handles TextBox46.GotFocus
        ' Sending Tab on focus moves straight to the next control in tab order, so this box is
        ' skipped during keyboard navigation.
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' A radio button turns yellow while it has focus and is set back to Transparent in its Leave
    ''' handler. RadioButton1 and RadioButton2 also start Timer1.
    ''' </summary>
    Private Sub RadioButton1_Enter(sender As Object, e As EventArgs) Handles RadioButton1.Enter
        RadioButton1.BackColor = Color.Yellow
        Timer1.Start()
    End Sub

    Private Sub RadioButton2_Enter(sender As Object, e As EventArgs) Handles RadioButton2.Enter
        RadioButton2.BackColor = Color.Yellow
        Timer1.Start()
    End Sub

    Private Sub RadioButton5_Enter(sender As Object, e As EventArgs) Handles RadioButton5.Enter
        RadioButton5.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' One handler serves both RadioButton6 and rbDeposito, so it colours whichever control is in
    ''' sender.
    ''' </summary>
    Private Sub RadioButton6_Enter(sender As Object, e As EventArgs) Handles RadioButton6.Enter, rbDeposito.Enter
        CType(sender, RadioButton).BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton7_Enter(sender As Object, e As EventArgs) Handles RadioButton7.Enter
        RadioButton7.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton8_Enter(sender As Object, e As EventArgs) Handles RadioButton8.Enter
        RadioButton8.BackColor = Color.Yellow
    End Sub

    Private Sub RadioButton1_Leave(sender As Object, e As EventArgs) Handles RadioButton1.Leave
        RadioButton1.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton2_Leave(sender As Object, e As EventArgs) Handles RadioButton2.Leave
        RadioButton2.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton5_Leave(sender As Object, e As EventArgs) Handles RadioButton5.Leave
        RadioButton5.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Shared Leave handler for RadioButton6 and rbDeposito, which clears the colour set on Enter.
    ''' </summary>
    Private Sub RadioButton6_Leave(sender As Object, e As EventArgs) Handles RadioButton6.Leave, rbDeposito.Leave
        CType(sender, RadioButton).BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton7_Leave(sender As Object, e As EventArgs) Handles RadioButton7.Leave
        RadioButton7.BackColor = Color.Transparent
    End Sub

    Private Sub RadioButton8_Leave(sender As Object, e As EventArgs) Handles RadioButton8.Leave
        RadioButton8.BackColor = Color.Transparent
    End Sub

End Class
End Namespace
