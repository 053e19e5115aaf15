' Keeps the in-memory detail tables of a sales form and the DataGrid views bound to them:
' installments in detCobranza, attached quotes in dtPresupuestoVenta and containers in dtEnvase.
' For quotes and containers, a MakeDataSet method either appends a row built from the editor
' controls or, when its EstadoDetalle counter is 2, overwrites the row at its Linea index.
' CargarLinea methods copy a chosen row back into the editors and set that counter to 2, so the
' next save edits instead of appending. The loaders read stored rows by the number in TextBox1 and
' pass each one through those same editor controls. VerificaContadoCredito chooses cash or credit
' before saving.
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

#Region "        DECLARACIONES"
    'MANTENIMIENTO DEL DETALLE, CADA COLUMNA DE LA GRILLA SE CORRESPONDE CON UN CAMPO DE LA TABLA
#End Region
    ''' <summary>
    ''' The style only takes effect if the table bound to DgCuotas is named detCobranza, because a
    ''' DataGrid matches a table style to its source by MappingName.
    ''' </summary>
    Private Sub MakeDataStyleCobranza()
        Dim dts As New DataGridTableStyle
        dts.MappingName = "detCobranza"
        dts.AlternatingBackColor = Color.LightGray
        dts.AllowSorting = False
        Dim csNumero As New DataGridTextBoxColumn
        csNumero.MappingName = "Cuota"
        csNumero.HeaderText = "Cuota N°"
        csNumero.Width = 100
        dts.GridColumnStyles.Add(csNumero)
        csNumero = New DataGridTextBoxColumn
        csNumero.MappingName = "Vencimiento"
        csNumero.HeaderText = "Vencimiento"
        csNumero.Width = 150
        dts.GridColumnStyles.Add(csNumero)
        csNumero = New DataGridTextBoxColumn
        csNumero.MappingName = "Importe"
        csNumero.HeaderText = "Importe"
        ' Amounts are right-aligned so their digits line up in the column.
        csNumero.Alignment = HorizontalAlignment.Right
        csNumero.Width = 200
        dts.GridColumnStyles.Add(csNumero)
        dts.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear() 'LIMPIA LOS ESTILOS DE COLUMNAS DE LA GRILLA
        DgCuotas.TableStyles.Add(dts) 'AGREGA LOS NUEVOS ESTILOS PARA LAS COLUMNAS DE LA GRILLA
    End Sub
    ''' <summary>
    ''' Clears the three installment editors (number, due date, amount) so the next entry starts
    ''' empty; no row of detCobranza is touched.
    ''' </summary>
    Private Sub agregarcuotas()
        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""
    End Sub
    ''' <summary>
    ''' Linea_2 is one-based, so the first grid row is Linea_2 = 1 and is read as Rows(0).
    ''' </summary>
    Private Sub CargarLinea2()
        ' Val tolerates non-numeric text and gives 0, but the Decimal conversion of Importe below
        ' throws if that cell is empty or DBNull.
        Dim cod As Integer = Val(detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        Dim cant As Decimal = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        TxtMoneda16.TextoSQL(cod)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.TextoSQL(cant)
        TxtMoneda16.Focus()
        ' EstadoDetalle2 = 2 marks the editors as holding an existing installment, so the next
        ' save is treated as an edit of that row.
        EstadoDetalle2 = 2
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure: a non-numeric amount, then a zero amount,
    ''' then an invalid due date. Only the date failure moves focus. The grid is rebuilt only when
    ''' all three pass.
    ''' </summary>
    Private Sub agregarNuevaCuota()
        If Not IsNumeric(TxtMoneda13.Text) Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
        ElseIf CDec(TxtMoneda13.Text) = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
        ElseIf Not IsDate(TextBox25.Text) Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = detCobranza
            ' Selecting the last row keeps the newest installment in view. With no rows, styles
            ' and source are removed so the grid shows nothing.
            If detCobranza.Rows.Count > 0 Then
                Dim CurrentCell1 As New DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = CurrentCell1
            Else
                DgCuotas.TableStyles.Clear() 'LIMPIA LOS ESTILOS DE COLUMNAS DE LA GRILLA
                DgCuotas.DataSource = Nothing
            End If
            MakeTotalesCobranza()
        End If
    End Sub
    ''' <summary>
    ''' If saving is disabled, only the panels are switched. Otherwise cash is chosen silently when
    ''' the VENTASCONFIG lookup for TextBox2.Tag is positive or TextBox3 holds "80". In any other
    ''' case the user is asked whether the sale is on credit.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True
        Else
            ' Or evaluates both sides, so the lookup runs even when TextBox3 is "80".
            If ((funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0) Or (TextBox3.Text = "80")) Then
                RadioButton1.Checked = True ' Y NO PREGUNTAMOS MAS OPCION CREDITO
                cmdGrabar.Focus()
            Else
                Dim Respuesta As MsgBoxResult
                Respuesta = MsgBox("¿Desea Grabar la venta Crédito?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
                If Respuesta = vbCancel Then
                    TextBox9.Focus()
                ElseIf Respuesta = vbYes Then
                    RadioButton2.Checked = True
                    ' Existing installments take priority. For example, three rows in detCobranza
                    ' set the count to 3 and the first due date to row 0's Vencimiento.
                    ' NumericUpDown throws if the count exceeds its Maximum.
                    If detCobranza.Rows.Count > 0 Then
                        NumericUpDown1.Value = detCobranza.Rows.Count
                        TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                        MakeTotalesCobranza()
                    Else
                        ' With TextBox1 empty, the defaults cantidadcuotas and frecuencia supply
                        ' the count and first due date, which is Fecha1 plus frecuencia days.
                        ' Otherwise the count is 0 and the date is cleared.
                        If TextBox1.Text = "" Then
                            NumericUpDown1.Value = cantidadcuotas
                            TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                        Else
                            NumericUpDown1.Value = 0
                            TextBox22.ResetText()
                        End If
                    End If
                    ' GeneraCuotas runs after the count and first date are set, because those
                    ' values are prepared for it.
                    GeneraCuotas()
                    cmdGrabar.Focus()
                Else
                    RadioButton1.Checked = True
                    cmdGrabar.Focus()
                End If
            End If
        End If
    End Sub
#Region "PRESUPUESTOS DE VENTA"
    ''' <summary>
    ''' Rows are cleared first, so the load replaces the list rather than adding to it. Each stored
    ''' row is put into TextBox8 and TextBox5 with their Tags and saved like a manual entry. The
    ''' grid style is re-applied even if a row fails. Rows loaded before a failure stay in the
    ''' table.
    ''' </summary>
    Public Sub CargaPresupuestoVenta()
        dtPresupuestoVenta.Rows.Clear()
        Dim ds4 As DataTable
        ds4 = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))
        LimpiarPresupuestoVenta()
        Try
            For Lin As Integer = 0 To ds4.Rows.Count - 1
                TextBox8.Text = ds4.Rows(Lin).Item("COMPROBANTE")
                TextBox8.Tag = ds4.Rows(Lin).Item("CODCOMPROBANTE")
                TextBox5.Text = ds4.Rows(Lin).Item("NUMPRESUPUESTO")
                TextBox5.Tag = ds4.Rows(Lin).Item("CODPRESUPUESTO")
                ' This appends only while EstadoDetalle8 is not 2; in that state it overwrites row
                ' Linea_8 instead.
                MakeDataSetPresupuestoVenta()
                ' Only the Text of the two editors is cleared; their Tags keep the last codes
                ' until the next row sets them.
                AgregarNuevoPresupuesto()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStylePresupuestoVenta()
        End Try
        MostrarPresupuestos()
    End Sub
    ''' <summary>
    ''' Lin, both codes and Numero are Long columns, so the number typed in TextBox5 must convert to
    ''' an integer or the assignment in MakeDataSetPresupuestoVenta throws.
    ''' </summary>
    Private Sub MakeTablePresupuestoVenta()
        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")
        Dim csNumero As New DataColumn("Lin", GetType(Long))
        Dim csCodigo As New DataColumn("CodPresupuestoVenta", GetType(Long))
        Dim csCodComprobante As New DataColumn("CodComprobante", GetType(Long))
        Dim csComprobante As New DataColumn("Comprobante", GetType(String))
        Dim csNumDocumento As New DataColumn("Numero", GetType(Long))
        'agrego las columnas al DataTable
        dtPresupuestoVenta.Columns.Add(csNumero)
        dtPresupuestoVenta.Columns.Add(csCodigo)
        dtPresupuestoVenta.Columns.Add(csCodComprobante)
        dtPresupuestoVenta.Columns.Add(csComprobante)
        dtPresupuestoVenta.Columns.Add(csNumDocumento)
    End Sub
    ''' <summary>
    ''' In edit mode Linea_8 is one-based; after the overwrite, Linea_8 and EstadoDetalle8 are reset
    ''' to 0 so the next call appends. In append mode Lin is the new row's one-based position, for
    ''' example 3 when two rows already exist.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()
        If EstadoDetalle8 = 2 Then
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Numero") = TextBox5.Text
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            Dim drnew As DataRow
            Dim lin As Integer = dtPresupuestoVenta.Rows.Count + 1
            drnew = dtPresupuestoVenta.NewRow
            drnew.Item("Lin") = lin 'Lugar donde carga el numero de orden en el dataset
            dtPresupuestoVenta.Rows.Add(drnew) 'Agrega la fila creada al dataset
            dtPresupuestoVenta.Rows(lin - 1).Item("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(lin - 1).Item("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(lin - 1).Item("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(lin - 1).Item("Numero") = TextBox5.Text
        End If
    End Sub
    Private Sub MakeDataStylePresupuestoVenta()
        Dim dts As New DataGridTableStyle
        dts.MappingName = "dtPresupuestoVenta"
        dts.AlternatingBackColor = Color.LightGray
        dts.AllowSorting = False
        Dim csNumero As New DataGridTextBoxColumn
        csNumero.MappingName = "Lin"
        csNumero.HeaderText = "N°"
        ' Width 0 hides the Lin column while keeping it in the style.
        csNumero.Width = 0
        dts.GridColumnStyles.Add(csNumero)
        csNumero = New DataGridTextBoxColumn
        csNumero.MappingName = "Comprobante"
        csNumero.HeaderText = "Comprobante"
        csNumero.Width = 150
        dts.GridColumnStyles.Add(csNumero)
        csNumero = New DataGridTextBoxColumn
        csNumero.MappingName = "Numero"
        csNumero.HeaderText = "Número"
        csNumero.Width = 150
        dts.GridColumnStyles.Add(csNumero)
        dts.SelectionBackColor = Color.PaleGreen
        dgPresupuestoVenta.ReadOnly = True
        dgPresupuestoVenta.TableStyles.Clear() 'LIMPIA LOS ESTILOS DE COLUMNAS DE LA GRILLA
        dgPresupuestoVenta.TableStyles.Add(dts) 'AGREGA LOS NUEVOS ESTILOS PARA LAS COLUMNAS DE LA GRILLA
    End Sub
    Public Sub AgregarNuevoPresupuesto()
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox8.Focus()
    End Sub
    ''' <summary>
    ''' Both editors must be filled. The duplicate check, which compares comprobante text and
    ''' number, is skipped in edit mode, so a row being edited is not rejected as a duplicate of
    ''' itself.
    ''' </summary>
    Public Sub AgregarPresupuestoVenta()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
        ElseIf TextBox5.Text = "" Then
            Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
            TextBox5.Focus()
        Else
            If EstadoDetalle8 <> 2 Then
                For Linea As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                    If dtPresupuestoVenta.Rows(Linea).Item("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(Linea).Item("NUMERO") = TextBox5.Text Then
                        Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                        AgregarNuevoPresupuesto()
                        Exit Sub
                    End If
                Next
            End If
            MakeDataSetPresupuestoVenta()
            MakeDataStylePresupuestoVenta()

            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            If dtPresupuestoVenta.Rows.Count > 0 Then
                Dim CurrentCell1 As New DataGridCell(dtPresupuestoVenta.Rows.Count - 1, 0)
                dgPresupuestoVenta.CurrentCell = CurrentCell1
                ' While any quote is attached, TextBox2 is locked. Its Tag is the value looked up
                ' in VENTASCONFIG by VerificaContadoCredito.
                TextBox2.ReadOnly = True
            Else
                dgPresupuestoVenta.TableStyles.Clear() 'LIMPIA LOS ESTILOS DE COLUMNAS DE LA GRILLA
                dgPresupuestoVenta.DataSource = Nothing
                TextBox2.ReadOnly = False
            End If
            ' CargarDetalle(1) runs after the new quote is in the table.
            CargarDetalle(1)
            AgregarNuevoPresupuesto()
            MostrarPresupuestos()
        End If
    End Sub
    ''' <summary>
    ''' Linea_8 &lt;&gt; Nothing compares with 0, so nothing is deleted unless a row is selected.
    ''' Linea_8 is one-based and is cleared before the delete. Lin is then renumbered 1..n over the
    ''' remaining rows.
    ''' </summary>
    Private Sub EliminarPresupuestoVenta()
        If Linea_8 <> Nothing Then
            Dim n As Integer
            Dim Respuesta As MsgBoxResult
            Respuesta = MsgBox("¿Desea eliminar este Presupuesto de Venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
            If Respuesta = MsgBoxResult.Yes Then
                Dim dsCobranzaVenta As New DataSet
                n = Linea_8 - 1
                Linea_8 = Nothing
                Try
                    dtPresupuestoVenta.Rows(n).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                For Linea As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                    dtPresupuestoVenta.Rows(Linea).Item("Lin") = Linea + 1
                Next
                EstadoDetalle8 = 0
            Else
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If
        End If
        ' Rows.Count <> Nothing means Count <> 0. This block runs whether or not a row was
        ' deleted, so it also refreshes the grid after a declined deletion.
        If dtPresupuestoVenta.Rows.Count <> Nothing Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim CurrentCell1 As New DataGridCell(dtPresupuestoVenta.Rows.Count - 1, 0)
            dgPresupuestoVenta.CurrentCell = CurrentCell1
            TextBox2.ReadOnly = True
        Else
            dgPresupuestoVenta.TableStyles.Clear() 'LIMPIA LOS ESTILOS DE COLUMNAS DE LA GRILLA
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False
        End If
        AgregarNuevoPresupuesto()
        MostrarPresupuestos()
    End Sub
    ''' <summary>
    ''' Copies the selected quote (one-based Linea_8) into the editors. Setting EstadoDetalle8 = 2
    ''' makes the next MakeDataSetPresupuestoVenta overwrite that row.
    ''' </summary>
    Private Sub CargarLineaPresupuestoVenta()
        TextBox8.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodComprobante")
        TextBox5.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodPresupuestoVenta")
        TextBox8.Text = dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Comprobante")
        TextBox5.Text = dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Numero")
        TextBox8.Focus()
        EstadoDetalle8 = 2
    End Sub
    ''' <summary>
    ''' Joins the quote numbers in row order with " - ", for example rows 15 and 22 give "15 - 22".
    ''' CheckBox2 is ticked only when at least one quote exists.
    ''' </summary>
    Private Sub MostrarPresupuestos()
        Label63.Text = ""
        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For Linea As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(Linea).Item("NUMERO")
                If Linea <> dtPresupuestoVenta.Rows.Count - 1 Then
                    Label63.Text = Label63.Text & " - "
                End If
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If
    End Sub

#End Region
#Region "        ENVASES"
    ''' <summary>
    ''' Each stored container row goes through the editor controls before being copied into
    ''' dtEnvase, so Cantidad, Peso and SubTotal keep the text form TextoSQL gives them.
    ''' </summary>
    Public Sub CargarEnvase()
        dtEnvase.Rows.Clear()
        Dim ds4 As DataTable
        ds4 = sentVentas.DsRecorrerEnvase(Val(TextBox1.Text))
        LimpiarEnvase()
        Try
            For Lin As Integer = 0 To ds4.Rows.Count - 1
                TextBox13.Tag = ds4.Rows(Lin).Item("CODPRODUCTO")
                TextBox19.Tag = ds4.Rows(Lin).Item("CODENVASE")
                TextBox19.Text = ds4.Rows(Lin).Item("NUMENVASE")
                Label39.Text = ds4.Rows(Lin).Item("DESENVASE")
                TextBox20.Text = ds4.Rows(Lin).Item("LOTE")

                TxtMoneda26.TextoSQL(CDec(ds4.Rows(Lin).Item("PESO")))
                TxtMoneda28.TextoSQL(CDec(ds4.Rows(Lin).Item("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(ds4.Rows(Lin).Item("SUBTOTAL")))

                dtEnvase.Rows.Add(dtEnvase.NewRow())
                ' Lin comes from the stored LINEANUMERO, which links the container to its sale
                ' line, rather than from the row's position.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Lin") = ds4.Rows(Lin).Item("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("SubTotal") = TxtMoneda30.Text
                ' Both control flags are looked up per row, so each loaded row costs two
                ' Validar_Tabla calls.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("LOTE") = TextBox20.Text
                AgregarNuevoEnvase()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStyleEnvase()

        End Try
        ' The summary is built after the loop and the style, so it covers every row loaded before
        ' any failure.
        ResumenEnvase()
    End Sub
    ''' <summary>
    ''' Only Lin and CodProducto are numeric. Amounts and flags are String columns, so code that
    ''' sums them must convert the text itself.
    ''' </summary>
    Private Sub MakeTableEnvase()
        dtEnvase = New DataTable("dtEnvase")
        Dim csNumero As New DataColumn("Lin", GetType(Long))
        Dim csProducto As New DataColumn("CodProducto", GetType(Long))
        Dim csCodEnvase As New DataColumn("CodEnvase", GetType(String))
        Dim csNumEnvase As New DataColumn("NumEnvase", GetType(String))
        Dim csEnvase As New DataColumn("Envase", GetType(String))
        Dim csCantidad As New DataColumn("Cantidad", GetType(String))
        Dim csPeso As New DataColumn("Peso", GetType(String))
        Dim csSubTotal As New DataColumn("SubTotal", GetType(String))
        Dim csControlarPeso As New DataColumn("ControlarPeso", GetType(String))
        Dim csControlarStock As New DataColumn("ControlarStock", GetType(String))
        Dim csLote As New DataColumn("LOTE", GetType(String))
        dtEnvase.Columns.Add(csNumero)
        dtEnvase.Columns.Add(csProducto)
        dtEnvase.Columns.Add(csCodEnvase)
        dtEnvase.Columns.Add(csNumEnvase)
        dtEnvase.Columns.Add(csEnvase)
        dtEnvase.Columns.Add(csCantidad)
        dtEnvase.Columns.Add(csPeso)
        dtEnvase.Columns.Add(csSubTotal)
        dtEnvase.Columns.Add(csControlarPeso)
        dtEnvase.Columns.Add(csControlarStock)
        dtEnvase.Columns.Add(csLote)
    End Sub

    Private Sub MakeDataSetEnvase()
        ' CompararEnvases runs before either branch, while the editors still hold the values about
        ' to be saved.
        CompararEnvases()
        If EstadoDetalle9 = 2 Then
            ' Linea_9 is the grid's position in the filtered view; it is turned into the row's
            ' zero-based index in dtEnvase, unlike Linea_2 and Linea_8, which are read with "- 1".
            Linea_9 = dtEnvase.Rows.IndexOf(dtEnvase.DefaultView(Linea_9).Row)
            dtEnvase.Rows(Linea_9).Item("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(Linea_9).Item("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(Linea_9).Item("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(Linea_9).Item("Envase") = Label39.Text
            dtEnvase.Rows(Linea_9).Item("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(Linea_9).Item("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(Linea_9).Item("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows(Linea_9).Item("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(Linea_9).Item("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            dtEnvase.Rows(Linea_9).Item("LOTE") = TextBox20.Text
            ' Assigning Nothing to EstadoDetalle9 sets it to 0, which ends edit mode, so the
            ' next call appends a row; Linea_9 = -1 leaves no container row selected.
            Linea_9 = -1
            EstadoDetalle9 = Nothing
        Else
            dtEnvase.Rows.Add(dtEnvase.NewRow)
            ' A new container takes the number of the sale line it belongs to. When a sale line is
            ' being edited (EstadoDetalle = 2), that is Linea; otherwise it is the number the next
            ' sale line will get, for example 5 when detVentas has 4 rows.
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
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("LOTE") = TextBox20.Text

        End If
        ' The total is recalculated after both edits and appends.
        calcularTotalEnvase()
    End Sub

#End Region

End Class
End Namespace
