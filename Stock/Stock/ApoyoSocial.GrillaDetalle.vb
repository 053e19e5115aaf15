' Keeps a donation detail grid for one record: each line holds a donor code, description and
' amount, and the total of the lines is checked against a service price. Input goes into TextBox9,
' TextBox10 and TxtMoneda3. agregarDetalle validates it, MakeDataSet writes it into the detAjustes
' DataTable, MakeDataStyle binds the grid and MakeTotales recomputes the sum and the remainder.
' Linea (the 1-based selected line, 0 for none) and EstadoDetalle (2 while editing a loaded line,
' 0 for a new one) are shared by the grid click, load, save and delete steps. MakeTable must
' create detAjustes before any of these run. Voucher validation fills the next voucher number and
' checks this machine's printer, and SugerirPrecio loads the service price from price lists.
Imports Funcion.Funcion
Imports WinPopup.WinPopup
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Reportes
Namespace Stock
Partial Public Class ApoyoSocial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After the voucher code is looked up and its message shown, the later steps read TextBox3.Tag
    ''' as the voucher code used in every DETPC filter.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, _
                                 "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' Numbering is only computed for an editable new record; when the save button reads
        ' "&Grabar Mod." an existing number is being modified and is left alone.
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            ' A Tag of 0 means no voucher was resolved, so the printer and number are cleared in
            ' the Else branch.
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    '*************************************************************************************************
                    'Aqui agrego la validacion del Nombre de Impresora y Ultimo número.
                    nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' Each DETPC query is filtered by branch, voucher code and this machine's IP.
                    ' The helper's condition ends in "AND IP" and IpMaquina supplies the compared
                    ' value, so each machine keeps its own counter.
                    If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                        Textbox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If
                    ' The next number is the stored last number plus one. For example, ULTIMO 150
                    ' gives 151, and if RANGO2 is 150 the box is cleared because the range is used
                    ' up.
                    If Not Textbox4.Text = "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If Val(Textbox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = ""
                        End If
                    End If
                    '*************************************************************************************************
                Catch
                    ' Any failure while reading printer or counter resets the whole voucher
                    ' selection so no partial state survives.
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    ' The Finally block runs after both paths. An empty number (including after
                    ' the Catch reset) reports a missing range, and only otherwise is the printer
                    ' checked.
                    If Textbox4.Text = "" Then
                        Principal.Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Principal.Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            ' The PrintDocument is used only to ask whether the configured printer
                            ' name is installed through PrinterSettings.IsValid, and is disposed
                            ' right after.
                            Dim pd As New PrintDocument()
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If Not pd.PrinterSettings.IsValid Then
                                Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            pd.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rejects a voucher number already used in AJUSTE for the same voucher code; any result above
    ''' zero clears the box and keeps focus there.
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled = True Then
            If Principal.funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMAJUSTE", Textbox4.Text, EmpCodigo) > 0 Then
                Principal.Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        ' Resolves the client by number, showing the trimmed surname and name as its description.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, _
                                "CODCLIENTE", "CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "NUMCLIENTE", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        ' Nothing is compared until both the amount and the service price have text.
        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then Exit Sub
        Dim precioProducto As Decimal = CDec(TxtMoneda19.Text)
        Dim valor As Decimal = CDec(TxtMoneda3.Text)
        If cmdGrabar.Enabled = True Then
            ' A single donation may not exceed the service price held in TxtMoneda19.
            If valor > precioProducto Then
                Principal.Mensaje("El monto de la donación no puede superar el precio del servicio", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
            Else
            End If
        Else

        End If
    End Sub
    Private Sub TxtMoneda19_Validated(sender As Object, e As EventArgs) Handles TxtMoneda19.Validated
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the stored detail of the record numbered in TextBox1, feeding each
    ''' stored row through the entry fields and MakeDataSet, which is the same path as manual entry.
    ''' </summary>
    Sub CargarDetalle()
        detAjustes.Rows.Clear()
        Dim dt As DataTable = sentApoyoSocial.DsRecorrerDetalle(Val(TextBox1.Text))
        limpiarDetalle()
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                TextBox9.Tag = dt.Rows(i).Item("CODPROVEEDOR")
                TextBox9.Text = dt.Rows(i).Item("NUMPROVEEDOR")
                TextBox10.Text = dt.Rows(i).Item("DESPROVEEDOR")
                ' The quotation helpers are called for each loaded row before its amount is set.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dt.Rows(i).Item("MONTO"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            ' The Finally block always restyles and rebinds, even if a row fails to load. The
            ' current cell moves to the last line, or the grid is unbound when there are no lines.
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            If detAjustes.Rows.Count <> 0 Then
                Dim _Row As Integer = detAjustes.Rows.Count - 1
                Dim _Column As Integer = 0
                Dim _Cell As New DataGridCell(_Row, _Column)
                dgDetalle.CurrentCell = _Cell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Creates detAjustes, whose columns are in the order Lin, Codigo, Descripcion, CodProveedor,
    ''' Monto. Monto is a string column, so MakeTotales and CargarLinea convert it back to Decimal.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")
        Dim Columna As DataColumn
        Dim _Column0 As New DataColumn("Lin", GetType(System.Int64))
        Dim _Column1 As New DataColumn("Codigo", GetType(System.String))
        Dim _Column2 As New DataColumn("CodProveedor", GetType(System.Int64))
        Dim _Column3 As New DataColumn("Descripcion", GetType(System.String))
        Dim _Column5 As New DataColumn("Monto", GetType(System.String))
        ' Add the Columns to the Table.
        detAjustes.Columns.Add(_Column0)
        detAjustes.Columns.Add(_Column1)
        detAjustes.Columns.Add(_Column3)
        detAjustes.Columns.Add(_Column2)
        detAjustes.Columns.Add(_Column5)
    End Sub
    Private Sub MakeDataSet()
        ' EstadoDetalle 2 means the line loaded by CargarLinea is being edited, so row Linea - 1
        ' is overwritten and both flags return to 0.
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(Linea - 1).Item("CodProveedor") = TextBox9.Tag
            detAjustes.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(Linea - 1).Item("Monto") = TxtMoneda3.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            ' A new line gets Lin = row count + 1. For example, with 3 rows the new row has Lin 4
            ' and sits at index 3, so Lin always equals position + 1.
            Dim Nrofila As Integer = detAjustes.Rows.Count + 1
            Dim nuevafila As DataRow
            nuevafila = detAjustes.NewRow()
            nuevafila.Item("Lin") = Nrofila
            detAjustes.Rows.Add(nuevafila)
            detAjustes.Rows(Nrofila - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(Nrofila - 1).Item("CodProveedor") = TextBox9.Tag
            detAjustes.Rows(Nrofila - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(Nrofila - 1).Item("Monto") = TxtMoneda3.Text
        End If
        ' Totals are recomputed after every insert or update.
        MakeTotales()
    End Sub
    Private Sub MakeDataStyle()
        Dim mStyl As New DataGridTableStyle
        ' The style applies only because MappingName equals the DataTable name "detAjustes".
        ' CodProveedor has no column style and is therefore not shown.
        mStyl.MappingName = "detAjustes"
        mStyl.AlternatingBackColor = Color.LightGray
        mStyl.AllowSorting = False

        Dim dgTextColumnLin As New DataGridTextBoxColumn
        dgTextColumnLin.MappingName = "Lin"
        dgTextColumnLin.HeaderText = "Nº"
        dgTextColumnLin.Width = 50
        mStyl.GridColumnStyles.Add(dgTextColumnLin)

        Dim dgTextColumnCod As New DataGridTextBoxColumn
        dgTextColumnCod.MappingName = "Codigo"
        dgTextColumnCod.HeaderText = "Donante"
        dgTextColumnCod.Width = 100
        mStyl.GridColumnStyles.Add(dgTextColumnCod)

        Dim dgTextColumnDes As New DataGridTextBoxColumn
        dgTextColumnDes.MappingName = "Descripcion"
        dgTextColumnDes.HeaderText = ""
        ' The description column takes the form width minus 400, leaving room for the three
        ' fixed-width columns.
        dgTextColumnDes.Width = Me.Width - 400
        mStyl.GridColumnStyles.Add(dgTextColumnDes)

        Dim dgTextColumnPrecio As New DataGridTextBoxColumn
        dgTextColumnPrecio.MappingName = "Monto"

        dgTextColumnPrecio.HeaderText = "Monto"
        dgTextColumnPrecio.Width = 100
        dgTextColumnPrecio.Alignment = HorizontalAlignment.Right

        mStyl.GridColumnStyles.Add(dgTextColumnPrecio)

        mStyl.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; lines are edited only through the entry fields after a click
        ' loads them.
        Me.dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(mStyl)
    End Sub
    ''' <summary>
    ''' Prepares the entry fields for a fresh line.
    ''' </summary>
    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Copies line Linea back into the entry fields and sets EstadoDetalle to 2, so the next
    ''' MakeDataSet overwrites that line instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detAjustes.Rows(Linea - 1).Item("CodProveedor")
        TextBox10.Text = detAjustes.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.TextoSQL(CStr(CDec(detAjustes.Rows(Linea - 1).Item("Monto"))))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Validates the entry before storing it. Setting txtFocus to "nolimpia" tells
    ''' txtFocus_GotFocus not to clear the fields, so the user can correct the amount.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda3.Text) = 0 Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        Dim i As Long
        Dim cantLineas As Long
        cantLineas = detAjustes.Rows.Count
        ' In edit mode the line being edited (i = Linea) is skipped, so saving it with its own
        ' code is not reported as a duplicate. In new mode every line is compared. The "codigo"
        ' lookup matches the "Codigo" column because DataTable column names are matched without
        ' case.
        For i = 1 To cantLineas
            If EstadoDetalle = 2 And i <> Linea Then
                If detAjustes.Rows(i - 1)("codigo") = TextBox9.Text Then
                    Principal.Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(i - 1)("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' After storing, the grid is restyled, the fields are cleared and the current cell moves
        ' to the last line.
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detAjustes.Rows.Count > 0 Then
            dgDetalle.DataSource = detAjustes
            Dim _Row As Integer = detAjustes.Rows.Count - 1
            Dim _Column As Integer = 0
            Dim _Cell As New DataGridCell(_Row, _Column)
            dgDetalle.CurrentCell = _Cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Works only when a line was selected by a grid click (Linea not 0) and the user confirms.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            Select Case MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste")
                Case MsgBoxResult.Yes
                    Dim Borrar As DataSet
                    Borrar = New DataSet()
                    Dim LineaActual As Integer
                    ' Linea is reset before deleting so a failed delete still leaves no line
                    ' selected.
                    LineaActual = Linea - 1
                    Linea = 0
                    Try
                        detAjustes.Rows(LineaActual).Delete()
                    Catch EX As Exception
                        Principal.Mensaje("Seleccione una linea!", WinPopup1)
                    End Try
                    ' Lin is renumbered 1..n after a removal, because MakeDataSet, CargarLinea and
                    ' the grid click all use Lin - 1 as the row index.
                    For LineaActual = 0 To detAjustes.Rows.Count - 1
                        detAjustes.Rows(LineaActual).Item("Lin") = LineaActual + 1
                    Next
                    EstadoDetalle = 0
                    MakeTotales()
                Case MsgBoxResult.No
                    ' On No the highlight is removed and the line is not loaded for editing.
                    Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                    TextBox9.Focus()
            End Select
            limpiarDetalle()
        End If

        ' The grid is rebound whether or not anything was deleted, with the same last-line or
        ' unbind rule as elsewhere.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim _Row As Integer = detAjustes.Rows.Count - 1
            Dim _Column As Integer = 0
            Dim _Cell As New DataGridCell(_Row, _Column)
            dgDetalle.CurrentCell = _Cell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' In view mode a click only returns focus to the New button. In edit mode the clicked row's
    ''' Lin value (column 0) becomes Linea and that line is loaded.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myControl As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = myControl.HitTest(e.X, e.Y)
            ' Any exception from the hit test or from loading the line is swallowed by the empty
            ' Catch.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()

        Catch

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the keyboard focus out of the grid while scrolling, using the field that matches the
    ''' current mode.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub MakeTotales()
        Dim RowAct As Integer
        Dim cantLineas As Integer
        cantLineas = detAjustes.Rows.Count
        Dim aux, TotalFila As Decimal

        For RowAct = 1 To cantLineas
            TotalFila = detAjustes.Rows(RowAct - 1)("Monto")
            aux = aux + TotalFila
        Next

        TxtMoneda6.Text = aux
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        verPrecio()
        Dim importe1 As Decimal = TxtMoneda19.Text
        Dim importe2 As Decimal = TxtMoneda6.Text
        ' If the sum exceeds the price (for example a further 400 makes it 1150 against 1000), a
        ' warning is shown and the remainder is left at its previous value. The line has already
        ' been stored by then.
        If importe1 < importe2 Then
            Dim msg As String = "la suma de los importes no debe ser mayor al precio del producto"
            Dim popup As WinPopup.WinPopup = Nothing
            Principal.Mensaje(msg, popup)
            TextBox9.Focus()
            Exit Sub
        Else
            TxtMoneda12.Text = CStr(importe1 - importe2)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        End If
    End Sub
    ''' <summary>
    ''' txtFocus works as a command channel through its text. "linea" triggers agregarDetalle,
    ''' "agregarNuevoDetalle()" clears the fields for the next line, and "nolimpia" keeps them.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The text is set before validation so that, unless agregarDetalle changes it to
            ' "nolimpia", the next block clears the fields.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' In edit mode it sends focus to the donor code field.
    ''' </summary>
    Private Sub RadioButton1_Click(sender As Object, e As EventArgs)
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub
    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        ' F9 opens the product search.
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA",
                                               "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        ' ASCII 42 ('*') opens a product search limited to active products with ACTUALIZARSTOCK 0
        ' or CODLINEA 2. The keystroke is always consumed so the asterisk is never typed.
        If nKeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA",
                                               "Buscar Productos", " PRODUCTOACTIVO = 1 and" & " (ACTUALIZARSTOCK = 0 OR CODLINEA = 2) AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                ' A nonzero key means a product was chosen; its key, number and description are
                ' then copied.
                If Not Campo_clave_tablas = 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label7.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        ' Enter (13) moves on to the donor code field.
        If nKeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills TxtMoneda19 with the price of a product for a price list, matched to the currency in
    ''' TextBox6.Tag. Only passes 1 and 2 assign a price; if neither matches, the price stays 0.
    ''' </summary>
    Sub SugerirPrecio(codigo As Long, CODIGO_LISTA As Long)
        Dim precio As Decimal
        Dim ds As DataSet
        Dim CodMonedaActual As Long
        Dim vCODIGO_LISTA As Long
        Dim estado As Integer
        Dim vprecio As String

        vCODIGO_LISTA = CODIGO_LISTA

        ds = sentApoyoSocial.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = ds.Tables("Table")
        precio = 0
        estado = 1
        ' Each pass scans all rows. Setting estado to 6 makes every later row fall through the
        ' Select, and the increment to 7 ends the loop, so the first match wins.
        Do While estado < 6
            For i As Integer = 0 To detPrecio.Rows.Count - 1
                CodMonedaActual = detPrecio.Rows(i).Item("codmoneda")
                Dim cotCodLista As Decimal = detPrecio.Rows(i).Item("codlista")
                Select Case estado
                    Case 1
                        ' Pass 1 needs list, currency and branch. For example, with list 2,
                        ' currency 1 and branch 5, of the rows (branch 3, 120) and (branch 5, 100)
                        ' it picks 100. Without a branch 5 row, pass 2 ignores the branch and
                        ' picks 120.
                        If detPrecio.Rows(i).Item("codlista") = vCODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("CODSUCURSAL") = txtNumSucursal.Tag Then
                            vprecio = detPrecio.Rows(i).Item("precioventa")
                            precio = vprecio
                            estado = 6
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = vCODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            vprecio = detPrecio.Rows(i).Item("precioventa")
                            precio = vprecio
                            estado = 6
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = vCODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            estado = 6
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = vCODIGO_LISTA And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            estado = 6
                        End If
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = vCODIGO_LISTA Then
                            estado = 6
                        End If
                End Select
            Next
            estado += 1
        Loop

        TxtMoneda19.Text = precio
        TxtMoneda19.TextoSQL(CDec(TxtMoneda19.Text))
    End Sub
    ''' <summary>
    ''' Arrow keys move between fields: Up goes to the client field, Down to the donor code field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace
