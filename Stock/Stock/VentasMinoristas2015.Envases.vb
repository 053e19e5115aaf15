' Manages the packaging sub-panel of the retail sales form. Each container entered for the product
' being sold becomes a row in dtEnvase, keyed by sale line number (Lin) and product code. The
' current line is Linea when EstadoDetalle is 2 (editing an existing detail line), and otherwise
' detVentas.Rows.Count + 1 (the line about to be added). AgregarEnvase validates the input and
' rejects duplicates, MakeDataSetEnvase writes the row, and then the grid, total and summary label
' are refreshed. Clicking a grid row loads it for editing and sets EstadoDetalle9 to 2 with
' Linea_9 as its view index, so the next add overwrites that row instead of appending.
Imports System.Data.SqlClient
Imports System.Convert
Imports System.Math

Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

#Region "PANTALLA ENVASE" '---------------------------------------|

    ''' <summary>
    ''' Copies the input fields into dtEnvase. In update mode it overwrites row Linea_9 of the
    ''' filtered default view. Otherwise it appends a new row tagged with the current line number.
    ''' Either way the packaging total is recomputed afterwards.
    ''' </summary>
    Private Sub MakeDataSetEnvase()

        If EstadoDetalle9 = 2 Then
            dtEnvase.DefaultView(Linea_9).Row.Item("CodProducto") = TextBox13.Tag
            dtEnvase.DefaultView(Linea_9).Row.Item("CodEnvase") = TextBox19.Tag
            dtEnvase.DefaultView(Linea_9).Row.Item("NumEnvase") = TextBox19.Text
            dtEnvase.DefaultView(Linea_9).Row.Item("Envase") = Label39.Text
            dtEnvase.DefaultView(Linea_9).Row.Item("Cantidad") = TxtMoneda28.Text
            dtEnvase.DefaultView(Linea_9).Row.Item("Peso") = TxtMoneda26.Text
            dtEnvase.DefaultView(Linea_9).Row.Item("SubTotal") = TxtMoneda30.Text
            ' ControlarPeso and ControlarStock are read from the ENVASE table for the chosen
            ' container and stored on each row. ResumenEnvase and the accept handler later test
            ' ControlarPeso = 1.
            dtEnvase.DefaultView(Linea_9).Row.Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.DefaultView(Linea_9).Row.Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.DefaultView(Linea_9).Row.Item("LOTE") = ""
            ' Leaving update mode makes the next entry append a row rather than overwrite the same
            ' view index again.
            Linea_9 = -1
            EstadoDetalle9 = 0
        Else
            dtEnvase.Rows.Add(dtEnvase.NewRow)
            ' Uses the same line rule as the grid filter. For example, with 3 existing detail rows
            ' a new line's containers get Lin 4.
            If EstadoDetalle = 2 Then
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Lin") = Linea
            Else
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Lin") = detVentas.Rows.Count + 1
            End If
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Envase") = Label39.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("LOTE") = ""
        End If

        calcularTotalEnvase()

    End Sub

    ''' <summary>
    ''' Builds a grid style with four visible columns, so Lin, CodProducto and the control flags
    ''' stay hidden. The style applies only when MappingName matches the bound table's name.
    ''' </summary>
    Private Sub MakeDataStyleEnvase()

        Dim ts1 As New DataGridTableStyle

        'Selecciono los estilos
        ts1.MappingName = "dtEnvase"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim TextCol As DataGridTextBoxColumn

        ' definir cada columna en la grilla...
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Envase"
        TextCol.HeaderText = "Envase"
        TextCol.Width = 170
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Peso"
        TextCol.HeaderText = "Peso"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "SubTotal"
        TextCol.HeaderText = "Sub Total"
        TextCol.Width = 100
        TextCol.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextCol)

        ts1.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so edits go through the input fields after CargarLineaEnvase has
        ' filled them.
        dgEnvase.ReadOnly = True
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' Clears the entry fields and resets the container code kept in TextBox19.Tag to 0. It does
    ''' not change EstadoDetalle9.
    ''' </summary>
    Sub AgregarNuevoEnvase()

        TxtMoneda28.ReadOnly = False
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda30.Text = ""
        Label39.Text = ""
        TextBox19.Focus()

    End Sub

    Public Sub AgregarEnvase()

        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda28.Text) Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If

        ' IsNumeric accepts "0" and negative values, so this second check is what stops them.
        If CDec(TxtMoneda28.Text) <= 0 Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If

        Dim a As Integer

        ' The duplicate check is skipped in update mode. A duplicate means the same line, product
        ' and container code, and finding one clears the inputs instead of adding the row.
        If Not EstadoDetalle9 = 2 Then
            For a = 0 To dtEnvase.Rows.Count - 1
                If EstadoDetalle = 2 Then
                    If dtEnvase.Rows(a)("Lin") = Linea And dtEnvase.Rows(a)("CodProducto") = TextBox13.Tag And dtEnvase.Rows(a)("CodEnvase") = TextBox19.Tag Then
                        Mensaje("Este Envase ya ha sido ingresado", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                Else
                    If dtEnvase.Rows(a)("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(a)("CodProducto") = TextBox13.Tag And dtEnvase.Rows(a)("CodEnvase") = TextBox19.Tag Then
                        Mensaje("Este Envase ya ha sido ingresado", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' Order matters: write the row, rebind the filtered grid, clear the inputs, then rebuild
        ' the summary from the updated table.
        MakeDataSetEnvase()
        MostrarDatagridEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub

    ''' <summary>
    ''' Removes view row Linea_9 after the user confirms. With Linea_9 at -1 nothing is deleted and
    ''' only the refresh steps run. Declining just unselects the grid row.
    ''' </summary>
    Private Sub EliminarEnvase()

        If Linea_9 >= 0 Then
            If MsgBox("¿Desea eliminar este Envase?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                Try
                    ' The index refers to the filtered DefaultView, the same numbering as the grid
                    ' row. A failed delete prompts the user to select a line.
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If

        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub

    ''' <summary>
    ''' Loads view row Linea_9 into the inputs and switches to update mode. The container number
    ''' shown is looked up again in ENVASE by code rather than taken from the NumEnvase column.
    ''' </summary>
    Private Sub CargarLineaEnvase()

        TextBox19.Tag = dtEnvase.DefaultView(Linea_9).Item("CodEnvase")
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView(Linea_9).Item("CodEnvase"), EmpCodigo)
        Label39.Text = dtEnvase.DefaultView(Linea_9).Item("Envase")

        ' Values are converted with CDec before being shown, so these columns must hold numeric
        ' text.
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("SubTotal")))
        EstadoDetalle9 = 2
        TextBox19.Focus()

    End Sub

    ''' <summary>
    ''' Opens the packaging panel for the product in TextBox9/TextBox10, fills the grid and total,
    ''' and disables the other panels until accept or cancel re-enables them.
    ''' </summary>
    Private Sub MostrarEnvase()

        AgregarNuevoEnvase()
        ' Tag is set before Text because setting Text fires TextBox13_TextChanged, which filters
        ' the grid by TextBox13.Tag.
        TextBox13.Tag = TextBox9.Tag
        TextBox13.Text = TextBox9.Text
        Label21.Text = TextBox10.Text
        Panel3.Visible = True
        MostrarDatagridEnvase()

        calcularTotalEnvase()
        TextBox19.Focus()
        DeshabilitarPaneles()

    End Sub

    ''' <summary>
    ''' Rebinds the grid to dtEnvase.DefaultView filtered to the current line and product. The
    ''' filter stays on the shared view, so every later index-based access (update, delete, load,
    ''' accept) sees only these rows. With no matches, or if filtering throws, the grid is left
    ''' unbound.
    ''' </summary>
    Private Sub MostrarDatagridEnvase()

        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        MakeDataStyleEnvase()

        Try
            If EstadoDetalle = 2 Then
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox13.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            End If
            If dtEnvase.DefaultView.Count > 0 Then
                dgEnvase.DataSource = dtEnvase.DefaultView
                ' Puts the current cell on the last row, for example row 2 when three rows match.
                Dim tablecel As New DataGridCell(dtEnvase.DefaultView.Count - 1, 0)
                dgEnvase.CurrentCell = tablecel
            Else
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
            End If
        Catch ex As Exception
            dgEnvase.TableStyles.Clear()
            dgEnvase.DataSource = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Totals Cantidad per NumEnvase across all lines and products whose ControlarPeso is 1. It
    ''' works on a copy so this filter and sort don't disturb the view bound to the grid. Example:
    ''' rows A=2, A=3, B=1 yield "A = 5" and "B = 1", separated by two spaces.
    ''' </summary>
    Private Sub ResumenEnvase()
        Dim copiaDtDestino As DataTable
        Dim auxNumEnvase As String

        Dim auxTotal As Decimal

        copiaDtDestino = dtEnvase.Copy
        copiaDtDestino.DefaultView.RowFilter = ""
        copiaDtDestino.DefaultView.RowFilter = "ControlarPeso = 1"
        copiaDtDestino.DefaultView.Sort = "NumEnvase"
        If copiaDtDestino.DefaultView.Count = 0 Then
            Label42.Text = ""
            Exit Sub
        End If

        Dim fila As Integer

        Label42.Text = "Resumen de Envases: "
        For fila = 0 To copiaDtDestino.DefaultView.Count - 1
            ' A new container number closes the previous group. The uninitialized auxNumEnvase
            ' compares equal to "" in VB, so nothing is written on the first row.
            If auxNumEnvase <> copiaDtDestino.DefaultView(fila).Item("NumEnvase") Then
                If auxNumEnvase <> "" Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If
                    Label42.Text = Label42.Text & auxNumEnvase & " = " & auxTotal
                End If
                auxNumEnvase = copiaDtDestino.DefaultView(fila).Item("NumEnvase")
                auxTotal = 0
            End If
            auxTotal = auxTotal + copiaDtDestino.DefaultView(fila).Item("Cantidad")
            ' The last group has no following row to close it, so it is written here on the final
            ' row.
            If fila = copiaDtDestino.DefaultView.Count - 1 Then
                If Not Label42.Text.Equals("") Then
                    Label42.Text = Label42.Text & "  "
                End If
                Label42.Text = Label42.Text & auxNumEnvase & " = " & auxTotal
            End If
        Next

    End Sub

    ''' <summary>
    ''' Scans every table row rather than the view, so the sum doesn't depend on the current
    ''' RowFilter. The result in TxtMoneda29 is the packaging weight the accept handler subtracts
    ''' from gross.
    ''' </summary>
    Private Sub calcularTotalEnvase()

        Dim acumulador As Decimal

        For i As Integer = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If dtEnvase.Rows(i)("Lin") = Linea And dtEnvase.Rows(i)("CodProducto") = TextBox13.Tag Then
                    acumulador = Decimal.Add(acumulador, CDec(dtEnvase.Rows(i).Item("SubTotal")))
                End If
            Else
                If dtEnvase.Rows(i)("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(i)("CodProducto") = TextBox13.Tag Then
                    acumulador = Decimal.Add(acumulador, CDec(dtEnvase.Rows(i).Item("SubTotal")))
                End If
            End If
        Next

        TxtMoneda29.TextoSQL(acumulador)

    End Sub

    ''' <summary>
    ''' Computes net = gross (TxtMoneda33) minus packaging (TxtMoneda29) and checks the average
    ''' weight per weight-controlled container against the product's range. It then closes the panel
    ''' and adds the detail line when a positive price exists. A non-empty TextBox1 blocks this, as
    ''' it does the other packaging buttons.
    ''' </summary>
    Private Sub cmdAceptarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarEnvase.Click

        If TextBox1.Text <> "" Then Exit Sub

        Try
            Dim bruto, envase, Neto, pesomin, pesomax, totPeso, peso As Decimal

            bruto = TxtMoneda33.Text
            envase = TxtMoneda29.Text
            Neto = bruto - envase

            pesomin = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            pesomax = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

            ' Counts container units, not rows. For example, rows with quantities 2 and 3 give 5.
            For i As Integer = 0 To dtEnvase.DefaultView.Count - 1
                If CInt(dtEnvase.DefaultView(i)("ControlarPeso")) = 1 Then
                    totPeso = totPeso + CDec(dtEnvase.DefaultView(i)("Cantidad"))
                End If
            Next

            TxtMoneda3.TextoSQL(Neto)
            TxtMoneda35.TextoSQL(pesomin)
            ' When the product has a minimum weight but no weight-controlled containers, the
            ' divisor becomes 1 and the whole net is checked as one unit.
            If pesomin > 0 Then
                If totPeso = 0 Then
                    totPeso = 1
                End If
            End If
            ' The divisor is stored before TxtMoneda3_Validated runs. If that leaves TxtMoneda3
            ' empty, the panel is cancelled.
            TxtMoneda35.Tag = totPeso
            TxtMoneda3_Validated(sender, e)

            If TxtMoneda3.Text.Equals("") Then
                cmdCancelarEnvase_Click(Nothing, Nothing)
                Return
            End If

            If totPeso = 0 Then
                peso = 0
            Else
                peso = CDec(TxtMoneda3.Text) / totPeso
            End If

            ' Example: net 50 over 5 units gives 10, which passes a range of 8 to 12. A maximum of
            ' 0 means no upper bound.
            If pesomin > 0 Or pesomax > 0 Then
                If Not (peso >= pesomin And (pesomax = 0 Or peso <= pesomax)) Then
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                    TextBox19.Focus()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
        End Try

        ' Reached when the check passes and also after any exception in the block above.
        Panel3.Visible = False
        HabilitarPaneles()

        ' With MODIFICAPRECIO at 0, a missing or non-positive price is reported and focus returns
        ' to the product. Otherwise focus goes to the price box. agregarDetalle runs only with a
        ' positive price.
        If MODIFICAPRECIO = 0 Then
            If Not IsNumeric(TxtMoneda4.Text) Then
                Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
            Else
                If Not CDec(TxtMoneda4.Text) > 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        Else
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.Focus()
            Else
                If Not CDec(TxtMoneda4.Text) > 0 Then
                    TxtMoneda4.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes the panel. For a new line (EstadoDetalle 0), it discards the packaging rows of the
    ''' pending line and product; rows belonging to an existing line are kept.
    ''' </summary>
    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click

        Panel3.Visible = False
        HabilitarPaneles()

        If EstadoDetalle = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            For i As Integer = 0 To dtEnvase.DefaultView.Count - 1
                ' Always deletes index 0 because each deletion shifts the remaining view rows
                ' down. The loop count is fixed at the starting count.
                dtEnvase.DefaultView.Delete(0)
            Next
            ResumenEnvase()

        End If

        limpiarDetalle()
        TextBox9.Focus()

    End Sub

#End Region

    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click

        If TextBox1.Text <> "" Then Exit Sub
        AgregarEnvase()

    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click

        If TextBox1.Text <> "" Then Exit Sub
        EliminarEnvase()

    End Sub

    ''' <summary>
    ''' Keeps the grid in step with the product whose packaging is being entered.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        MostrarDatagridEnvase()

    End Sub

    ''' <summary>
    ''' Records the clicked row as Linea_9 and loads it for editing. Exceptions from reading the
    ''' cell or loading the row are ignored.
    ''' </summary>
    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp

        Try
            Try
                Linea_9 = dgEnvase.CurrentCell.RowNumber
                dgEnvase.Select(Linea_9)

                CargarLineaEnvase()
            Catch ex As Exception
            End Try
        Finally
        End Try

    End Sub

End Class
End Namespace
