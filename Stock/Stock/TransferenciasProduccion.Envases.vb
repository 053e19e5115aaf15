' Manages the packaging (envase) rows attached to a transfer detail line while that line is being
' entered or edited. A side panel collects envase, quantity, weight, subtotal and lot. These rows
' live in the shared dtEnvase table, keyed by Lin and CodProducto. Lin is Linea when an existing
' detail is being edited (EstadoDetalle = 2); otherwise it is detTransferencias.Rows.Count + 1,
' the number the pending line will get. AgregarEnvase validates the input, MakeDataSetEnvase
' writes the row, and the grid, total and summary are then refreshed. Accepting the panel
' subtracts the envase total and checks the average weight before agregarDetalle; CodigoBarra
' feeds scanned 12-character codes into the same flow.
Imports JalreNix.BD
Imports Stock.Funcion
Imports Funcion
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports Stock.Principal
Imports Stock.Fecha
Imports Stock.TxtMoneda
Imports Stock.TxtConta
Imports Stock.WinPopup
Imports Stock.SentAuditoria
Imports Stock.sentLimiteCredito
Imports Stock.SentRangoComprobanteDetalle

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    '
    'MakeDataSetEnvase
    '
    Private Sub MakeDataSetEnvase()

        ' EstadoDetalle9 = 2 is set by CargarLineaEnvase, and Linea_9 is a grid index into the
        ' filtered DefaultView, so the edit updates the view's row rather than Rows(Linea_9).
        If EstadoDetalle9 = 2 Then

            Dim filaEnvase As DataRow = dtEnvase.DefaultView.Item(Linea_9).Row
            filaEnvase.Item("CodProducto") = TextBox13.Tag
            filaEnvase.Item("CodEnvase") = TextBox19.Tag
            filaEnvase.Item("NumEnvase") = TextBox19.Text
            filaEnvase.Item("Envase") = Label39.Text
            filaEnvase.Item("Cantidad") = TxtMoneda28.Text
            filaEnvase.Item("Peso") = TxtMoneda26.Text
            filaEnvase.Item("SubTotal") = TxtMoneda30.Text
            filaEnvase.Item("Lote") = TxtMoneda7.Text
            ' Both flags are fetched from the ENVASE table for the chosen envase code;
            ' ControlarPeso = 1 decides which rows count in ResumenEnvase and in the average
            ' weight computed on accept.
            filaEnvase.Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            filaEnvase.Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)

            ' Clearing the edit state makes the next call append instead of overwriting.
            Linea_9 = 0
            EstadoDetalle9 = 0
        Else

            ' The new row is always the last one, so each field below is written through
            ' Rows.Count - 1.
            dtEnvase.Rows.Add(dtEnvase.NewRow)

            ' Example: with 3 detail rows already in detTransferencias, envases for a new line get
            ' Lin 4; when editing detail line Linea they reuse that number.
            If EstadoDetalle = 2 Then
                dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("Lin") = Linea
            Else
                dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("Lin") = detTransferencias.Rows.Count + 1
            End If

            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("CodProducto") = TextBox13.Tag
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("NumEnvase") = TextBox19.Text
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("Envase") = Label39.Text
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("Peso") = TxtMoneda26.Text
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("Lote") = TxtMoneda7.Text
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows.Item(dtEnvase.Rows.Count - 1).Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)

        End If

        ' The total is recomputed after both the update and the append paths.
        calcularTotalEnvase()
    End Sub

    '
    'MakeDataStyleEnvase
    '
    Private Sub MakeDataStyleEnvase()

        ' MappingName must match the table name for the style to apply; only Envase, Cantidad,
        ' Peso, SubTotal and Lote get columns, so keys, codes and flags stay hidden.
        Dim DGTableStyle As New DataGridTableStyle()
        'Establecemos del DataGrid que datatable mapea
        DGTableStyle.MappingName = "dtEnvase"
        DGTableStyle.AlternatingBackColor = Color.LightGray
        DGTableStyle.AllowSorting = False
        'Creamos cada columna del GRID con su ancho y cabecera
        Dim ColumnaTextoEnvase As New DataGridTextBoxColumn()
        ColumnaTextoEnvase.MappingName = "Envase"
        ColumnaTextoEnvase.HeaderText = "Envase"
        ColumnaTextoEnvase.Width = 170
        DGTableStyle.GridColumnStyles.Add(ColumnaTextoEnvase)
        'Añadimos la segunda columna

        ColumnaTextoEnvase = New DataGridTextBoxColumn()
        ColumnaTextoEnvase.MappingName = "Cantidad"
        ColumnaTextoEnvase.HeaderText = "Cantidad"
        ColumnaTextoEnvase.Width = 100
        ColumnaTextoEnvase.Alignment = HorizontalAlignment.Right
        DGTableStyle.GridColumnStyles.Add(ColumnaTextoEnvase)

        ColumnaTextoEnvase = New DataGridTextBoxColumn()
        ColumnaTextoEnvase.MappingName = "Peso"
        ColumnaTextoEnvase.HeaderText = "Peso"
        ColumnaTextoEnvase.Width = 100
        ColumnaTextoEnvase.Alignment = HorizontalAlignment.Right
        DGTableStyle.GridColumnStyles.Add(ColumnaTextoEnvase)

        ColumnaTextoEnvase = New DataGridTextBoxColumn()
        ColumnaTextoEnvase.MappingName = "SubTotal"
        ColumnaTextoEnvase.HeaderText = "Sub Total"
        ColumnaTextoEnvase.Width = 100
        ColumnaTextoEnvase.Alignment = HorizontalAlignment.Right
        DGTableStyle.GridColumnStyles.Add(ColumnaTextoEnvase)

        ColumnaTextoEnvase = New DataGridTextBoxColumn()
        ColumnaTextoEnvase.MappingName = "Lote"
        ColumnaTextoEnvase.HeaderText = "Lote"
        ColumnaTextoEnvase.Width = 100
        ColumnaTextoEnvase.Alignment = HorizontalAlignment.Right
        DGTableStyle.GridColumnStyles.Add(ColumnaTextoEnvase)

        DGTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; editing happens by clicking a row (dgEnvase_MouseUp) and changing
        ' the panel controls.
        dgEnvase.ReadOnly = True
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(DGTableStyle)
    End Sub
    '
    'AgregarNuevoEnvase
    '
    Public Sub AgregarNuevoEnvase()

        ' Tag 0 clears the selected envase code; EstadoDetalle9 is left untouched, so an edit in
        ' progress survives this reset.
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda7.Text = ""
        Label39.Text = ""
        TextBox19.Focus()

    End Sub
    '
    'AgregarEnvase
    '
    Public Sub AgregarEnvase()


        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If

        ' IsNumeric is checked first so the CDec below cannot throw on text.
        If Not IsNumeric(TxtMoneda28.Text) Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda28.Text) <= 0 Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If
        ' The duplicate check runs only for new rows, so an edited row can keep its own key. A
        ' duplicate is the same Lin, product, envase code and lot, searched over all rows of
        ' dtEnvase, not just the filtered view.
        If Not EstadoDetalle9 = 2 Then
            For i = 0 To dtEnvase.Rows.Count - 1

                If EstadoDetalle = 2 Then

                    If dtEnvase.Rows.Item(i).Item("Lin") = Linea And _
                    dtEnvase.Rows.Item(i).Item("CodProducto") = TextBox13.Tag And _
                    dtEnvase.Rows.Item(i).Item("CodEnvase") = TextBox19.Tag And _
                    dtEnvase.Rows.Item(i).Item("LOTE") = TxtMoneda7.Text Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        ' On a duplicate the entry controls are cleared and nothing is added.
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                Else
                    If dtEnvase.Rows.Item(i).Item("Lin") = detTransferencias.Rows.Count + 1 And _
                dtEnvase.Rows.Item(i).Item("CodProducto") = TextBox13.Tag And _
                dtEnvase.Rows.Item(i).Item("CodEnvase") = TextBox19.Tag And _
                dtEnvase.Rows.Item(i).Item("LOTE") = TxtMoneda7.Text Then
                        Mensaje("Este Lote ya ha sido ingresado para este Envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                End If
            Next

        End If

        ' Order matters: write the row, rebind the grid with the current filter, clear the inputs,
        ' then rebuild the summary from the updated table.
        MakeDataSetEnvase()
        MostrarDatagridEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub
    '
    'EliminarEnvase
    '
    Private Sub EliminarEnvase()

        ' Linea_9 comes from the last grid click and indexes the filtered view.
        If Linea_9 >= 0 Then

            If MsgBox("¿Desea eliminar este Envase?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Transferencia") = MsgBoxResult.Yes Then

                Try
                    ' A view index out of range or with no row throws, and this is reported as no
                    ' line being selected.
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If
        ' The refresh steps run whether or not a row was removed.
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub
    '
    'CargarLineaEnvase
    '
    Private Sub CargarLineaEnvase()
        'Carga la informacion en los controles para editar un envase
        TextBox19.Tag = dtEnvase.DefaultView.Item(Linea_9).Item("CodEnvase")
        ' The displayed envase number is re-read from the ENVASE table by code instead of taken
        ' from the stored NumEnvase column.
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView.Item(Linea_9).Item("CodEnvase"), EmpCodigo)
        Label39.Text = dtEnvase.DefaultView.Item(Linea_9).Item("Envase")
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView.Item(Linea_9).Item("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView.Item(Linea_9).Item("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView.Item(Linea_9).Item("SubTotal")))
        TxtMoneda7.Text = dtEnvase.DefaultView.Item(Linea_9).Item("Lote")
        ' Switches AgregarEnvase into update mode for this row and skips its duplicate check.
        EstadoDetalle9 = 2
        TextBox19.Focus()
    End Sub
    '
    'MostrarEnvase
    '
    Private Sub MostrarEnvase()

        AgregarNuevoEnvase()
        ' Copying TextBox6 into TextBox13 fires TextBox13_TextChanged, so the grid is refiltered
        ' to this product before the explicit refresh below.
        TextBox13.Tag = TextBox6.Tag
        TextBox13.Text = TextBox6.Text
        Label21.Text = TextBox7.Text
        Panel3.Visible = True

        MostrarDatagridEnvase()
        calcularTotalEnvase()
        TextBox19.Focus()
        ' The rest of the form stays disabled while the panel is open; both accept and cancel
        ' re-enable it.
        DeshabilitarPaneles()

    End Sub
    '
    'MostrarDatagridEnvase
    '
    Private Sub MostrarDatagridEnvase()

        ' Data source and style are dropped first so the grid rebinds cleanly to the new filter.
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        MakeDataStyleEnvase()

        Try
            If EstadoDetalle = 2 Then
                ' The filter stays set on dtEnvase.DefaultView after this method returns;
                ' cmdAceptarEnvase and EliminarEnvase rely on the view showing only the current
                ' line's envases.
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox13.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            End If

            ' When rows remain, the last one becomes current, so the newest envase is in view; an
            ' empty view or a filter that fails to parse leaves the grid unbound.
            If dtEnvase.DefaultView.Count > 0 Then
                dgEnvase.DataSource = dtEnvase.DefaultView
                Dim row As Integer = dtEnvase.DefaultView.Count - 1
                Dim col As Integer = 0
                Dim nextView As New DataGridCell(row, col)
                dgEnvase.CurrentCell = nextView
            Else
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
            End If
        Catch ex As Exception
            dgEnvase.TableStyles.Clear()
            dgEnvase.DataSource = Nothing
        End Try
    End Sub
    '
    'ResumenEnvase
    '
    Private Sub ResumenEnvase()
        ' A copy is used so the shared DefaultView filter on dtEnvase is not disturbed; the
        ' summary covers weight-controlled envases of every line and product.
        Dim dt As DataTable = dtEnvase.Copy
        Dim nume As String
        Dim cant As Decimal
        dt.DefaultView.RowFilter = ""
        dt.DefaultView.RowFilter = "ControlarPeso = 1"
        ' Sorting by NumEnvase makes equal numbers adjacent, so a single pass can total each group
        ' when the number changes.
        dt.DefaultView.Sort = "NumEnvase"

        If dt.DefaultView.Count = 0 Then
            Label42.Text = ""
        Else
            Label42.Text = "Resumen de Envases: " & vbNewLine
            For i = 0 To dt.DefaultView.Count - 1
                ' Example: rows (5, qty 2), (5, qty 3), (7, qty 1) give "5 = 5  7 = 1" after the
                ' heading. On the first row nume is Nothing, which VB compares equal to "", so no
                ' empty group is emitted.
                If Not nume = dt.DefaultView.Item(i).Item("NumEnvase") Then
                    If Not nume = "" Then
                        If Not Label42.Text.Equals("") Then
                            Label42.Text = Label42.Text & "  "
                        End If
                        Label42.Text = Label42.Text & nume & " = " & cant
                    End If
                    nume = dt.DefaultView.Item(i).Item("NumEnvase")
                    cant = 0
                End If

                cant = cant + dt.DefaultView.Item(i).Item("Cantidad")

                ' The last row flushes the group still pending, because no later number change
                ' would write it.
                If i = dt.DefaultView.Count - 1 Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If

                    Label42.Text = Label42.Text & nume & " = " & cant
                End If

            Next
        End If
    End Sub
    '
    'calcularTotalEnvase
    '
    Private Sub calcularTotalEnvase()

        ' Scans all rows, not the view, and sums SubTotal for the current Lin and product. For
        ' example, subtotals 1.5 and 0.5 give 2.0 in TxtMoneda29, which cmdAceptarEnvase
        ' subtracts.
        Dim total As Decimal
        For i = 0 To dtEnvase.Rows.Count - 1

            If EstadoDetalle = 2 Then
                If dtEnvase.Rows.Item(i).Item("Lin") = Linea And _
                dtEnvase.Rows.Item(i).Item("CodProducto") = TextBox13.Tag Then
                    total = total + CDec(dtEnvase.Rows.Item(i).Item("SubTotal"))
                End If
            Else
                If dtEnvase.Rows.Item(i).Item("Lin") = detTransferencias.Rows.Count + 1 And _
                dtEnvase.Rows.Item(i).Item("CodProducto") = TextBox13.Tag Then
                    total = total + CDec(dtEnvase.Rows.Item(i).Item("SubTotal"))
                End If
            End If
        Next

        TxtMoneda29.TextoSQL(total)

    End Sub

    Private Sub cmdAceptarEnvase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarEnvase.Click

        ' A non-empty TextBox8 blocks this button, as it does the add and delete envase buttons.
        If Not TextBox8.Text.Equals("") Then Exit Sub

        ' A 12-character code (the scanned form that CodigoBarra parses) is checked only when the
        ' product is marked PESABLE = 1. Otherwise agregarDetalle is skipped, but the panel still
        ' closes.
        If (Not TextBox6.Text.Length = 12) Or (TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
            Try
                ' These implicit conversions throw on non-numeric text; any exception in this
                ' block skips the remaining checks and continues to agregarDetalle.
                Dim precioTotal As Decimal = TxtMoneda33.Text
                Dim envases As Decimal = TxtMoneda29.Text
                Dim precio As Decimal = precioTotal - envases
                Dim pmin As Decimal = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                Dim pmax As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                Dim countEnvase As Decimal
                Dim cant As Decimal

                'sumo todos los envases que controlan peso
                For i = 0 To dtEnvase.DefaultView.Count - 1
                    If CInt(dtEnvase.DefaultView.Item(i).Item("ControlarPeso")) = 1 Then
                        countEnvase = countEnvase + CDec(dtEnvase.DefaultView.Item(i).Item("Cantidad"))
                    End If
                Next

                TxtMoneda3.TextoSQL(precio)
                TxtMoneda35.TextoSQL(pmin)
                ' When a minimum weight is set and no weight-controlled envase exists, the divisor
                ' becomes 1, so the whole net value is checked.
                If pmin > 0 Then
                    If countEnvase = 0 Then
                        countEnvase = 1
                    End If
                End If
                ' The count is stored in the Tag before TxtMoneda3_Validated runs, and TxtMoneda33
                ' is then set back to the value read at the start.
                TxtMoneda35.Tag = countEnvase
                TxtMoneda3_Validated(sender, e)
                TxtMoneda33.Text = precioTotal
                ' A blank TxtMoneda3 after validation takes the cancel path, which discards a new
                ' line's envases.
                If TxtMoneda3.Text.Equals("") Then
                    cmdCancelarEnvase_Click(Nothing, Nothing)
                    Exit Sub
                End If

                If countEnvase = 0 Then
                    cant = 0
                Else
                    ' Example: gross 52, envase total 2, net 50, countEnvase 4 gives an average of
                    ' 12.5, which passes pmin 10 and pmax 15. A pmax of 0 means there is no upper
                    ' limit.
                    cant = CDec(TxtMoneda3.Text) / countEnvase
                End If

                If pmin > 0 Or pmax > 0 Then
                    If Not (cant >= pmin And (pmax = 0 Or cant <= pmax)) Then
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Transferencia")
                        TextBox19.Focus()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception

            End Try
            agregarDetalle()
        End If
        Panel3.Visible = False
        HabilitarPaneles()
        ' TxtMoneda8 is forced to 0 when it is non-numeric or not positive, matching the barcode
        ' path.
        If Not IsNumeric(TxtMoneda8.Text) Then
            TxtMoneda8.TextoSQL(0)
        ElseIf Not CDec(TxtMoneda8.Text) > 0 Then
            TxtMoneda8.TextoSQL(0)
        End If
        ' After a scanned code, focus goes to the weight field; otherwise it returns to the code
        ' field.
        If TextBox6.Text.Length = 12 Then
            TxtMoneda3.Focus()
        Else
            TextBox6.Focus()
        End If


    End Sub
    '
    'cmdCancelarEnvase_Click
    '
    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click

        Panel3.Visible = False
        HabilitarPaneles()
        ' Only a new line (EstadoDetalle = 0) loses its envases on cancel; an edited line keeps
        ' them.
        If EstadoDetalle = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            For i = 0 To dtEnvase.DefaultView.Count - 1
                ' Each delete shrinks the view, so index 0 is removed repeatedly; the loop count
                ' is fixed when the loop starts.
                dtEnvase.DefaultView.Delete(0)
            Next
            ResumenEnvase()
        End If

        LimpiarDetalle()
        TextBox6.Focus()
    End Sub

    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click

        ' As with cmdAceptarEnvase, a non-empty TextBox8 blocks adding or deleting envases.
        If TextBox8.Text = "" Then
            AgregarEnvase()
        End If

    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click

        If TextBox8.Text = "" Then
            EliminarEnvase()
        End If

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Keeps the grid filter in step with the product shown in the panel.
        MostrarDatagridEnvase()
    End Sub

    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp

        Try
            ' CurrentCell.RowNumber is an index into the filtered view, which is what
            ' CargarLineaEnvase and EliminarEnvase index with; errors such as clicking an empty
            ' grid are ignored.
            Linea_9 = dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)
            CargarLineaEnvase()
        Catch ex As Exception
        Finally

        End Try

    End Sub
    '
    'INICIO DEL FUNCION DE CODIGOS DE BARRA
    '
    Private Sub CodigoBarra()

        Dim codiOriginal As String
        Dim cod As String = TextBox6.Text

        ' Layout used here: character 0 is ignored, 1–6 give the original product code, 7–9 the
        ' whole kilos and 10–11 two decimals. Example: "212345601234" gives code "123456", entero
        ' "012" and decimales "340", so kilos is 12.34.
        codiOriginal = cod.Substring(1, 6)

        Dim entero, decimales As String
        entero = cod.Substring(7, 3)
        decimales = cod.Substring(10, 2) + "0"

        Dim kilos As Decimal
        kilos = entero + "," + decimales

        ' The scanned code is replaced by the product's CODIGOBARRA and validated as if typed; an
        ' empty result means no match, and the entry is cleared.
        TextBox6.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", codiOriginal, EmpCodigo)
        TextBox6_Validated(Nothing, Nothing)

        If TextBox6.Text.Equals("") Then
            LimpiarDetalle()
            TextBox6.Focus()
            Exit Sub
        End If

        ' Codes beginning with "A" go through the envase panel, with the scanned weight as the
        ' gross value in TxtMoneda33.
        If TextBox6.Text.Substring(0, 1).Equals("A") Then
            TxtMoneda33.TextoSQL(kilos)
            MostrarEnvase()
            Exit Sub
        End If

        ' The filter is set here because the panel is skipped, so later steps see this product's
        ' envases for the target line.
        If EstadoDetalle = 2 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox6.Tag
        Else
            dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox6.Tag
        End If

        TxtMoneda33.TextoSQL(0)
        TxtMoneda3.TextoSQL(kilos)
        TxtMoneda3_Validated(Nothing, Nothing)

        If TxtMoneda3.Text.Equals("") Then
            LimpiarDetalle()
            TextBox6.Focus()
            Exit Sub
        End If

        Try

            Dim pmin As Decimal = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
            Dim pmax As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
            Dim peso As Decimal = TxtMoneda3.Text

            ' Unlike the panel path, the single scanned weight is checked directly against the
            ' minimum and maximum, with no division by envase count; a failed lookup skips the
            ' check.
            If pmin > 0 Or pmax > 0 Then
                If Not (peso >= pmin And (pmax = 0 Or peso <= pmax)) Then
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Transferencia")
                    LimpiarDetalle()
                    TextBox6.Focus()
                    Exit Sub
                End If
            End If

        Catch ex As Exception

        End Try


        If Not IsNumeric(TxtMoneda8.Text) Then
            TxtMoneda8.TextoSQL(0)
        ElseIf Not CDec(TxtMoneda8.Text) > 0 Then
            TxtMoneda8.TextoSQL(0)
        End If

        agregarDetalle()
        TextBox6.Focus()

    End Sub
    '
    'FIN DEL FUNCION DE CODIGO DE BARRA
    '

#End Region

End Class
End Namespace
