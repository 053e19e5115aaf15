' Manages two detail lists on a retail cash-sale form: the sales quotes attached to the sale, and
' the containers recorded against each sale line. Each list is held in an in-memory DataTable
' built by MakeTablePresupuestoVenta or MakeTableEnvase. The table is filled either from the
' database for the sale number in TextBox1 (CargaPresupuestoVenta, CargarEnvase) or from the entry
' controls through AgregarPresupuestoVenta and AgregarEnvase, which validate and check for
' duplicates before calling the matching MakeDataSet routine. EstadoDetalle8 or EstadoDetalle9
' equal to 2 means the entry controls hold an existing row being edited, and Linea_8 or Linea_9
' identifies that row; MakeDataSet then overwrites the row and clears both values. Grids show only
' the columns given a style, and each style's MappingName must equal its DataTable's name.
Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region "Presupuesto de Venta"
    Sub CargaPresupuestoVenta()
        Dim i As Integer
        Dim dts As DataTable

        ' Rows are cleared before the reload so a repeated load replaces the quote list instead of
        ' appending to it.
        dtPresupuestoVenta.Rows.Clear()
        dts = sentVentas.DsRecorrerPresupuestoVenta((Val(TextBox1.Text)))
        LimpiarPresupuestoVenta()
        Try
            ' Each database row goes into the entry controls and then through
            ' MakeDataSetPresupuestoVenta, the same path a manual entry takes. This assumes
            ' EstadoDetalle8 is not 2; otherwise the first row would overwrite the row being
            ' edited.
            For i = 0 To dts.Rows.Count - 1
                TextBox8.Text = dts.Rows(i).Item("COMPROBANTE")
                TextBox8.Tag = dts.Rows(i).Item("CODCOMPROBANTE")
                TextBox5.Text = dts.Rows(i).Item("NUMPRESUPUESTO")
                TextBox5.Tag = dts.Rows(i).Item("CODPRESUPUESTO")
                MakeDataSetPresupuestoVenta()
                AgregarNuevoPresupuesto()
            Next
        Catch ex As Exception
            ' Any failure stops the loop partway, so the rows loaded before the failure stay in
            ' the table.
            MsgBox(ex.ToString)
        Finally
            ' Runs in Finally, so the grid style is applied even after a failed load. The grid's
            ' DataSource is not set here.
            MakeDataStylePresupuestoVenta()
        End Try
        MostrarPresupuestos()
    End Sub
    ''' <summary>
    ''' Numero and the code columns are Int64. The DataRow converts text assigned to them, so a
    ''' non-numeric quote number raises an exception when it is stored.
    ''' </summary>
    Private Sub MakeTablePresupuestoVenta()

        Dim ColLin As DataColumn
        Dim ColCodPresupuestoVenta As DataColumn
        Dim ColCodComprobante As DataColumn
        Dim ColComprobante As DataColumn
        Dim ColNumero As DataColumn

        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")

        ColLin = New DataColumn("Lin", GetType(Int64))
        ColCodPresupuestoVenta = New DataColumn("CodPresupuestoVenta", GetType(Int64))
        ColCodComprobante = New DataColumn("CodComprobante", GetType(Int64))
        ColComprobante = New DataColumn("Comprobante", GetType(String))
        ColNumero = New DataColumn("Numero", GetType(Int64))

        dtPresupuestoVenta.Columns.Add(ColLin)
        dtPresupuestoVenta.Columns.Add(ColCodPresupuestoVenta)
        dtPresupuestoVenta.Columns.Add(ColCodComprobante)
        dtPresupuestoVenta.Columns.Add(ColComprobante)
        dtPresupuestoVenta.Columns.Add(ColNumero)


    End Sub
    ''' <summary>
    ''' Editing branch: Linea_8 is one-based, so Linea_8 - 1 is the row index. Resetting Linea_8 and
    ''' EstadoDetalle8 sends the next call down the add branch.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()
        Dim NewRow As DataRow

        'Option Cambio
        If EstadoDetalle8 = 2 Then
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero") = TextBox5.Text
            Linea_8 = 0
            EstadoDetalle8 = 0
            Exit Sub
        End If

        Dim Fila As Integer
        'A partir de aqui se opera en una nueva linea
        Fila = dtPresupuestoVenta.Rows.Count + 1
        NewRow = dtPresupuestoVenta.NewRow()
        NewRow("Lin") = Fila
        dtPresupuestoVenta.Rows.Add(NewRow)

        dtPresupuestoVenta.Rows(Fila - 1)("CodComprobante") = TextBox8.Tag
        dtPresupuestoVenta.Rows(Fila - 1)("CodPresupuestoVenta") = TextBox5.Tag
        dtPresupuestoVenta.Rows(Fila - 1)("Comprobante") = TextBox8.Text
        dtPresupuestoVenta.Rows(Fila - 1)("Numero") = TextBox5.Text

    End Sub
    Private Sub MakeDataStylePresupuestoVenta()
        Dim ts As New DataGridTableStyle
        Dim cs As DataGridTextBoxColumn

        ts.MappingName = "dtPresupuestoVenta"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = "N°"
        ' A width of 0 hides the line number while keeping it in the table style.
        cs.Width = 0 'Ancho
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Comprobante"
        cs.HeaderText = "Comprobante"
        cs.Width = 150 'Ancho
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Numero"
        cs.HeaderText = "Número"
        cs.Width = 150 'Ancho 
        ts.GridColumnStyles.Add(cs)

        ts.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so edits go through the entry controls and
        ' CargarLineaPresupuestoVenta, never through cell editing.
        dgPresupuestoVenta.ReadOnly = True
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(ts)

    End Sub
    ''' <summary>
    ''' Only the visible texts are cleared. The Tag codes keep their last values until the next load
    ''' or selection overwrites them.
    ''' </summary>
    Sub AgregarNuevoPresupuesto()
        'Limpia los controles textbox
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox8.Focus()
    End Sub
    Sub AgregarPresupuestoVenta()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If


        ' The duplicate check is skipped while editing, so re-saving a row with unchanged values
        ' does not match itself. It compares the comprobante text and the quote number, and And
        ' evaluates both comparisons for every row.
        If EstadoDetalle8 <> 2 Then
            'Controla que no se cargue 2 veces el mismo presupuesto
            Dim ind As Integer
            For ind = 0 To dtPresupuestoVenta.Rows.Count - 1
                If dtPresupuestoVenta.Rows(ind)("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(ind)("NUMERO") = TextBox5.Text Then
                    Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                    AgregarNuevoPresupuesto()
                    Exit Sub
                End If
            Next
        End If

        MakeDataSetPresupuestoVenta()
        MakeDataStylePresupuestoVenta()
        ' The grid is rebound after every add so it reflects the table and picks up the style just
        ' rebuilt.
        dgPresupuestoVenta.DataSource = dtPresupuestoVenta

        If dtPresupuestoVenta.Rows.Count > 0 Then
            ' Selects the last row, which is the one just added when not editing.
            Dim LineaGrilla As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim CeldaActual As New DataGridCell(LineaGrilla, 0)
            dgPresupuestoVenta.CurrentCell = CeldaActual
            ' TextBox2 stays read-only while at least one quote is attached. It becomes editable
            ' again only when the list is empty.
            TextBox2.ReadOnly = True
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False
        End If

        CargarDetalle(1)
        AgregarNuevoPresupuesto()
        MostrarPresupuestos()
    End Sub
    Private Sub EliminarPresupuestoVenta()
        Dim i As Integer

        ' Linea_8 of 0 means no row is selected, so nothing is deleted. The grid is still
        ' refreshed below.
        If Linea_8 <> 0 Then
            If MsgBox("¿Desea eliminar este Presupuesto de Venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                i = Linea_8 - 1
                ' Linea_8 is cleared before the delete, so the selection is dropped even if the
                ' delete fails.
                Linea_8 = 0
                Try
                    dtPresupuestoVenta.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                'Reordena las lineas 
                For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                    ' Renumbers Lin to match the new positions. For example, deleting the middle
                    ' row of Lin 1, 2, 3 leaves Lin 1, 2, which keeps the rule that row index
                    ' equals Lin - 1.
                    dtPresupuestoVenta.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle8 = 0
            Else
                ' Declining the prompt only clears the grid highlight, leaving Linea_8 and the row
                ' unchanged.
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If
        End If

        ' The grid is rebound or cleared whichever path was taken above, including when no line
        ' was selected.
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim LineaGrilla As Integer = dtPresupuestoVenta.Rows.Count - 1
            Dim CeldaActual As New DataGridCell(LineaGrilla, 0)
            dgPresupuestoVenta.CurrentCell = CeldaActual
            TextBox2.ReadOnly = True
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False
        End If

        AgregarNuevoPresupuesto()
        MostrarPresupuestos()
    End Sub
    ''' <summary>
    ''' Copies the selected row back into the entry controls. It sets EstadoDetalle8 to 2 so the
    ''' next MakeDataSetPresupuestoVenta overwrites row Linea_8 - 1 instead of adding a new one.
    ''' </summary>
    Private Sub CargarLineaPresupuestoVenta()
        TextBox8.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante")
        TextBox5.Tag = dtPresupuestoVenta.Rows(Linea_8 - 1)("CodPresupuestoVenta")
        TextBox8.Text = dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante")
        TextBox5.Text = dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero")
        TextBox8.Focus()
        EstadoDetalle8 = 2
    End Sub
    ''' <summary>
    ''' Builds a summary of all quote numbers for Label63. For example, rows numbered 15 and 22 give
    ''' "15 - 22". CheckBox2 mirrors whether any quote is attached.
    ''' </summary>
    Private Sub MostrarPresupuestos()
        Dim a As Integer
        Label63.Text = ""
        ' The separator is written after every number except the last, so there is no trailing " -
        ' ".
        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For a = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(a)("NUMERO")
                If a <> dtPresupuestoVenta.Rows.Count - 1 Then
                    Label63.Text = Label63.Text & " - "
                End If
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If
    End Sub
#End Region

#Region "Envase"
    Sub CargarEnvase()
        Dim i As Integer
        Dim dts As DataTable
        ' Clearing first means a repeated load replaces the container list instead of duplicating
        ' it.
        dtEnvase.Rows.Clear()
        dts = sentVentas.DsRecorrerEnvase((Val(TextBox1.Text)))
        LimpiarEnvase()
        Try
            For i = 0 To dts.Rows.Count - 1
                TextBox13.Tag = dts.Rows(i).Item("CODPRODUCTO")
                TextBox19.Tag = dts.Rows(i).Item("CODENVASE")
                TextBox19.Text = dts.Rows(i).Item("NUMENVASE")
                Label39.Text = dts.Rows(i).Item("DESENVASE")
                TextBox21.Text = dts.Rows(i).Item("LOTE")
                ' Each numeric value passes through its TxtMoneda control, and the control's Text
                ' is what is stored below. The table therefore holds the text as the control
                ' presents it.
                TxtMoneda26.TextoSQL(CDec(dts.Rows(i).Item("PESO")))
                TxtMoneda28.TextoSQL(CDec(dts.Rows(i).Item("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(dts.Rows(i).Item("SUBTOTAL")))


                ' Rows are written directly rather than through MakeDataSetEnvase. This keeps the
                ' stored LINEANUMERO as Lin instead of deriving it from EstadoDetalle or
                ' detVentas, and EstadoDetalle9 is not consulted.
                dtEnvase.Rows.Add(dtEnvase.NewRow)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = dts.Rows(i).Item("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text 'CANTIDAD
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text 'PESO
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text 'SUBTOTAL
                ' ControlarPeso and ControlarStock are looked up for each row through
                ' Validar_Tabla, keyed by the container code in TextBox19.Tag and
                ' Principal.EmpCodigo.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("LOTE") = TextBox21.Text
                ' Clears the entry controls after each row, so they are empty when the load
                ' finishes.
                AgregarNuevoEnvase()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Applied in Finally, so the style is set even when a row fails to load.
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()
    End Sub
    ''' <summary>
    ''' Lin ties each container row to a sale line number. One sale line can own several container
    ''' rows, each with a different lot.
    ''' </summary>
    Private Sub MakeTableEnvase()

        Dim ColLin As DataColumn
        Dim ColCodProducto As DataColumn
        Dim ColCodEnvase As DataColumn
        Dim ColNumEnvase As DataColumn
        Dim ColEnvase As DataColumn
        Dim ColCantidad As DataColumn
        Dim ColPeso As DataColumn
        Dim ColSubTotal As DataColumn
        Dim ColControlarPeso As DataColumn
        Dim ColControlarStock As DataColumn
        Dim COLLOTE As DataColumn

        dtEnvase = New DataTable("dtEnvase")

        ColLin = New DataColumn("Lin", GetType(Int64))
        ColCodProducto = New DataColumn("CodProducto", GetType(Int64))
        ColCodEnvase = New DataColumn("CodEnvase", GetType(String))
        ColNumEnvase = New DataColumn("NumEnvase", GetType(String))
        ColEnvase = New DataColumn("Envase", GetType(String))
        ' Cantidad, Peso and SubTotal are String columns holding the controls' text. Any
        ' arithmetic on them must convert the text first.
        ColCantidad = New DataColumn("Cantidad", GetType(String))
        ColPeso = New DataColumn("Peso", GetType(String))
        ColSubTotal = New DataColumn("SubTotal", GetType(String))
        ColControlarPeso = New DataColumn("ControlarPeso", GetType(String))
        ColControlarStock = New DataColumn("ControlarStock", GetType(String))
        COLLOTE = New DataColumn("LOTE", GetType(String))

        dtEnvase.Columns.Add(ColLin)
        dtEnvase.Columns.Add(ColCodProducto)
        dtEnvase.Columns.Add(ColCodEnvase)
        dtEnvase.Columns.Add(ColNumEnvase)
        dtEnvase.Columns.Add(ColEnvase)
        dtEnvase.Columns.Add(ColCantidad)
        dtEnvase.Columns.Add(ColPeso)
        dtEnvase.Columns.Add(ColSubTotal)
        dtEnvase.Columns.Add(ColControlarPeso)
        dtEnvase.Columns.Add(ColControlarStock)
        dtEnvase.Columns.Add(COLLOTE)

    End Sub
    Private Sub MakeDataSetEnvase()
        '
        ' Si se seleccionó Cambio
        '
        If EstadoDetalle9 = 2 Then
            ' Linea_9 is the grid's position in the filtered view; it is turned into the row's
            ' zero-based index in dtEnvase, unlike Linea_8, which is one-based.
            Linea_9 = dtEnvase.Rows.IndexOf(dtEnvase.DefaultView(Linea_9).Row)
            dtEnvase.Rows(Linea_9)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(Linea_9)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(Linea_9)("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(Linea_9)("Envase") = Label39.Text
            dtEnvase.Rows(Linea_9)("Cantidad") = TxtMoneda28.Text 'CANTIDAD
            dtEnvase.Rows(Linea_9)("Peso") = TxtMoneda26.Text 'PESO
            dtEnvase.Rows(Linea_9)("SubTotal") = TxtMoneda30.Text 'SUBTOTAL
            dtEnvase.Rows(Linea_9)("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            dtEnvase.Rows(Linea_9)("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            dtEnvase.Rows(Linea_9)("LOTE") = TextBox21.Text
            ' -1 is the "no selection" value that EliminarEnvase checks with Linea_9 < 0.
            Linea_9 = -1
            EstadoDetalle9 = 0
        Else
            '
            ' A partir de aqui comienza una linea nueva
            '
            dtEnvase.Rows.Add(dtEnvase.NewRow)
            ' When a sale line is being edited (EstadoDetalle = 2), the container belongs to that
            ' line, Me.Linea. Otherwise it belongs to the line not yet added. For example, with 3
            ' lines in detVentas the container gets Lin 4.
            If EstadoDetalle = 2 Then
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = Me.Linea
            Else
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = detVentas.Rows.Count + 1
            End If
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text 'CANTIDAD
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text 'PESO
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text 'SUBTOTAL
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("LOTE") = TextBox21.Text
        End If
        ' Totals are recalculated after both the edit and the add branch.
        calcularTotalEnvase()
    End Sub
    Private Sub MakeDataStyleEnvase()

        Dim ts As New DataGridTableStyle
        Dim cs As DataGridTextBoxColumn

        ' Only the five styled columns are shown. Lin, the codes and the
        ' ControlarPeso/ControlarStock flags stay in the table but are hidden from the grid.
        ts.MappingName = "dtEnvase"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        cs = New DataGridTextBoxColumn
        cs.MappingName = "Envase"
        cs.HeaderText = "Envase"
        cs.Width = 170 'Ancho
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = 100 'Ancho
        cs.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(cs)


        cs = New DataGridTextBoxColumn
        cs.MappingName = "Peso"
        cs.HeaderText = "Peso"
        cs.Width = 100 'Ancho
        cs.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.MappingName = "SubTotal"
        cs.HeaderText = "Sub Total"
        cs.Width = 100 'Ancho
        cs.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(cs)



        cs = New DataGridTextBoxColumn
        cs.MappingName = "LOTE"
        cs.HeaderText = "Lote"
        cs.Width = 100 'Ancho
        cs.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(cs)

        ts.SelectionBackColor = Color.PaleGreen

        dgEnvase.ReadOnly = True
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(ts)

    End Sub
    ''' <summary>
    ''' Resets the container entry fields and re-enables the quantity field. TextBox13.Tag, the
    ''' product, is kept so several containers can be entered for the same product.
    ''' </summary>
    Sub AgregarNuevoEnvase()

        TxtMoneda28.ReadOnly = False
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TxtMoneda26.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda30.Text = ""
        TextBox21.Text = ""
        Label39.Text = ""
        TextBox19.Focus()
    End Sub
    Sub AgregarEnvase()
        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If
        ' IsNumeric is checked before CDec, so non-numeric text gives a message instead of a
        ' conversion exception.
        If Not IsNumeric(TxtMoneda28.Text) Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If
        ' Zero and negative quantities are rejected. For example, "0" and "-2" both pass IsNumeric
        ' but fail here.
        If CDec(TxtMoneda28.Text) <= 0 Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        End If
        If EstadoDetalle9 <> 2 Then
            Dim ind As Integer
            '
            ' Se realizaran dos controles en este caso
            ' para evitar que al momento de editar una linea
            ' este mismo control nos tire el mensaje de que
            ' el dato ya existe
            '
            For ind = 0 To dtEnvase.Rows.Count - 1
                '
                ' Caso que se este editando una venta
                '
                If EstadoDetalle = 2 Then
                    ' A duplicate means the same sale line, product, container and lot. The same
                    ' container with a different lot is accepted as a new row.
                    If dtEnvase.Rows(ind)("Lin") = Me.Linea And _
                        dtEnvase.Rows(ind)("CodProducto") = TextBox13.Tag And _
                        dtEnvase.Rows(ind)("CodEnvase") = TextBox19.Tag And _
                        dtEnvase.Rows(ind)("LOTE") = TextBox21.Text Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                    '
                    ' Caso que se este creando una nueva venta
                    '
                Else
                    ' For a new sale, the target line is detVentas.Rows.Count + 1, the same Lin
                    ' value MakeDataSetEnvase will assign.
                    If dtEnvase.Rows(ind)("Lin") = detVentas.Rows.Count + 1 And _
                        dtEnvase.Rows(ind)("CodProducto") = TextBox13.Tag And _
                        dtEnvase.Rows(ind)("CodEnvase") = TextBox19.Tag And _
                        dtEnvase.Rows(ind)("LOTE") = TextBox21.Text Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                End If
            Next
        End If
        ' The row is added or overwritten, then the grid, the entry fields and the summary are
        ' refreshed in that order.
        MakeDataSetEnvase()
        MostrarDatagridEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub
    Private Sub EliminarEnvase()

        ' Linea_9 below 0 means no container is selected. The grid and totals are still refreshed
        ' below.
        If Not Linea_9 < 0 Then
            If MsgBox("¿Desea eliminar este Envase?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Try
                    ' Linea_9 here is a position in the DefaultView, not a table index, so the
                    ' delete goes through the view. The same position-to-row mapping is used by
                    ' MakeDataSetEnvase.
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    ' Any delete failure, such as a position outside the view, is reported as a
                    ' missing selection.
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If

        ' The refresh runs for every outcome, including cancellation, so totals and the summary
        ' always match the table.
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub

#End Region

End Class
End Namespace
