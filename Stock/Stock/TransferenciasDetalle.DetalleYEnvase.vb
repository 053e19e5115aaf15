' Handles the detail lines of a product transfer form and the containers (envases) attached to
' them. Entered lines are checked in agregarDetalle, including an average-weight check against the
' product's limits, and then added to detTransferencias. Each dtEnvase row points to its detail
' line through the shared "Lin" number, so adding, deleting and renumbering must keep both tables
' in step. The hidden txtFocus box carries state between handlers through its Text ("linea",
' "agregarNuevoDetalle()", "nolimpia"). MakeTotales and the envase routines rebuild totals and
' grids from the two DataTables after every change.
Imports Stock.Principal

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    'Produccion

    Public Sub agregarDetalle()
        ' Checks run in order and only the first failure is reported. Quantity errors keep the
        ' product and refocus the quantity, while cost errors clear both quantity boxes and send
        ' focus back to the product.
        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox6.Focus()
        ElseIf IsNumeric(TxtMoneda3.Text) = False Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' "nolimpia" tells txtFocus_GotFocus to stop without adding the line or moving focus.
            txtFocus.Text = "nolimpia"
            TxtMoneda33.Text = ""
            TxtMoneda3.Focus()
        ElseIf CDec(TxtMoneda3.Text) = 0 Then 'Verificar cuando no tenga cantidad
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda33.Text = ""
            TxtMoneda3.Focus()
        ElseIf IsNumeric(TxtMoneda8.Text) = False Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Clear()
            TxtMoneda33.Clear()
            TextBox6.Focus()
        ElseIf CDec(TxtMoneda8.Text) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Clear()
            TxtMoneda33.Clear()
            TextBox6.Focus()
        ElseIf CDec(TxtMoneda8.Text) < 0 Then
            Mensaje("El Producto no puede tener costo negativo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Clear()
            TxtMoneda33.Clear()
            TextBox6.Focus()
        Else
            Dim Cantidad, Costo As Decimal
            ' The total cost is computed here only for the CODPOLLITO product, rounded to
            ' Candecimales places, e.g. 12.5 × 3.333 = 41.6625, which becomes 41.66 with 2
            ' decimals.
            If TextBox6.Tag = CODPOLLITO Then
                Cantidad = TxtMoneda3.Text.Trim
                Costo = TxtMoneda8.Text.Trim
                TxtMoneda5.Text = CType(Math.Round(Cantidad * Costo, Candecimales), String) 'Costo Total
                TxtMoneda5.TextoSQL(Math.Round(Cantidad * Costo, Candecimales))
            End If

            Dim PesoMinimo As Decimal
            Dim PesoMaximo As Decimal
            Try
                PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                Dim sumcantidadenvase As Decimal = 0
                ' Only envases with ControlarPeso = 1 count as units for the average weight.
                ' DefaultView is used, so any RowFilter still set on it narrows the sum.
                For I = 0 To dtEnvase.DefaultView.Count - 1
                    If CInt(dtEnvase.DefaultView.Item(I)("ControlarPeso")) = 1 Then sumcantidadenvase += CDec(dtEnvase.DefaultView.Item(I)("Cantidad"))
                Next
                TxtMoneda35.TextoSQL(PesoMinimo)
                ' When the product has a minimum weight but no weight-controlled envases, the
                ' divisor becomes 1 and the whole quantity is checked as the average.
                If PesoMinimo > 0 Then
                    If sumcantidadenvase = 0 Then sumcantidadenvase = 1
                End If
                TxtMoneda35.Tag = sumcantidadenvase

                'verificar producto pesable
                If TextBox6.Text.Length = 12 = False Or (TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
                    Dim pesoPromedio As Decimal = CDec(TxtMoneda3.Text) / sumcantidadenvase
                    If PesoMinimo > 0 Or PesoMaximo > 0 Then
                        ' Bounds are inclusive, and a maximum of zero sets no upper bound.
                        If pesoPromedio >= PesoMinimo And (PesoMaximo = 0 Or pesoPromedio <= PesoMaximo) Then
                        Else
                            MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Transferencia")
                            txtFocus.Text = "nolimpia"
                            ' Leaves without adding the line, so the user can correct the value in
                            ' TxtMoneda33.
                            TxtMoneda33.Focus() : Exit Sub
                        End If
                    End If
                End If
            Catch ex As Exception
                TxtMoneda35.TextoSQL(0)
                TxtMoneda35.Tag = 0
            End Try
            MakeDataSet()
            MakeDataStyle()
            LimpiarDetalle()
            ' The grid is rebound after each add, and the new last row is made current so it stays
            ' in view.
            If detTransferencias.Rows.Count > 0 Then
                dgDetalle.DataSource = detTransferencias
                Dim Ultimo As Integer = detTransferencias.Rows.Count - 1
                Dim dgCell As New DataGridCell(Ultimo, 0)
                dgDetalle.CurrentCell = dgCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            ResumenEnvase()
        End If
    End Sub
    Private Sub EliminarDetalle()
        ' Linea is the 1-based line number taken from the grid, and 0 means nothing is selected.
        ' It is zeroed before deleting so a later call cannot reuse it.
        If Linea = 0 Then
        Else
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia de Productos") = MsgBoxResult.Yes Then
                Dim Lin As Integer = Linea - 1
                Linea = 0
                Dim cont As Integer
                Dim LinD As String
                Dim LinI As String
                Try
                    If EstadoDetalle = 2 Then
                        ' Each Delete drops the row out of the filtered view, so index 0 always
                        ' points at the next matching envase. The loop bound is fixed at the
                        ' starting count.
                        dtEnvase.DefaultView.RowFilter = "Lin = " & Lin + 1 & " and CodProducto = " & TextBox6.Tag
                        For cont = 0 To dtEnvase.DefaultView.Count - 1
                            dtEnvase.DefaultView.Delete(0)
                        Next
                    End If
                    detTransferencias.Rows(Lin).Delete()
                Catch ex As Exception
                    ' An invalid index, such as a stale selection, lands here and is reported as a
                    ' missing selection.
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For Lin = 0 To detTransferencias.Rows.Count - 1
                    LinD = detTransferencias.Rows(Lin)("Lin")
                    LinI = Lin + 1
                    For cont = 0 To dtEnvase.Rows.Count - 1
                        If dtEnvase.Rows(cont)("Lin") = LinD Then dtEnvase.Rows(cont)("Lin") = LinI
                    Next
                    detTransferencias.Rows(Lin)("Lin") = LinI
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()
        End If
        ' Runs in every branch, including when nothing was selected, so the grid always reflects
        ' detTransferencias.
        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim Lin As Integer = detTransferencias.Rows.Count - 1
            Dim dgCell As New DataGridCell(Lin, 0)
            dgDetalle.CurrentCell = dgCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' Deleting a line clears every production flag, so production has to be chosen again for
        ' the remaining lines.
        FlatCheckBox1.Checked = False
        FlatCheckBox1.Text = "Sin Producción"
        iniciarProduccion = False : actualizarProduccion = False : iniciarProduccionPolloProductos = False
        ActualizarEntradaInicialPollito = False 'Solo el pollo
        actualizarProduccionBalanceado = False
        actualizarProduccionProducto = False
        actualizarProduccionDevolucion = False
        ResumenEnvase()
        TextBox6.Focus()
    End Sub
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, or on a right click, the click only moves focus away from the
        ' grid.
        If cmdGrabar.Enabled = False Or e.Button = MouseButtons.Right Then
            cmdNuevo.Focus()
        Else
            Try
                Dim dg As DataGrid = CType(sender, DataGrid)
                Dim HTI As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                ' Column 0 of the clicked row supplies Linea for CargarLinea. A click outside the
                ' rows throws, and that exception is ignored.
                Linea = dgDetalle.Item(HTI.Row, 0)
                dgDetalle.Select(HTI.Row)
                CargarLinea()
            Catch ex As Exception
            End Try
        End If

    End Sub
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim SubTotal As Decimal
        Dim Peso As Decimal
        Dim Cantidad As Decimal
        Dim TotalPeso As Decimal
        Dim TotalBulto As Decimal
        Dim Lin As Integer
        ' Adds up the money total, the gross weight (CantidadBruta) and the unit count across all
        ' detail lines.
        For Lin = 1 To detTransferencias.Rows.Count
            SubTotal = detTransferencias.Rows.Item(Lin - 1)("Total")
            Total = Total + SubTotal
            Peso = detTransferencias.Rows.Item(Lin - 1)("CantidadBruta")
            TotalPeso = TotalPeso + Peso
            Cantidad = detTransferencias.Rows.Item(Lin - 1)("Cantidad")
            TotalBulto = TotalBulto + Cantidad
        Next
        '''*** NUEVO: Restamos los envases
        For Lin = 0 To dtEnvase.Rows.Count - 1
            ' Removes container tare for envases that are not weight-controlled, using the whole
            ' table rather than the filtered view. Example: a gross weight of 120 with 10 envases
            ' of 1.5 shows 105.
            If CInt(dtEnvase.Rows(Lin)("ControlarPeso")) = 0 Then TotalPeso -= (CDec(dtEnvase.Rows(Lin)("Cantidad")) * CDec(dtEnvase.Rows(Lin)("Peso")))
        Next
        ' When the tare consumes the whole weight, or no weights exist, the unit count is shown
        ' instead.
        If TotalPeso > 0 Then
            TxtMoneda34.TextoSQL((TotalPeso))
        Else
            TxtMoneda34.TextoSQL((TotalBulto))
        End If
        TxtMoneda6.TextoSQL((Total))
    End Sub
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        ' "linea" asks for an add. The marker is switched first, so that after a successful
        ' agregarDetalle the next If also calls agregarNuevoDetalle.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' agregarDetalle already moved focus to the field that failed, so this must not steal
            ' it back.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        ' Reached only when the text was already "nolimpia" on entry.
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The same set of controls is toggled here and in DeshabilitarPaneles, so a new control must
    ''' be added to both.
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
    'Envases
    Public Sub CargarEnvase()
        ' The table is rebuilt from the stored transfer named in TextBox8, so envases already in
        ' memory are discarded.
        dtEnvase.Rows.Clear()
        Dim ds As DataTable
        ds = SentTransferencias.DsRecorrerEnvase(Val(TextBox8.Text))
        LimpiarEnvase()
        Try
            Dim lin As Integer
            For lin = 0 To ds.Rows.Count - 1
                ' Each stored row passes through the entry controls before it is copied, so
                ' dtEnvase stores the text the controls show after TextoSQL. The controls are
                ' reset afterwards by AgregarNuevoEnvase.
                TextBox13.Tag = ds.Rows(lin)("CODPRODUCTO")
                TextBox19.Tag = ds.Rows(lin)("CODENVASE")
                TextBox19.Text = ds.Rows(lin)("NUMENVASE")
                Label39.Text = ds.Rows(lin)("DESENVASE")
                TxtMoneda26.TextoSQL(CDec(ds.Rows(lin)("PESO")))
                TxtMoneda28.TextoSQL(CDec(ds.Rows(lin)("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(ds.Rows(lin)("SUBTOTAL")))
                TxtMoneda7.Text = ds.Rows(lin)("LOTE")
                dtEnvase.Rows.Add(dtEnvase.NewRow)
                ' LINEANUMERO becomes "Lin", which ties the envase to the detail line with the
                ' same number.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = ds.Rows(lin)("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lote") = TxtMoneda7.Text
                ' The weight and stock flags are looked up again per envase rather than read from
                ' the stored row.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                AgregarNuevoEnvase()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The grid style is applied even when loading failed, and the failure itself is shown
            ' with the full exception text.
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()
    End Sub
    Private Sub MakeTableEnvase()
        ' The table name must match the MappingName in MakeDataStyleEnvase, or the grid style is
        ' not applied.
        dtEnvase = New DataTable("dtEnvase")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim CodEnvase As New DataColumn("CodEnvase", GetType(String))
        Dim NumEnvase As New DataColumn("NumEnvase", GetType(String))
        Dim Envase As New DataColumn("Envase", GetType(String))
        ' Quantity, weight and the control flags are stored as text and converted with CDec or
        ' CInt wherever they are summed or compared.
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Peso As New DataColumn("Peso", GetType(String))
        Dim SubTotal As New DataColumn("SubTotal", GetType(String))
        Dim ControlarPeso As New DataColumn("ControlarPeso", GetType(String))
        Dim ControlarStock As New DataColumn("ControlarStock", GetType(String))
        Dim Lote As New DataColumn("Lote", GetType(String))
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
    Private Sub MakeDataSetEnvase()
        ' EstadoDetalle9 = 2 edits the row at index Linea_9 in place and keeps its Lin. Both
        ' markers are then reset, so the next call adds a new row.
        If EstadoDetalle9 = 2 Then
            dtEnvase.Rows(Linea_9)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(Linea_9)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(Linea_9)("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(Linea_9)("Envase") = Label39.Text
            dtEnvase.Rows(Linea_9)("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(Linea_9)("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(Linea_9)("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows(Linea_9)("Lote") = TxtMoneda7.Text
            dtEnvase.Rows(Linea_9)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(Linea_9)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            Linea_9 = 0
            EstadoDetalle9 = 0
        Else
            dtEnvase.Rows.Add(dtEnvase.NewRow)
            ' When a detail line is being edited, the envase joins that line. Otherwise it takes
            ' the number the next line will get, e.g. 3 existing rows give Lin 4.
            If EstadoDetalle = 2 Then
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = Linea
            Else
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = detTransferencias.Rows.Count + 1
            End If
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lote") = TxtMoneda7.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
        End If
        calcularTotalEnvase()
    End Sub
    Private Sub MakeDataStyleEnvase()
        Dim ts1 As New DataGridTableStyle
        ' Only the five listed columns are shown. Lin, the codes and the control flags stay
        ' hidden.
        ts1.MappingName = "dtEnvase"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        Dim cs0 As New DataGridTextBoxColumn
        cs0.MappingName = "Envase" : cs0.HeaderText = "Envase" : cs0.Width = 170
        ts1.GridColumnStyles.Add(cs0)
        Dim cs3 As New DataGridTextBoxColumn
        cs3.MappingName = "Cantidad" : cs3.HeaderText = "Cantidad" : cs3.Width = 100 : cs3.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs3)
        Dim cs4 As New DataGridTextBoxColumn
        cs4.MappingName = "Peso" : cs4.HeaderText = "Peso" : cs4.Width = 100 : cs4.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs4)
        Dim cs5 As New DataGridTextBoxColumn
        cs5.MappingName = "SubTotal" : cs5.HeaderText = "Sub Total" : cs5.Width = 100 : cs5.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs5)
        Dim cs6 As New DataGridTextBoxColumn
        cs6.MappingName = "Lote" : cs6.HeaderText = "Lote" : cs6.Width = 100 : cs6.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cs6)
        ts1.SelectionBackColor = Color.PaleGreen
        dgEnvase.ReadOnly = True
        ' Old styles are cleared first, since a grid cannot hold two styles with the same
        ' MappingName.
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(ts1)
    End Sub
    Public Sub AgregarNuevoEnvase()
        TextBox19.Text = ""
        ' A Tag of 0 marks that no envase is selected in the entry controls.
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda7.Text = ""
        Label39.Text = ""
        TextBox19.Focus()
    End Sub
End Class
End Namespace
