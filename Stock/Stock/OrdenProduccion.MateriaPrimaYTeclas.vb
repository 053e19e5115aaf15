' Loads a production order's raw materials into a grid and drives the form's keyboard entry.
' CargarMateriaPrima1 fetches the material rows for the product keyed in TextBox9.Tag. It places
' each row in the entry controls, converts its cost when the row's currency differs from the one
' in TextBox8.Tag, and appends the row to dtMateriaPrima through MakeDatasetMateriaPrima1.
' MakeTableMateriaPrima must build that table first, and MakeStyleMateriaPrima maps the grid's
' visible columns onto it. The entry controls are shared scratch state, so
' AgregarNuevaMateriaPrima resets them around each load. The remaining handlers move focus with
' the arrow and Enter keys, filter typed characters, and open lookups on '*' that fill a field
' from the shared Campo_*_tablas results.
Namespace stock
Partial Public Class OrdenProduccion
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Volcar1/Volcar2 and Borrar1/Borrar2 are picture-box pairs that the hover handlers below
    ''' toggle, showing one of each pair and hiding the other.
    ''' </summary>
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' TextBox11 to TextBox13 and TxtMoneda6/TxtMoneda7 hold one raw-material row at a time:
    ''' barcode with product key in Tag, name, measure with its key in Tag, quantity and unit cost.
    ''' The MakeDataset methods copy these controls into dtMateriaPrima.
    ''' </summary>
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Decimal places passed to Math.Round for converted costs and line totals; with 0, both round
    ''' to whole units.
    ''' </summary>
    Dim canDecimalesRedondeo As Integer



    ''' <summary>
    ''' Set from TxtMoneda1.Tag and TxtMoneda1.Text for each row whose currency differs, just before
    ''' that row's cost is converted.
    ''' </summary>
    Dim cotizacionProducto As Decimal
    Dim cotizacionMoneda As Decimal

    ''' <summary>
    ''' Supplies the LINN value for rows added by MakeDatasetMateriaPrima; MakeDatasetMateriaPrima1
    ''' takes that value as a parameter instead.
    ''' </summary>
    Dim codlinea As Long

    Dim men2 As String

    ''' <summary>
    ''' Appends every raw-material row of the selected product to dtMateriaPrima, each tagged with
    ''' contador as its LINN. With tipo 0 the quantities are scaled by the amount in TxtMoneda3;
    ''' otherwise the stored quantities are used as they are. dtMateriaPrima must already exist, so
    ''' MakeTableMateriaPrima has to run first.
    ''' </summary>
    Private Sub CargarMateriaPrima1(ByVal contador As Long, Optional ByVal tipo As Integer = 0)
        Dim dt2 As New DataTable
        Dim contador1 As Integer
        Dim mcontador As Long

        mcontador = contador

        dt2.Rows.Clear()

        ' tipo 0 queries by product key, TextBox2's key and the company code; any other tipo
        ' queries by product key and the number typed in TextBox1.
        If tipo = 0 Then
            dt2 = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo)
        Else
            dt2 = sentOrdenProduccion.DsRecorrerMateriaPrima(Val(TextBox9.Tag), Val(TextBox1.Text), 1)
        End If

        ' Clears the entry controls before the loop, so no Tag or Text left from an earlier row
        ' reaches the first appended row.
        AgregarNuevaMateriaPrima()

        Try
            ' An empty result only raises the warning; the loop then runs zero times, and the
            ' Finally block still restyles the grid.
            If dt2.Rows.Count = 0 Then
                men2 = "EL PRODUCTO " + TextBox9.Text + " NO TIENE MATERIA PRIMA !!"
                MsgBox(men2, MsgBoxStyle.Critical, "Mensaje")
            End If
            For contador1 = 0 To dt2.Rows.Count - 1

                TextBox11.Tag = dt2.Rows(contador1)("CODPRODUCTO")
                TextBox11.Text = dt2.Rows(contador1)("CODIGOBARRA")
                TextBox12.Text = dt2.Rows(contador1)("PRODUCTO")
                TextBox13.Tag = dt2.Rows(contador1)("CODMEDIDA")
                TextBox13.Text = dt2.Rows(contador1)("DESMEDIDA")
                ' For tipo 0 the row quantity is per unit of the amount in TxtMoneda3: an amount
                ' of 5 with CANTIDAD 2 stores 10.
                aux = TxtMoneda3.Text
                cantidad = dt2.Rows(contador1)("CANTIDAD")
                If tipo = 0 Then
                    TxtMoneda6.TextoSQL(aux * cantidad)
                Else
                    TxtMoneda6.TextoSQL(cantidad)
                End If
                TxtMoneda7.Text = dt2.Rows(contador1)("COSTOPP")
                ' TxtMoneda1.Tag and TxtMoneda1.Text are read right after this call for the row's
                ' currency code. The conversion runs only when that code differs from
                ' TextBox8.Tag.
                MonedaCotizacion(Val(dt2.Rows(contador1)("CODMONEDA")))
                If Not Val(TextBox8.Tag) = Val(Val(dt2.Rows(contador1)("CODMONEDA"))) Then
                    cotizacionProducto = TxtMoneda1.Tag
                    cotizacionMoneda = TxtMoneda1.Text
                    aux = TxtMoneda7.Text
                    ' Cost times Tag rate divided by Text rate: a cost of 10 with rates 2 and 4
                    ' gives 5, rounded to canDecimalesRedondeo places. A zero Text rate makes the
                    ' division throw, which the Catch reports.
                    costo = Math.Round(aux * cotizacionProducto / cotizacionMoneda, canDecimalesRedondeo)
                    TxtMoneda7.Text = costo
                End If
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                ' Every row from this load gets the same LINN, so LINN groups materials by the
                ' caller's line while LIN numbers rows within the table.
                MakeDatasetMateriaPrima1(mcontador)
            Next
        Catch ex As Exception
            ' Rows appended before an exception stay in dtMateriaPrima; only the remaining rows
            ' are skipped.
            MsgBox(ex.ToString)
        Finally
            ' The Finally block runs whether or not the load fails, so the grid style and
            ' AgregarNuevosProductos always follow a load attempt.
            dt2.Dispose()
            MakeStyleMateriaPrima()
            AgregarNuevosProductos()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh, empty dtMateriaPrima and discards any rows the previous table held. The
    ''' table name must stay "dtMateriaPrima" because the grid style maps to it by that name.
    ''' </summary>
    Private Sub MakeTableMateriaPrima()
        dtMateriaPrima = New DataTable("dtMateriaPrima")
        dtMateriaPrima.Clear()
        Dim column1 As DataColumn = New DataColumn("LINN", GetType(Long))
        Dim column As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim column2 As DataColumn = New DataColumn("CODPRODUCTO", GetType(Integer))
        Dim column3 As DataColumn = New DataColumn("CODIGOBARRA", GetType(String))
        Dim column4 As DataColumn = New DataColumn("PRODUCTO", GetType(String))
        ' Quantity, cost and total are String columns. The Decimal total is converted to text on
        ' assignment, and the Make methods parse the text back with CDec.
        Dim column5 As DataColumn = New DataColumn("CANTIDAD", GetType(String))
        Dim column6 As DataColumn = New DataColumn("COSTO", GetType(String))
        Dim column7 As DataColumn = New DataColumn("TOTAL", GetType(String))
        Dim column8 As DataColumn = New DataColumn("CODMEDIDA", GetType(String))
        Dim column9 As DataColumn = New DataColumn("DESMEDIDA", GetType(String))
        dtMateriaPrima.Columns.Add(column1)
        dtMateriaPrima.Columns.Add(column)
        dtMateriaPrima.Columns.Add(column2)
        dtMateriaPrima.Columns.Add(column3)
        dtMateriaPrima.Columns.Add(column4)
        dtMateriaPrima.Columns.Add(column5)
        dtMateriaPrima.Columns.Add(column6)
        dtMateriaPrima.Columns.Add(column7)
        dtMateriaPrima.Columns.Add(column8)
        dtMateriaPrima.Columns.Add(column9)
    End Sub

    ''' <summary>
    ''' Appends the staged entry controls as a new row, using the codlinea field as its LINN.
    ''' </summary>
    Private Sub MakeDatasetMateriaPrima()
        ' LIN is one past the current row count: with 3 rows, LIN is 4. Rows.Add appends, so the
        ' new row sits at index i - 1 when the columns are filled.
        i = dtMateriaPrima.Rows.Count + 1
        newRow1 = dtMateriaPrima.NewRow
        newRow1("LIN") = i
        dtMateriaPrima.Rows.Add(newRow1)
        dtMateriaPrima.Rows(i - 1)("LINN") = codlinea
        dtMateriaPrima.Rows(i - 1)("CODPRODUCTO") = TextBox11.Tag
        dtMateriaPrima.Rows(i - 1)("CODIGOBARRA") = TextBox11.Text
        dtMateriaPrima.Rows(i - 1)("PRODUCTO") = TextBox12.Text
        dtMateriaPrima.Rows(i - 1)("CANTIDAD") = TxtMoneda6.Text
        dtMateriaPrima.Rows(i - 1)("COSTO") = TxtMoneda7.Text
        ' Total is cost times quantity rounded: cost 3.456 and quantity 2 with 2 decimals gives
        ' 6.91. Empty or non-numeric text in either box makes CDec throw.
        dtMateriaPrima.Rows(i - 1)("TOTAL") = Math.Round(CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text), canDecimalesRedondeo)
        dtMateriaPrima.Rows(i - 1)("CODMEDIDA") = TextBox13.Tag
        dtMateriaPrima.Rows(i - 1)("DESMEDIDA") = TextBox13.Text
    End Sub

    ''' <summary>
    ''' Same as MakeDatasetMateriaPrima except that LINN comes from the contador argument, which
    ''' CargarMateriaPrima1 passes for every row of one load.
    ''' </summary>
    Private Sub MakeDatasetMateriaPrima1(ByVal contador As Object)
        i = dtMateriaPrima.Rows.Count + 1
        newRow1 = dtMateriaPrima.NewRow
        newRow1("LIN") = i
        dtMateriaPrima.Rows.Add(newRow1)
        dtMateriaPrima.Rows(i - 1)("LINN") = contador
        dtMateriaPrima.Rows(i - 1)("CODPRODUCTO") = TextBox11.Tag
        dtMateriaPrima.Rows(i - 1)("CODIGOBARRA") = TextBox11.Text
        dtMateriaPrima.Rows(i - 1)("PRODUCTO") = TextBox12.Text
        dtMateriaPrima.Rows(i - 1)("CANTIDAD") = TxtMoneda6.Text
        dtMateriaPrima.Rows(i - 1)("COSTO") = TxtMoneda7.Text
        dtMateriaPrima.Rows(i - 1)("TOTAL") = Math.Round(CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text), canDecimalesRedondeo)
        dtMateriaPrima.Rows(i - 1)("CODMEDIDA") = TextBox13.Tag
        dtMateriaPrima.Rows(i - 1)("DESMEDIDA") = TextBox13.Text
    End Sub

    ''' <summary>
    ''' Defines which dtMateriaPrima columns the grid shows and in what order: LINN, barcode,
    ''' product, quantity, measure and cost. LIN, the keys and TOTAL stay hidden.
    ''' </summary>
    Private Sub MakeStyleMateriaPrima()

        Dim ts As New DataGridTableStyle
        ' A DataGrid applies a table style only when MappingName equals the bound table's name, so
        ' this must match the name given in MakeTableMateriaPrima.
        ts.MappingName = "dtMateriaPrima"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False


        ts.ReadOnly = True

        Dim tcl As New DataGridTextBoxColumn
        ' The visible "LIN" header shows the LINN value, not the LIN row counter.
        tcl.MappingName = "LINN"
        tcl.HeaderText = "LIN"
        tcl.Width = 20
        ts.GridColumnStyles.Add(tcl)

        tcl = New DataGridTextBoxColumn
        tcl.MappingName = "CODIGOBARRA"
        tcl.HeaderText = "CODIGO"
        tcl.Width = 100
        ts.GridColumnStyles.Add(tcl)

        tcl = New DataGridTextBoxColumn
        tcl.MappingName = "PRODUCTO"
        tcl.HeaderText = "PRODUCTO"
        tcl.Width = 230
        ts.GridColumnStyles.Add(tcl)

        tcl = New DataGridTextBoxColumn
        tcl.MappingName = "CANTIDAD"
        tcl.HeaderText = "CANTIDAD"
        tcl.Width = 70
        ts.GridColumnStyles.Add(tcl)

        Dim cs As New DataGridTextBoxColumn
        cs.MappingName = "DESMEDIDA"
        cs.HeaderText = "MEDIDA"
        cs.Width = 70
        ts.GridColumnStyles.Add(cs)

        tcl = New DataGridTextBoxColumn
        tcl.MappingName = "COSTO"
        tcl.HeaderText = "COSTO"
        tcl.Width = 100
        ts.GridColumnStyles.Add(tcl)

        ts.SelectionBackColor = Color.PaleGreen

        dgMateriaPrima.ReadOnly = True

        ' Clearing first keeps the collection from holding two styles with the same mapping name,
        ' which DataGrid does not allow.
        dgMateriaPrima.TableStyles.Clear()
        dgMateriaPrima.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' Loads the materials, rebinds the grid to the current dtMateriaPrima and places the cursor on
    ''' the last row. It then clears the entry controls for the next manual entry.
    ''' </summary>
    Private Sub AgregarMateriaPrima()

        CargarMateriaPrima(0)
        MakeStyleMateriaPrima()

        dgMateriaPrima.DataSource = dtMateriaPrima
        Dim row As Integer
        ' The current cell goes to the last appended row; row count minus one is the index of that
        ' last row.
        row = dtMateriaPrima.Rows.Count - 1
        Dim mcell As New DataGridCell(row, 0)
        dgMateriaPrima.CurrentCell = mcell
        AgregarNuevaMateriaPrima()

    End Sub

    Private Sub AgregarNuevaMateriaPrima()
        TextBox11.Text = ""
        ' Keys reset to "0" rather than empty, so later Val reads of these Tags return 0.
        TextBox11.Tag = "0"
        TextBox12.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TextBox13.Text = ""
        TextBox13.Tag = "0"
    End Sub

    ''' <summary>
    ''' Hover effect: moving over Volcar1 swaps in Volcar2, and leaving Volcar2 swaps back.
    ''' Borrar1/Borrar2 below work the same way.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Clicking a product line loads it into the entry fields for editing (estadoDetalle 2), but
    ''' only while saving is enabled. Otherwise focus returns to cmdNuevo.
    ''' </summary>
    Private Sub dgProductos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProductos.MouseUp
        Dim LineaAux As Integer

        If cmdGrabar.Enabled = True Then
            Try
                Dim dg As DataGrid = CType(sender, DataGrid)
                Dim pointHT As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                ' The previous line index is kept so that if the hit test, the selection or
                ' CargarLineaProductos throws, linea is restored and does not point at a row that
                ' failed to load.
                LineaAux = linea
                linea = pointHT.Row

                dgProductos.Select(pointHT.Row)
                estadoDetalle = 2
                CargarLineaProductos()
            Catch ex As Exception
                linea = LineaAux
            Finally
                ' Focus returns to the product code box whether the load succeeded or not.
                TextBox9.Focus()
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The arrow-key handlers chain fields in a fixed order: TextBox2, TextBox3, TextBox4,
    ''' TextBox6, TextBox5, TextBox7, then TextBox14 going down. Separately, TextBox8, TxtMoneda1,
    ''' TxtMoneda2, TextBox9, TxtMoneda3, TxtMoneda4 and back to TextBox2. Up reverses each step.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox4.Focus()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox6.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox7.Focus()
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox4.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox5.Focus()
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox5.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox14.Focus()
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda1.Focus()
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox8.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda2.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up from the product code goes to TxtMoneda8, outside the chain above; down skips TextBox10
    ''' and goes straight to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda8.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox10.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda4.Focus()
        End If
    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' KeyPress handlers share one pattern. Characters not found in StringCadena are swallowed by
    ''' setting Handled. Enter moves focus, and '*' opens a lookup.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TextBox3.Focus()
            End If
            ' After Buscar_Tabla_Ultimo returns, the chosen key, number and description are read
            ' from Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas.
            If keyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                ' Val of the key compared with Nothing is a comparison with 0, so a zero or
                ' non-numeric key leaves the field unchanged.
                If Not Val(Campo_clave_tablas) = Nothing Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                ' Marking the '*' as handled keeps it from being typed into the box after the
                ' lookup fills it.
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TextBox4.Focus()
            End If
            If keyAscii = 42 Then
                Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de Comprobantes", "", "", "", "", "", "", "", "", "", "", "")
                If Not Val(Campo_clave_tablas) = Nothing Then
                    TextBox3.Tag = Val(Campo_clave_tablas)
                    TextBox3.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, backspace, Enter and space are accepted here, and '*' has no lookup in this
        ' box.
        Dim CADENA As String = "0123456789" & Chr(8) & Chr(13) & Chr(32)
        If InStr(CADENA, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TextBox6.Focus()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TextBox7.Focus()
            End If
            If keyAscii = 42 Then
                Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedores", "", "", "", "", "", "", "", "", "", "", "")
                If Not Val(Campo_clave_tablas) = Nothing Then
                    TextBox5.Tag = Val(Campo_clave_tablas)
                    TextBox5.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Digits, '/' and '*' are allowed so a date can be typed, and '*' fills in today's date in
        ' short format.
        Dim CADENA As String = "0123456789/*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(CADENA, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TextBox5.Focus()
            End If
            If keyAscii = 42 Then
                TextBox6.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TextBox14.Focus()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TxtMoneda1.Focus()
            End If
            ' The currency lookup opens only while TextBox8 is editable.
            If keyAscii = 42 And Not TextBox8.ReadOnly Then
                Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
                If Not Val(Campo_clave_tablas) = Nothing Then
                    TextBox8.Tag = Val(Campo_clave_tablas)
                    TextBox8.Text = Campo_numero_tablas
                    Label11.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No character filter here; Enter only moves focus to TxtMoneda2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then 'Enter
            TxtMoneda2.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then 'Enter
            TextBox9.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then 'Enter
                TxtMoneda3.Focus()
            End If
            If keyAscii = 42 Then
                ' The lookup joins products to PRODUCCIONFORMULA on the finished-product code, so
                ' only products with a formula are listed. The chosen key goes to TextBox9.Tag,
                ' which CargarMateriaPrima1 uses to fetch materials.
                Buscar_Tabla_Ultimo("PRODUCTOS P INNER JOIN PRODUCCIONFORMULA PF ON P.CODPRODUCTO = PF.CODPRODUCTOTERMINADO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                If Not Val(Campo_clave_tablas) = Nothing Then
                    TextBox9.Tag = Val(Campo_clave_tablas)
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        'Limitar caracteres
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then 'Enter
            TextBox9.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' After TextBox2 passes validation, its code is checked against SUCURSAL for the current
    ''' company, and the result is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

End Class
End Namespace
