' Maintains the detail lines of a production transfer (detTransferencias) and their containers
' (dtEnvase), which are linked by line number Lin and CodProducto. A line is added when txtFocus
' gains focus holding "linea": agregarDetalle validates quantity and cost, checks the average
' weight per container against the product's limits, then rebuilds the data set, the grid style
' and the totals. Clicking a grid row loads it with CargarLinea, which filters dtEnvase to that
' line; EliminarDetalle then removes the line and its containers and renumbers the rest.
' CargarEnvase reloads every container row from the database for the transfer number in TextBox8.
Imports SentTransferencias
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the grid style for the table named "detTransferencias". The description column gets
    ''' the form width minus 710 pixels, so only that column grows or shrinks with the form.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim DGTS As New DataGridTableStyle

        DGTS.MappingName = "detTransferencias"
        DGTS.AlternatingBackColor = Color.LightGray
        DGTS.AllowSorting = False

        Dim DGCS As DataGridTextBoxColumn

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "Lin"
        DGCS.HeaderText = "Nº"
        DGCS.Width = 30
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "Codigo"
        DGCS.HeaderText = "Producto"
        DGCS.Width = 80
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "Descripcion"
        DGCS.HeaderText = ""
        DGCS.Width = Me.Width - 710
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "CantidadBruta"
        DGCS.HeaderText = "Cantidad Bruta"
        DGCS.Width = 100
        DGCS.Alignment = HorizontalAlignment.Right
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "Cantidad"
        DGCS.HeaderText = "Cantidad Neta"
        DGCS.Width = 100
        DGCS.Alignment = HorizontalAlignment.Right
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "CantidadMinima"
        DGCS.HeaderText = "Mínimo"
        DGCS.Width = 80
        DGCS.Alignment = HorizontalAlignment.Right
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "CostoPromedio"
        DGCS.HeaderText = "Costo"
        DGCS.Width = 100
        DGCS.Alignment = HorizontalAlignment.Right
        DGTS.GridColumnStyles.Add(DGCS)

        DGCS = New DataGridTextBoxColumn
        DGCS.MappingName = "Total"
        DGCS.HeaderText = "Sub Total"
        DGCS.Width = 100
        DGCS.Alignment = HorizontalAlignment.Right
        DGTS.GridColumnStyles.Add(DGCS)

        ' This counts every container row, not just the filtered view. Taller rows leave room for
        ' a multi-line Descripcion, which CargarLinea shows to be split by line breaks.
        If dtEnvase.Rows.Count > 0 Then DGTS.PreferredRowHeight = 40

        DGTS.SelectionBackColor = Color.PaleGreen

        ' The grid's style collection rejects a second style with the same MappingName, so it is
        ' cleared before the new style is added.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(DGTS)
    End Sub
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Linea is 1-based, so row Linea - 1 is read. Each stored value is copied into the entry
    ''' controls so the line can be edited or deleted.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox6.Text = detTransferencias.Rows(Linea - 1).Item("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Linea - 1).Item("CodProducto")
        Dim descr As String
        Dim PU, CantidadBruta, CantidadMinima, CantidadNeta, SubTotal, CostoPromedio As Decimal
        descr = detTransferencias.Rows(Linea - 1).Item("Descripcion")
        ' Only the text before the first CR or LF reaches TextBox7; the stored description is
        ' expected to contain such a break.
        TextBox7.Text = descr.Substring(0, descr.IndexOfAny(Chr(13) & Chr(10)))
        CantidadBruta = detTransferencias.Rows(Linea - 1).Item("CantidadBruta")
        CantidadMinima = detTransferencias.Rows(Linea - 1).Item("CantidadMinima")
        Dim cantEnvase As Decimal
        cantEnvase = detTransferencias.Rows(Linea - 1).Item("CantidadEnvase")
        CantidadNeta = detTransferencias.Rows(Linea - 1).Item("Cantidad")
        PU = detTransferencias.Rows(Linea - 1).Item("CostoUltimo")
        CostoPromedio = detTransferencias.Rows(Linea - 1).Item("CostoPromedio")
        SubTotal = detTransferencias.Rows(Linea - 1).Item("Total")
        TxtMoneda33.TextoSQL(CantidadBruta)
        TxtMoneda35.TextoSQL(CantidadMinima)
        ' The Tag holds the line's container count; agregarDetalle recomputes it from dtEnvase
        ' before using it as a divisor.
        TxtMoneda35.Tag = cantEnvase
        TxtMoneda3.TextoSQL(CantidadNeta)
        TxtMoneda4.TextoSQL(PU)
        TxtMoneda5.TextoSQL(SubTotal)
        TxtMoneda8.TextoSQL(CostoPromedio)
        TextBox6.Focus()

        ' State 2 means an existing line is loaded; EliminarDetalle deletes the matching container
        ' rows only in this state.
        EstadoDetalle = 2
        ' CodProducto and Lin are numeric columns, so the filter values are concatenated without
        ' quotes. The filter restricts the sums in agregarDetalle and the deletions in
        ' EliminarDetalle to this line's containers.
        dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox6.Tag
    End Sub

    ''' <summary>
    ''' Every early exit except the empty-product check sets txtFocus to "nolimpia", so
    ''' txtFocus_GotFocus keeps the entered values instead of clearing them.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If IsNumeric(TxtMoneda3.Text) = False Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' With this value, moving focus to txtFocus only returns to the code box; it neither
            ' adds nor clears the line.
            txtFocus.Text = "nolimpia"
            TxtMoneda33.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' CDec is reached only after IsNumeric succeeded, so the conversion cannot fail here.
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda33.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If
        ' TxtMoneda8 holds the average cost; a missing, zero or negative cost clears both
        ' quantities and sends focus back to the product code.
        If IsNumeric(TxtMoneda8.Text) = False Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Clear()
            TxtMoneda33.Clear()
            TextBox6.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda8.Text) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Clear()
            TxtMoneda33.Clear()
            TextBox6.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda8.Text) < 0 Then
            Mensaje("El Producto no puede tener costo negativo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Clear()
            TxtMoneda33.Clear()
            TextBox6.Focus()
            Exit Sub
        End If
        ' For the CODPOLLITO product, the subtotal is recomputed as quantity times cost.
        ' Math.Round on Decimal rounds halves to even, so with 2 decimals 2.345 becomes 2.34 and
        ' 2.355 becomes 2.36.
        If TextBox6.Tag = CODPOLLITO Then
            Dim CantPollito As Decimal = TxtMoneda3.Text.Trim
            Dim CostoPollito As Decimal = TxtMoneda8.Text.Trim

            TxtMoneda5.Text = Math.Round(CantPollito * CostoPollito, Candecimales)
            TxtMoneda5.TextoSQL(Math.Round(CantPollito * CostoPollito, Candecimales))
        End If
        Dim MiCantidadMinima As Decimal
        Dim MiCantidadMaxima As Decimal
        Dim MiCantidadEnvase As Decimal
        Dim MiPesoPromedio As Decimal
        Try
            ' Any exception from here to End Try jumps to the Catch, which zeroes the minimum and
            ' Tag and then lets the line be added without the weight check.
            MiCantidadMinima = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
            MiCantidadMaxima = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
            Dim FI As Integer = 0
            ' Only containers with ControlarPeso = 1 count toward the divisor. Cantidad is a
            ' string column and is converted implicitly when it is added.
            While FI <= dtEnvase.DefaultView.Count - 1
                If CInt(dtEnvase.DefaultView.Item(FI).Item("ControlarPeso")) = 1 Then
                    MiCantidadEnvase += dtEnvase.DefaultView.Item(FI).Item("Cantidad")
                End If
                FI += 1
            End While
            TxtMoneda35.TextoSQL(MiCantidadMinima)
            ' When a minimum exists but no weighed container does, the whole quantity is treated
            ' as one unit. If only a maximum is set and the count is 0, the division below throws
            ' and the Catch path applies.
            If MiCantidadMinima > 0 Then
                If MiCantidadEnvase = 0 Then
                    MiCantidadEnvase = 1
                End If
            End If
            TxtMoneda35.Tag = MiCantidadEnvase
            ' The check runs for codes whose length is not 12, and for 12-character codes only
            ' when PESABLE is 1.
            If (TextBox6.Text.Length <> 12) Or (TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
                ' Worked case: a net 250 over 10 containers gives an average of 25. With a minimum
                ' of 20 and a maximum of 30 it passes; a maximum of 0 means no upper bound.
                MiPesoPromedio = CDec(TxtMoneda3.Text) / MiCantidadEnvase
                If (MiCantidadMinima > 0 Or MiCantidadMaxima > 0) Then
                    ' Both bounds are inclusive, so an average exactly equal to the minimum or
                    ' maximum is accepted.
                    If Not (MiPesoPromedio >= MiCantidadMinima And (MiCantidadMaxima = 0 Or MiPesoPromedio <= MiCantidadMaxima)) Then
                        txtFocus.Text = "nolimpia"
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Transferencia")
                        TxtMoneda33.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End Try

        ' This order is needed: the data set must exist before the style mapped to it is applied,
        ' and the entry fields are cleared only after their values have been used.
        Call MakeDataSet()
        Call MakeDataStyle()
        Call LimpiarDetalle()

        ' An empty table unbinds the grid. Otherwise the last row becomes current, which keeps the
        ' newest line in view.
        If detTransferencias.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detTransferencias
            Dim ultimaFila As Integer = detTransferencias.Rows.Count - 1
            Dim dgc As DataGridCell = New DataGridCell(ultimaFila, 0)
            dgDetalle.CurrentCell = dgc
        End If
        ResumenEnvase()
    End Sub
    ''' <summary>
    ''' Does nothing to the data unless a line was loaded or clicked (Linea non-zero). The reset
    ''' code below runs either way.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia de Productos") = MsgBoxResult.Yes Then
                Dim g As Integer
                Dim j As Integer
                Dim LineaActual, LineaNueva As String
                j = Me.Linea - 1
                ' Linea is cleared before deleting, so a failed deletion does not leave a stale
                ' selection.
                Me.Linea = 0
                Try
                    If EstadoDetalle = 2 Then
                        dtEnvase.DefaultView.RowFilter = "Lin = " & j + 1 & " and CodProducto = " & TextBox6.Tag
                        ' The count is taken once, and each delete shifts the remaining filtered
                        ' rows down, so index 0 is always the next container of this line.
                        For l As Integer = 0 To dtEnvase.DefaultView.Count - 1
                            dtEnvase.DefaultView.Delete(0)
                        Next
                    End If

                    detTransferencias.Rows(j).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For j = 0 To detTransferencias.Rows.Count - 1
                    LineaActual = detTransferencias.Rows(j)("Lin")
                    LineaNueva = (j + 1)
                    For g = 0 To dtEnvase.Rows.Count - 1
                        If dtEnvase.Rows(g).Item("Lin") = LineaActual Then
                            dtEnvase.Rows(g).Item("Lin") = LineaNueva
                        End If
                    Next

                    detTransferencias.Rows(j)("Lin") = LineaNueva


                Next
                EstadoDetalle = 0
                ' Totals must be recomputed because both the line sums and the container tare have
                ' changed.
                Call MakeTotales()
            Else
                ' When the user answers No, the selection is dropped and nothing is changed.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()
        End If
        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim ultimaFila As Integer = detTransferencias.Rows.Count - 1
            Dim dgc As DataGridCell = New DataGridCell(ultimaFila, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' Every call resets the production checkbox and all production flags, whether or not a
        ' line was deleted.
        Me.FlatCheckBox1.Checked = False
        Me.FlatCheckBox1.Text = "Sin Producción"

        Me.iniciarProduccion = False
        Me.actualizarProduccion = False
        Me.iniciarProduccionPolloProductos = False
        Me.ActualizarEntradaInicialPollito = False

        Me.actualizarProduccionBalanceado = False
        Me.actualizarProduccionProducto = False

        Me.actualizarProduccionDevolucion = False

        ResumenEnvase()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Clicks are ignored while saving is disabled and for the right button; focus then moves to
    ''' cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Or e.Button = MouseButtons.Right Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grilla As DataGrid
            Dim ht As DataGrid.HitTestInfo

            grilla = CType(sender, DataGrid)
            ht = grilla.HitTest(e.X, e.Y)
            ' Column 0 is Lin, so Linea receives the 1-based line number of the clicked row. Any
            ' exception, for example from a click outside the rows, is silently ignored.
            Linea = dgDetalle.Item(ht.Row, 0)
            dgDetalle.Select(ht.Row)
            Call CargarLinea()


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scrolling returns focus to the entry control that matches the current mode, so the grid
    ''' never keeps focus.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sums the subtotal, gross and net quantities over all lines. It then subtracts the tare of
    ''' every container with ControlarPeso = 0: a gross of 120 with 4 containers of weight 2.5 gives
    ''' 110. If the result is not positive, the net total is shown instead.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim CantBruta As Decimal
        Dim CantNeta As Decimal
        Dim c As Decimal
        For i As Integer = 1 To detTransferencias.Rows.Count
            c = detTransferencias.Rows(i - 1).Item("Total")
            Total += c
            c = detTransferencias.Rows(i - 1).Item("CantidadBruta")
            CantBruta += c
            c = detTransferencias.Rows(i - 1).Item("Cantidad")
            CantNeta += c
        Next
        For i As Integer = 0 To dtEnvase.Rows.Count - 1
            If CInt(dtEnvase.Rows(i).Item("ControlarPeso")) = 0 Then
                CantBruta -= (CDec(dtEnvase.Rows(i).Item("Cantidad")) * CDec(dtEnvase.Rows(i).Item("Peso")))
            End If
        Next
        If CantBruta > 0 Then
            TxtMoneda34.TextoSQL(CantBruta)
        Else
            TxtMoneda34.TextoSQL(CantNeta)
        End If
        TxtMoneda6.TextoSQL(Total)

    End Sub

    ''' <summary>
    ''' txtFocus carries a command in its Text. "linea" triggers an add; the text is switched to
    ''' "agregarNuevoDetalle()" first, so a successful add falls through to the next If and clears
    ''' the fields, while "nolimpia" stops before any clearing.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enables the header and entry controls; DeshabilitarPaneles disables the same set.
    ''' </summary>
    Private Sub HabilitarPaneles()
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        Fecha1.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TxtMoneda3.Enabled = True
        dgDetalle.Enabled = True
    End Sub

    Private Sub DeshabilitarPaneles()
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        Fecha1.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TxtMoneda3.Enabled = False
        dgDetalle.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears dtEnvase first, so reloading does not duplicate rows. Each database row passes
    ''' through the container entry controls before being copied, so the values are stored in the
    ''' text form TextoSQL gives them. On error, the rows already added remain, the full exception
    ''' is shown, and the grid style is still applied in Finally.
    ''' </summary>
    Sub CargarEnvase()
        dtEnvase.Rows.Clear()
        Dim dtEnv As DataTable
        dtEnv = SentTransferenciasProduccion.DsRecorrerEnvase(Val(TextBox8.Text))
        Call LimpiarEnvase()
        Try

            Dim i As Integer
            For i = 0 To dtEnv.Rows.Count - 1
                TextBox13.Tag = dtEnv.Rows(i).Item("CODPRODUCTO")
                TextBox19.Tag = dtEnv.Rows(i).Item("CODENVASE")

                TextBox19.Text = dtEnv.Rows(i).Item("NUMENVASE")
                Label39.Text = dtEnv.Rows(i).Item("DESENVASE")
                TxtMoneda26.TextoSQL(CDec(dtEnv.Rows(i).Item("PESO")))
                TxtMoneda28.TextoSQL(CDec(dtEnv.Rows(i).Item("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(dtEnv.Rows(i).Item("SUBTOTAL")))
                TxtMoneda7.Text = dtEnv.Rows(i).Item("LOTE")

                ' A blank row is appended and then filled through the last index, so each field
                ' lands in the row just added.
                dtEnvase.Rows.Add(dtEnvase.NewRow)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Lin") = dtEnv.Rows(i).Item("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("SubTotal") = TxtMoneda30.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Lote") = TxtMoneda7.Text
                ' ControlarPeso and ControlarStock are looked up per container code. They decide
                ' which containers count toward the weight check in agregarDetalle and which count
                ' as tare in MakeTotales.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                AgregarNuevoEnvase()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()
    End Sub

    ''' <summary>
    ''' Replaces dtEnvase with a new, empty table. Lin and CodProducto are Int64 so RowFilter
    ''' compares them as numbers; all other columns are strings and are converted wherever they are
    ''' summed or compared.
    ''' </summary>
    Private Sub MakeTableEnvase()
        dtEnvase = New DataTable("dtEnvase")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim CodProducto As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim CodEnvase As DataColumn = New DataColumn("CodEnvase", GetType(System.String))
        Dim NumEnvase As DataColumn = New DataColumn("NumEnvase", GetType(System.String))
        Dim Envase As DataColumn = New DataColumn("Envase", GetType(System.String))
        Dim Cantidad As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim Peso As DataColumn = New DataColumn("Peso", GetType(System.String))
        Dim SubTotal As DataColumn = New DataColumn("SubTotal", GetType(System.String))
        Dim ControlarPeso As DataColumn = New DataColumn("ControlarPeso", GetType(System.String))
        Dim ControlarStock As DataColumn = New DataColumn("ControlarStock", GetType(System.String))
        Dim Lote As DataColumn = New DataColumn("Lote", GetType(System.String))
        dtEnvase.Columns.Add(Lin)
        dtEnvase.Columns.Add(CodProducto)
        dtEnvase.Columns.Add(CodEnvase)
        dtEnvase.Columns.Add(NumEnvase)
        dtEnvase.Columns.Add(Envase)
        dtEnvase.Columns.Add(Cantidad)
        dtEnvase.Columns.Add(Peso)
        dtEnvase.Columns.Add(SubTotal)
        dtEnvase.Columns.Add(ControlarPeso)
        dtEnvase.Columns.Add(ControlarStock)
        dtEnvase.Columns.Add(Lote)
    End Sub

End Class
End Namespace
