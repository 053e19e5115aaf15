' Keeps in-memory card and credit-note detail tables keyed by payment line, beside the
' detFormaPago payment grid, and keeps the paid, total and change figures up to date. Adding goes
' validate inputs, reject duplicates, copy values into form fields, clear the inputs, then
' MakeDataset* inserts or updates depending on the matching modificar* flag, then the grid style
' and payment grid are rebuilt. A mouse-up on a payment row loads it into the editors, removes its
' converted amount from importeIngresado and sets the modify flags, so the next add updates
' instead of inserting. Hiding Panel6 clears every input and resets all those flags.
Imports WinPopup
Imports Funcion
Imports Fecha
Imports TxtMoneda
Imports TxtConta
Imports SentClientesCtaBancaria
Imports SentClientes
Imports SentCiudad
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SentEmpresa

Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form
#Region "TARJETAS"
    ''' <summary>
    ''' Linea is the primary key, which lets SeleccionaTarjeta look rows up with Rows.Find and makes
    ''' a second row with the same Linea throw a ConstraintException.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim Keys(1) As DataColumn

        Dim colLinea, colCodTarjeta, colTipoTarjeta, colNumero As DataColumn
        colLinea = New DataColumn("Linea", GetType(Integer))
        colCodTarjeta = New DataColumn("CodTarjeta", GetType(Integer))
        colTipoTarjeta = New DataColumn("TipoTarjeta", GetType(String))
        colNumero = New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(colLinea)
        Keys(0) = colLinea
        dtTarjeta.PrimaryKey = Keys

        dtTarjeta.Columns.Add(colCodTarjeta)
        dtTarjeta.Columns.Add(colTipoTarjeta)
        dtTarjeta.Columns.Add(colNumero)
    End Sub
    ''' <summary>
    ''' Depends on CodTarjeta, TipoTarjeta and Tarjeta having been filled by AgregarTarjeta. In
    ''' update mode it matches Linea against the LIN column of the selected payment row; in insert
    ''' mode it stores lineaPago itself as Linea.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta Then

            For i As Integer = 0 To dtTarjeta.Rows.Count - 1
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtTarjeta.Rows(i).Item("Linea") Then
                    dtTarjeta.Rows(i).Item("CodTarjeta") = CodTarjeta
                    dtTarjeta.Rows(i).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i).Item("Numero") = Tarjeta
                    Exit For
                End If
            Next

        Else
            Dim RowCount As Integer
            ' The new row is appended at the end, so after Add it sits at index RowCount - 1; with
            ' 2 existing rows, RowCount is 3 and the row is written at index 2.
            RowCount = dtTarjeta.Rows.Count + 1
            Dim dr As DataRow
            dr = dtTarjeta.NewRow
            ' Linea must be set before Add because a primary-key column does not accept null.
            dr("Linea") = lineaPago
            dtTarjeta.Rows.Add(dr)
            dtTarjeta.Rows(RowCount - 1).Item("Linea") = lineaPago
            dtTarjeta.Rows(RowCount - 1).Item("CodTarjeta") = CodTarjeta
            dtTarjeta.Rows(RowCount - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(RowCount - 1).Item("Numero") = Tarjeta
        End If
    End Sub
    ''' <summary>
    ''' MappingName must equal the table name "dtTarjeta" or the style is not applied; CodTarjeta
    ''' has no column style, so it is kept in the table but not shown.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "dtTarjeta"
        dgTableStyle.AlternatingBackColor = Color.LightGray

        Dim dgTextColumn As DataGridTextBoxColumn
        dgTextColumn = New DataGridTextBoxColumn
        dgTextColumn.MappingName = "Linea"
        dgTextColumn.HeaderText = "Linea"
        ' Width 0 hides the key column while leaving it bound.
        dgTextColumn.Width = 0
        dgTableStyle.GridColumnStyles.Add(dgTextColumn)

        dgTextColumn = New DataGridTextBoxColumn
        dgTextColumn.MappingName = "TipoTarjeta"
        dgTextColumn.HeaderText = "Tipo"
        dgTextColumn.Width = 300
        dgTableStyle.GridColumnStyles.Add(dgTextColumn)

        dgTextColumn = New DataGridTextBoxColumn
        dgTextColumn.MappingName = "Numero"
        dgTextColumn.HeaderText = "Numero"
        dgTextColumn.Width = 300
        dgTableStyle.GridColumnStyles.Add(dgTextColumn)

        dgTableStyle.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(dgTableStyle)
    End Sub

    Private Sub AgregarTarjeta()
        ' Each failed check switches to the card tab, sets aceptar to False and returns before any
        ' table is touched.
        If TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta", WinPopup1)
            aceptar = False
            TextBox32.Focus()
            Exit Sub
        End If
        If TextBox31.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            TextBox31.Focus()
            Exit Sub
        End If

        CodTarjeta = CLng(TextBox32.Tag)
        TipoTarjeta = Me.Label56.Text.Trim
        ' The values are copied into fields first because LimpiarTarjeta below clears these
        ' textboxes before MakeDatasetTarjeta reads the fields.
        Tarjeta = Me.TextBox31.Text.Trim

        ' A card counts as a duplicate only when both the card code and the number match an
        ' existing row.
        For NN As Integer = 0 To dtTarjeta.Rows.Count - 1
            If CodTarjeta = dtTarjeta.Rows(NN).Item("CodTarjeta") Then
                If Tarjeta = dtTarjeta.Rows(NN).Item("Numero") Then
                    TabControl1.SelectedTab = TabPage4
                    Mensaje("Ya ha ingresado esta Tarjeta", WinPopup1)
                    TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next

        LimpiarTarjeta()
        MakeDatasetTarjeta()
        MakeStyleTarjeta()
        MostrarDataGridFormaPago()
    End Sub
    ''' <summary>
    ''' Removes the card row tied to the LIN of the selected payment line; Exit For stops the loop
    ''' right after the delete, and Linea is unique, so there is at most one match.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim lin As Integer

        lin = detFormaPago.Rows(Me.lineaPago).Item("LIN")
        For NN As Integer = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(NN).Item("Linea") = lin Then
                dtTarjeta.Rows(NN).Delete()
                Exit For
            End If
        Next

    End Sub

    Private Sub SeleccionaTarjeta()
        Dim drTar As DataRow

        ' Find returns Nothing when no card row has this LIN, so the next line throws; when called
        ' from dgFormaPago_MouseUp, that exception lands in its Catch, which rolls the selection
        ' back.
        drTar = dtTarjeta.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox32.Tag = drTar.Item("CodTarjeta")
        TextBox32.Text = drTar.Item("TipoTarjeta")
        ' The card type description is read from the DESTARJETA table by code and company.
        Me.Label68.Text = funcion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Me.TextBox32.Tag, EmpCodigo)

        TextBox31.Text = drTar.Item("Numero")

    End Sub

#End Region

#Region "NOTA DE CREDITO"
    ''' <summary>
    ''' Rebuilds the credit-note table from the stored payments of the document in TextBox1; Val
    ''' gives 0 for non-numeric text. Each CODPAGO becomes lineaPago and so the row's Linea.
    ''' </summary>
    Private Sub CargarNotaCredito()
        Dim dt As DataTable
        dt = sentCompras.DsRecorrerNotaCredito(Val(TextBox1.Text))
        Me.dtNotaCredito.Rows.Clear()
        Try
            For NN As Integer = 0 To dt.Rows.Count - 1
                lineaPago = dt.Rows(NN).Item("CODPAGO")
                NumNotaCredito = dt.Rows(NN).Item("NUMNOTACREDITO")
                ' Rows are inserted only while modificarNotaCredito is False; if it is True,
                ' MakeDatasetNotaCredito updates an existing row instead.
                MakeDatasetNotaCredito()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs in Finally so the grid is restyled and refreshed even when loading failed
            ' partway through.
            MakeStyleNotaCredito()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as the card table, with Linea as primary key for Rows.Find.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim Keys(1) As DataColumn

        Dim colLinea, colNumero As DataColumn

        colLinea = New DataColumn("Linea", GetType(Integer))
        colNumero = New DataColumn("Numero", GetType(String))

        dtNotaCredito.Columns.Add(colLinea)
        Keys(0) = colLinea
        dtNotaCredito.PrimaryKey = Keys

        dtNotaCredito.Columns.Add(colNumero)

    End Sub
    ''' <summary>
    ''' Same insert-or-update scheme as MakeDatasetTarjeta, driven by modificarNotaCredito and
    ''' NumNotaCredito.
    ''' </summary>
    Private Sub MakeDatasetNotaCredito()
        If modificarNotaCredito Then

            For i As Integer = 0 To dtNotaCredito.Rows.Count - 1
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtNotaCredito.Rows(i).Item("Linea") Then
                    dtNotaCredito.Rows(i).Item("Numero") = NumNotaCredito
                    Exit For
                End If
            Next

        Else
            Dim RowCount As Integer
            RowCount = dtNotaCredito.Rows.Count + 1
            Dim dr As DataRow
            dr = dtNotaCredito.NewRow
            dr("Linea") = lineaPago
            dtNotaCredito.Rows.Add(dr)
            dtNotaCredito.Rows(RowCount - 1).Item("Linea") = lineaPago
            dtNotaCredito.Rows(RowCount - 1).Item("Numero") = NumNotaCredito
        End If
    End Sub
    Private Sub MakeStyleNotaCredito()
        Dim dgTableStyle As New DataGridTableStyle
        dgTableStyle.MappingName = "dtNotaCredito"
        dgTableStyle.AlternatingBackColor = Color.LightGray

        Dim dgTextColumn As DataGridTextBoxColumn
        dgTextColumn = New DataGridTextBoxColumn
        dgTextColumn.MappingName = "Linea"
        dgTextColumn.HeaderText = "Linea"
        dgTextColumn.Width = 0
        dgTableStyle.GridColumnStyles.Add(dgTextColumn)

        dgTextColumn = New DataGridTextBoxColumn
        dgTextColumn.MappingName = "Numero"
        dgTextColumn.HeaderText = "Numero"
        dgTextColumn.Width = 300
        dgTableStyle.GridColumnStyles.Add(dgTextColumn)

        dgTableStyle.SelectionBackColor = Color.PaleGreen
        dgNotaCredito.ReadOnly = True
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(dgTableStyle)
    End Sub

    Private Sub AgregarNotaCredito()
        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            TextBox33.Focus()
            Exit Sub
        End If

        ' NumNotaCredito is captured before LimpiarNotaCredito clears TextBox33.
        NumNotaCredito = Me.TextBox33.Text

        For NN As Integer = 0 To dtNotaCredito.Rows.Count - 1
            ' The row being edited is excluded: if the line with LIN 3 holds "100", saving "100"
            ' again while editing it passes, but entering "100" on any other line is rejected.
            If NumNotaCredito = dtNotaCredito.Rows(NN).Item("Numero") AndAlso Not (modificarNotaCredito AndAlso dtNotaCredito.Rows(NN).Item("Linea") = detFormaPago.Rows(lineaPago).Item("LIN")) Then
                TabControl1.SelectedTab = TabPage5
                Mensaje("Ya ha ingresado este Número", WinPopup1)
                TextBox33.Focus()
                Exit Sub
            End If
        Next

        LimpiarNotaCredito()
        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()
        MostrarDataGridFormaPago()
    End Sub
    ''' <summary>
    ''' Deletes the credit-note row whose Linea equals the LIN of the selected payment line.
    ''' </summary>
    Private Sub EliminaNotaCredito()
        Dim lin As Integer

        lin = detFormaPago.Rows(Me.lineaPago).Item("LIN")
        For NN As Integer = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(NN).Item("Linea") = lin Then
                dtNotaCredito.Rows(NN).Delete()
                Exit For
            End If
        Next

    End Sub

    Private Sub SeleccionaNotaCredito()
        Dim drNC As DataRow

        ' Throws on the next line when no credit-note row exists for this LIN, as in
        ' SeleccionaTarjeta.
        drNC = dtNotaCredito.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox33.Text = drNC.Item("Numero")

    End Sub

#End Region

    ''' <summary>
    ''' With RadioButton1 checked, change is paid minus total; otherwise change is 0. diferencia is
    ''' total minus paid, forced to 0 once paid reaches the total. Total 100, paid 120, checked:
    ''' vuelto 20, diferencia 0. Paid 80, unchecked: vuelto 0, diferencia 20. Paid 80, checked:
    ''' vuelto -20.
    ''' </summary>
    Private Sub CalcularVuelto()
        If RadioButton1.Checked Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If

        TxtMoneda37.TextoSQL(vuelto)
        If importeIngresado >= importeTotal Then
            diferencia = 0
        End If
    End Sub
    Private Sub dgFormaPago_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim linAnterior As Integer
        Dim importeAnterior As Decimal
        Try
            ' While a line is open for editing, clicks only reselect that line, so no other row
            ' can be loaded until the edit ends.
            If modificarFormaPago Then
                Me.dgFormaPago.Select(Me.lineaPago)
                Exit Sub
            End If

            Dim myGrid As DataGrid
            myGrid = DirectCast(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            ' The previous line and amount are saved so the Catch can restore them.
            linAnterior = Me.lineaPago
            importeAnterior = importeIngresado
            ' HitTest gives Row -1 outside the data rows; the indexing below then throws and the
            ' Catch restores the saved state.
            Me.lineaPago = myHitTest.Row
            Me.dgFormaPago.Select(myHitTest.Row)
            modificarFormaPago = True
            TextBox5.Tag = detFormaPago.Rows(lineaPago).Item("CODTIPOPAGO")
            TextBox5.Text = detFormaPago.Rows(lineaPago).Item("NUMTIPOPAGO")
            Me.Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", Me.TextBox5.Tag, EmpCodigo)
            TextBox24.Tag = detFormaPago.Rows(lineaPago).Item("CODMONEDA")
            TextBox24.Text = detFormaPago.Rows(lineaPago).Item("NUMMONEDA")
            Me.Label55.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Me.TextBox24.Tag, EmpCodigo)

            TxtMoneda36.TextoSQL(CDec(detFormaPago.Rows(lineaPago).Item("COTIZACION1")))
            TxtMoneda34.TextoSQL(CDec(detFormaPago.Rows(lineaPago).Item("COTIZACION2")))
            Me.CodTipoPago = TextBox5.Tag
            Me.TipoPago = Me.TextBox5.Text.Trim
            Me.codmoneda = Me.TextBox24.Tag
            Me.Moneda = Me.TextBox24.Text.Trim
            cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
            cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
            Call DecimalMonedaPago()
            TxtMoneda32.TextoSQL(CDec(detFormaPago.Rows(lineaPago).Item("IMPORTE")))
            importeFormaPago.TextoSQL(CDec(TxtMoneda32.Text))
            ' Rounding uses 0 decimals when the DECIMALES value of the currency in TextBox6 is 0,
            ' otherwise CANDECIMALESIMPORTE.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, EmpCodigo) = 0 Then
                Me.canDecimalesRedondeoFormaPago = 0
            Else
                Me.canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
            End If
            ' Takes the line's amount, converted as importe × cotizacion1 / TxtMoneda1 and
            ' rounded, out of the running paid total while the line is open; importe 10,
            ' cotizacion1 7000 and TxtMoneda1 1 subtract 70000.
            importeIngresado = importeIngresado - Math.Round((CDec(importeFormaPago.Text) * CDec(cotizacion1.Text)) / CDec(TxtMoneda1.Text), canDecimalesRedondeoFormaPago)

            Call CalcularVuelto()
            TxtMoneda33.TextoSQL(importeIngresado)
            ' The payment type code selects which detail editor is loaded and which modify flag is
            ' raised, so that the next add updates that type's row.
            Select Case Me.TextBox5.Text.Trim
                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True
            End Select
            cmdEliminaFormaPago.Enabled = True
        Catch ex As Exception
            ' Rolls back the selected line, the paid total and the edit flag, then recomputes
            ' change from the restored values.
            Me.lineaPago = linAnterior
            importeIngresado = importeAnterior
            modificarFormaPago = False
            Call CalcularVuelto()
        Finally
            Me.TextBox5.Focus()
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The payment grid is refreshed only while the payment panel is shown.
        If Not Panel6.Visible Then Exit Sub
        MostrarDataGridFormaPago()
    End Sub

    Private Sub Panel6_VisibleChanged1(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clearing all inputs and flags on hide means the panel always reopens in insert mode.
        If Not Panel6.Visible Then
            limpiarFormaDePago()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' On show, the panel and the popup are brought to the front and the first tab gets
            ' focus.
            Panel6.BringToFront()
            WinPopup1.BringToFront()
            TabControl1.SelectedIndex = 0
            TextBox5.Focus()
        End If
    End Sub

    Private Sub TxtMoneda33_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mirrors the paid total into a label, showing "0" when the text is not numeric.
        If IsNumeric(TxtMoneda33.Text) Then
            Label74.Text = TxtMoneda33.Text
        Else
            Label74.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda37_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Mirrors the change amount the same way.
        If IsNumeric(TxtMoneda37.Text) Then
            Label73.Text = TxtMoneda37.Text
        Else
            Label73.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The document total feeds importeTotal, so every change here recomputes change and
        ' difference, with 0 used for non-numeric text.
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = CDec(TxtMoneda12.Text)
            Label75.Text = TxtMoneda12.Text
            CalcularVuelto()
        Else
            importeTotal = 0
            Label75.Text = "0"
            CalcularVuelto()
        End If
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            ' Up and Down move focus between neighbouring fields.
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, backspace and Enter are accepted; Enter also moves focus to TextBox3.
        Dim caracteresValidos As Object = "0123456789" & vbBack & vbCr
        If InStr(caracteresValidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            ' Setting Handled to True drops the rejected key before it reaches the textbox.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Totals are recalculated only while saving is enabled.
        If Me.cmdGrabar.Enabled Then
            AcumuladoFacturaContado()
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.cmdGrabar.Enabled Then
            ' The entered stamp number is compared with the one stored for the supplier in
            ' TextBox2.
            nrotimbrado1 = funcion.Descripcion_Tabla("NROTIMBRADO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo)
            If nrotimbrado1.Trim = TextBox20.Text.Trim Then
                ' On a match, the validity date is read as dd/mm/yyyy (style 103), with a fixed
                ' placeholder date when it is null.
                validez = funcion.Descripcion_Tabla("ISNULL(convert(varchar(10),(VALIDEZ),103),'01/01/1900')", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text.Trim, EmpCodigo)
            ElseIf nrotimbrado1 <> "" Then
                MsgBox("El NRO DE TIMBRADO ingresado no se encuentra registrado en el maestro de PROVEEDORES, " & vbCrLf & " favor verificar la fecha de validez del mismo", MsgBoxStyle.Critical, "ATENCIÓN")
            End If
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class

End Namespace
