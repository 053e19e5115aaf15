' Checks a transfer voucher for the exchange against the TRANFERENCIA table, and runs the panel
' (Panel3) where purchase-order detail lines are typed, held in the detOrdenCompra DataTable and
' shown in dgOrdenCompra. A line is typed through TextBox14, TextBox15, TxtMoneda7, TextBox17 and
' TextBox16, moving on with Enter, and AgregarOrdenCompra writes it either as a new row or over
' the row being edited. The handlers share edit state in Linea_3 (the 1-based number of the
' selected line, 0 for none) and EstadoDetalle3 (2 while a loaded line is being edited). Clicking
' the grid sets both, and saving or deleting resets them. The detail is changed only while
' cmdGrabar is enabled.
Namespace Stock
Partial Public Class Canjes

    Inherits System.Windows.Forms.Form

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' The flag bandera set to "1" lets a call from TextBox12_Validated through. This method
        ' never resets it.
        If TextBox10.Text <> "" Or (bandera = "1") Then
            If Principal.funcion.ExecuteScalar("SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE NUMTRANSFERENCIA = '" & Replace(TextBox10.Text, "'", "''") & "' AND CODCOMPROBANTE = 95 " & _
                            "/*AND ESTADOCANJE = 0 AND CODPROVEEDOR = " & TextBox11.Tag & " */") = "" Then
                Principal.Mensaje("Comprobante no exite", WinPopup1)
                TextBox10.Focus()
            Else
                ' An ESTADOCANJE of 1 rejects the transfer. The number is cleared, so the
                ' empty-text check below ends the handler.
                If Principal.funcion.ExecuteScalar("SELECT ESTADOCANJE FROM TRANFERENCIA WHERE NUMTRANSFERENCIA = '" & Replace(TextBox10.Text, "'", "''") & _
                                "' AND CODCOMPROBANTE = 95 ") = 1 Then
                    Principal.Mensaje("Esta transferencia ya fue cancelada", WinPopup1)
                    TextBox10.Text = ""
                    TextBox10.Focus()
                ElseIf Principal.funcion.ExecuteScalar("SELECT CODPROVEEDOR FROM TRANFERENCIA WHERE NUMTRANSFERENCIA = '" & Replace(TextBox10.Text, "'", "''") & "' AND CODCOMPROBANTE = 95 ") <> TextBox11.Tag Then
                    Principal.Mensaje("Esta transferencia no pertenece al Proveedor Seleccionado", WinPopup1)
                    TextBox10.Text = ""
                    TextBox10.Focus()
                End If

                ' Either rejection leaves the number empty. The linked levante field is then
                ' cleared too, and no key is stored.
                If TextBox10.Text = "" Then
                    TextBox12.Text = ""
                    Exit Sub
                End If
                ' This runs after both checks, only when no rejection above has cleared
                ' the number.
                TextBox10.Tag = Principal.funcion.ExecuteScalar("SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE NUMTRANSFERENCIA = '" & Replace(TextBox10.Text, "'", "''") & _
                    "' AND CODCOMPROBANTE = 95 /*AND CODPROVEEDOR = " & TextBox11.Tag & "*/ ")
                ' Looks up the levante by the key just stored rather than by number, so it reads
                ' from the same row the Tag points to.
                TextBox12.Text = Principal.funcion.ExecuteScalar("SELECT NROLEVANTE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & TextBox10.Tag & " ")

            End If
        Else
            ' An empty number, without the flag, also clears the levante field.
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Works the other way round: it runs only while the transfer number is empty and finds the
    ''' transfer from its levante number. This query filters on ESTADOCANJE = 0 and the provider
    ''' directly, so one message covers every failure.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox10.Text = "" Then
            If Principal.funcion.ExecuteScalar("SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE NROLEVANTE = '" & Replace(TextBox12.Text, "'", "''") & "' AND CODCOMPROBANTE = 95 AND ESTADOCANJE = 0 AND CODPROVEEDOR = " & TextBox11.Tag & " ") = "" Then
                Principal.Mensaje("Comprobante no exite o no pertenece a este Proveedor", WinPopup1)
                TextBox10.Focus()
            Else
                ' Fills in the transfer number and then calls TextBox10_Validated directly with
                ' Nothing arguments. That call checks state and provider again and loads the Tag
                ' and the levante field.
                TextBox10.Text = Principal.funcion.ExecuteScalar("SELECT NUMTRANSFERENCIA FROM TRANFERENCIA WHERE NROLEVANTE = '" & Replace(TextBox12.Text, "'", "''") & "' AND CODCOMPROBANTE = 95 AND CODPROVEEDOR = " & TextBox11.Tag & " ")
                bandera = "1"
                TextBox10_Validated(Nothing, Nothing)
            End If

        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the entry panel with fresh fields for a new line.
    ''' </summary>
    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click

        Panel3.Visible = True
        AgregarNuevaOrden()

    End Sub

    ''' <summary>
    ''' Resets the entry fields and prefills the voucher type with "NC" before giving it focus.
    ''' Label27 holds the type description and Label31 the balance from the purchase search.
    ''' TextBox14.Tag is not cleared here; it keeps its old value until the type is validated or
    ''' picked again.
    ''' </summary>
    Public Sub AgregarNuevaOrden()
        TextBox14.Text = ""
        TextBox15.Text = ""
        TxtMoneda7.Text = ""
        Label27.Text = ""
        TextBox14.Text = "NC"
        TextBox14.Focus()
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox17.Tag = ""
        Label31.Text = ""
    End Sub

  
    ''' <summary>
    ''' Either arrow key moves to the number field.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Any character not found in StringCadena is set to 0 and swallowed below. Enter (13) on
        ' an empty type jumps to the accept button, and otherwise it moves on to the number.
        Dim TeclaPresionada As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(TeclaPresionada)) = 0 Then
            TeclaPresionada = 0

        Else
            If TeclaPresionada = 13 Then
                If TextBox14.Text = "" Then
                    cmdAceptarOrden.Focus()
                Else
                    TextBox15.Focus()
                End If
            End If
            ' The '*' key (42) opens a search over TIPOCOMPROBANTE. A key of 0 means nothing was
            ' chosen, so the field is cleared. Setting e.Handled keeps the '*' out of the text.
            If TeclaPresionada = 42 Then
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox14.Tag = 0
                    TextBox14.Text = ""
                Else
                    TextBox14.Tag = MdBuscador.Campo_clave_tablas
                    TextBox14.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If TeclaPresionada = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim etiqueta As New Label
        ' Delegates the check to validacion_codigo_tabla_dependiente, passing the button, the
        ' field, the description label, the table columns and the company. Whatever message it
        ' returns is shown in the popup.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdAceptarOrden, TextBox14, Label27, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo), WinPopup1)

    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TxtMoneda7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Refuses every key until a voucher type is entered, then applies the same StringCadena
    ''' filter. Enter moves on to the amount.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim TeclaPresionada As Short = Asc(e.KeyChar)
        If TextBox14.Text = "" Then
            Principal.Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox14.Focus()
            e.Handled = True
        Else
            If InStr(StringCadena, Chr(TeclaPresionada)) = 0 Then
                TeclaPresionada = 0

            Else
                If TeclaPresionada = 13 Then
                    TxtMoneda7.Focus()
                End If

            End If
            If TeclaPresionada = 0 Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Needs a type and a number. It then writes the row, rebuilds the grid style, rebinds the grid
    ''' and moves the cursor to the last line. After that the entry fields are reset for the next
    ''' line.
    ''' </summary>
    Public Sub AgregarOrdenCompra()
        Dim pos As Integer


        If TextBox14.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox14.Focus()
        ElseIf TextBox15.Text = "" Then
            Principal.Mensaje("Ingrese un numero de Comprobante", WinPopup1)
            TextBox15.Focus()
        Else
            Call MakeDataSetOrdenCompra()
            Call MakeDataStyleOrdenCompra()
            dgOrdenCompra.DataSource = detOrdenCompra
            If detOrdenCompra.Rows.Count > 0 Then
                ' For example, with three rows the current cell becomes (2, 0), the last line.
                pos = detOrdenCompra.Rows.Count - 1
                Dim pos1 As New DataGridCell(pos, 0)
                dgOrdenCompra.CurrentCell = pos1
            Else
                dgOrdenCompra.TableStyles.Clear()
                dgOrdenCompra.DataSource = Nothing
            End If
            AgregarNuevaOrden()
        End If
    End Sub
    ''' <summary>
    ''' EstadoDetalle3 = 2 means a line loaded by CargarLineaOrdenCompra is overwritten at index
    ''' Linea_3 - 1, and both state values go back to 0. Any other value appends a row.
    ''' </summary>
    Private Sub MakeDataSetOrdenCompra()
        Dim A As Integer
        Dim rowCurrency As DataRow
        If EstadoDetalle3 = 2 Then
            detOrdenCompra.Rows(Linea_3 - 1)("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(Linea_3 - 1)("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(Linea_3 - 1)("Numero") = TextBox15.Text
            detOrdenCompra.Rows(Linea_3 - 1)("Monto") = TxtMoneda7.Text
            detOrdenCompra.Rows(Linea_3 - 1)("Observacion") = TextBox16.Text
            detOrdenCompra.Rows(Linea_3 - 1)("codcompra") = TextBox17.Tag
            detOrdenCompra.Rows(Linea_3 - 1)("numcompra") = TextBox17.Text
            Linea_3 = 0
            EstadoDetalle3 = 0
        Else
            ' Lin is set to the row count plus one, so with 2 rows the new row gets Lin 3 at index
            ' 2. Lin must stay equal to position + 1 because the grid click uses it as the row
            ' index.
            A = detOrdenCompra.Rows.Count + 1
            rowCurrency = detOrdenCompra.NewRow
            rowCurrency.Item("Lin") = A
            detOrdenCompra.Rows.Add(rowCurrency)
            detOrdenCompra.Rows(A - 1)("CodComprobante") = TextBox14.Tag
            detOrdenCompra.Rows(A - 1)("Comprobante") = TextBox14.Text
            detOrdenCompra.Rows(A - 1)("Numero") = TextBox15.Text
            detOrdenCompra.Rows(A - 1)("Monto") = TxtMoneda7.Text
            detOrdenCompra.Rows(A - 1)("Observacion") = TextBox16.Text
            detOrdenCompra.Rows(A - 1)("codcompra") = TextBox17.Tag
            detOrdenCompra.Rows(A - 1)("numcompra") = TextBox17.Text
        End If
    End Sub
    ''' <summary>
    ''' The style's MappingName must match the DataTable's TableName for the DataGrid to use it.
    ''' Width 0 hides Lin and codcompra, but Lin stays column 0, which the MouseUp handler reads.
    ''' The grid is read-only, so every edit goes through the panel fields.
    ''' </summary>
    Private Sub MakeDataStyleOrdenCompra()
        Dim estilo As DataGridTableStyle
        Dim columnas As DataGridTextBoxColumn
        estilo = New DataGridTableStyle
        estilo.MappingName = "detOrdenCompra"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "Lin"
        columnas.HeaderText = "N°"
        columnas.Width = 0
        estilo.GridColumnStyles.Add(columnas)

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "Comprobante"
        columnas.HeaderText = "Comprobante"
        columnas.Width = 150
        estilo.GridColumnStyles.Add(columnas)

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "Numero"
        columnas.HeaderText = "Número"
        columnas.Width = 150
        estilo.GridColumnStyles.Add(columnas)

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "Monto"
        columnas.HeaderText = "Monto"
        columnas.Width = 150
        estilo.GridColumnStyles.Add(columnas)

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "Numcompra"
        columnas.HeaderText = "Nro Compra"
        columnas.Width = 150
        estilo.GridColumnStyles.Add(columnas)

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "codcompra"
        columnas.HeaderText = "CodCompra"
        columnas.Width = 0
        estilo.GridColumnStyles.Add(columnas)

        columnas = New DataGridTextBoxColumn
        columnas.MappingName = "Observacion"
        columnas.HeaderText = "Observacion"
        columnas.Width = 150
        estilo.GridColumnStyles.Add(columnas)

        estilo.SelectionBackColor = Color.PaleGreen
        dgOrdenCompra.ReadOnly = True
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.TableStyles.Add(estilo)
    End Sub
    ''' <summary>
    ''' Drops every detail line and unbinds the grid, so the empty table leaves nothing on screen.
    ''' </summary>
    Private Sub LimpiarOrdenCompra()
        TextBox14.Text = ""
        TextBox15.Text = ""
        detOrdenCompra.Rows.Clear()
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' The line is saved only while cmdGrabar is enabled, but the panel closes in both cases.
    ''' </summary>
    Private Sub cmdAceptarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarOrden.Click
        If cmdGrabar.Enabled Then
            AgregarOrdenCompra()
            Panel3.Visible = False
        Else
            Panel3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' With lines present, it asks for confirmation: MsgBox style 36 is Yes/No with a question
    ''' icon, and 6 is Yes. Yes wipes the whole detail. No keeps the panel open on the type field
    ''' and leaves before focus moves to TextBox9.
    ''' </summary>
    Private Sub cmdCancelarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarOrden.Click
        If cmdGrabar.Enabled Then
            If detOrdenCompra.Rows.Count > 0 Then
                Dim I As Integer
                I = MsgBox("¿Desea eliminar el detalle de Orden de Compra?", 36, "Compra")
                If I = 6 Then
                    LimpiarOrdenCompra()
                    Panel3.Visible = False
                Else
                    TextBox14.Focus()
                    Exit Sub
                End If
            Else
                Panel3.Visible = False
            End If
            TextBox9.Focus()
        Else
            Panel3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same gate as the number field: no keys until a type exists, then the StringCadena filter.
    ''' Enter moves on to the purchase field.
    ''' </summary>
    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim TeclaPresionada As Short = Asc(e.KeyChar)
        If TextBox14.Text = "" Then
            Principal.Mensaje("Ingrese un Tipo de Comprobante", WinPopup1)
            TextBox14.Focus()
            e.Handled = True
        Else
            If InStr(StringCadena, Chr(TeclaPresionada)) = 0 Then
                TeclaPresionada = 0
            Else
                If TeclaPresionada = 13 Then
                    TextBox17.Focus()
                End If
            End If
            If TeclaPresionada = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the typed line without closing the panel, and only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub pbActualizarOrdenCompra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarOrdenCompra.Click
        If cmdGrabar.Enabled Then
            AgregarOrdenCompra()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected line, and only while cmdGrabar is enabled.
    ''' </summary>
    Private Sub pbEliminarOrdenCompra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbEliminarOrdenCompra.Click
        If cmdGrabar.Enabled Then
            EliminarOrdenCompra()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when a line is selected (Linea_3 not 0). Linea_3 is cleared first, so a failed
    ''' delete leaves no selection behind.
    ''' </summary>
    Private Sub EliminarOrdenCompra()
        Dim Resp As Integer
        Dim j As Integer
        Dim i As Integer
        Dim ds As DataSet
        Dim pos As Integer
        If Linea_3 <> 0 Then
            Resp = MsgBox("¿Desea eliminar esta Orden de Compra?", 36, "Compra")
            If Resp = 6 Then
                ds = New DataSet
                j = Linea_3 - 1
                Linea_3 = 0

                Try
                    detOrdenCompra.Rows(j).Delete()

                Catch ex As Exception
                    ' Any exception from Delete is reported as a request to select a line.
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For i = 0 To detOrdenCompra.Rows.Count - 1
                    detOrdenCompra.Rows(i)("Lin") = (i + 1)
                Next
                EstadoDetalle3 = 0
            Else
                ' Answering No only removes the highlight. The row and the edit state stay as they
                ' were.
                dgOrdenCompra.UnSelect(dgOrdenCompra.CurrentRowIndex)
            End If
        End If
        ' Rebinds the grid and selects the last line, or unbinds it when no rows remain, then
        ' resets the entry fields.
        If detOrdenCompra.Rows.Count <> 0 Then
            dgOrdenCompra.DataSource = detOrdenCompra
            pos = detOrdenCompra.Rows.Count - 1
            Dim pos1 As New DataGridCell(pos, 0)
            dgOrdenCompra.CurrentCell = pos1
        Else
            dgOrdenCompra.TableStyles.Clear()
            dgOrdenCompra.DataSource = Nothing
        End If
        Call AgregarNuevaOrden()

    End Sub

    ''' <summary>
    ''' Copies row Linea_3 - 1 into the entry fields. Setting EstadoDetalle3 to 2 makes the next
    ''' save overwrite this row instead of appending one.
    ''' </summary>
    Private Sub CargarLineaOrdenCompra()

        TextBox14.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("CodComprobante")
        TextBox14.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Comprobante")
        TextBox15.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Numero")
        TxtMoneda7.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Monto")
        TextBox16.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("Observacion")
        TextBox17.Tag = detOrdenCompra.Rows(Linea_3 - 1).Item("codcompra")
        TextBox17.Text = detOrdenCompra.Rows(Linea_3 - 1).Item("numcompra")
        TextBox14.Focus()
        EstadoDetalle3 = 2
    End Sub

    Private Sub dgOrdenCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOrdenCompra.MouseUp
        Try
            Dim myDG As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myDG.HitTest(e.X, e.Y)
            ' Linea_3 comes from the Lin value in column 0 of the clicked row, not from the row
            ' index. Any exception is shown in a message box, and the fields are then not loaded.
            Linea_3 = dgOrdenCompra.Item(hti.Row, 0)
            dgOrdenCompra.Select(hti.Row)
            CargarLineaOrdenCompra()
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up returns to the number field.
                TextBox15.Focus()
            Case Keys.Down
                TxtMoneda7.Focus()
        End Select
    End Sub
    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim TeclaPresionada As Short = Asc(e.KeyChar)
        ' Enter moves on to the observation field. No character filter applies here, and only '*'
        ' is swallowed.
        If TeclaPresionada = 13 Then
            TextBox16.Focus()
        End If
        ' The '*' key searches purchase installments with a non-zero balance for the selected
        ' provider. Campo_clave_tablas is zeroed first, so a search that picks nothing is
        ' recognised by its 0 key.
        If TeclaPresionada = 42 Then
            MdBuscador.Campo_clave_tablas = 0
            CodigoBus = "F.CODCOMPRA"
            DescripcionBus = "CAST(C.NUMCOMPRA AS VARCHAR) + ' ' + RTRIM(T.NUMTIPOCOMPRO) + ' - CUOTA ' + CAST(F.NUMEROCUOTA AS VARCHAR) + ' - VENCE EL ' + CONVERT(VARCHAR(10), F.FECHAVCTO, 103)"
            NumCodigoBus = "LTRIM(STR(SALDOCUOTA,20,  2))"
            NombretablaBus = "FACTURAPAGAR F INNER JOIN COMPRAS C ON C.CODCOMPRA = F.CODCOMPRA INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE"
            MdBuscador.Buscar_Tabla(NombretablaBus, DescripcionBus, CodigoBus, NumCodigoBus, _
                "Buscar Débito", "F.SALDOCUOTA <> 0 AND C.CODPROVEEDOR = " & TextBox11.Tag & " AND F.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                ' Stores the purchase key in the Tag and its number as text. Label31 gets the
                ' search's number column, which here is the installment balance formatted with two
                ' decimals.
                TextBox17.Tag = SentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "CODCOMPRA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                TextBox17.Text = SentFuncion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Label31.Text = MdBuscador.Campo_numero_tablas
                TextBox16.Focus()
            End If
            TeclaPresionada = 0
        End If
        If TeclaPresionada = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
