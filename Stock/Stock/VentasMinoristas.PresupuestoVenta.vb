' Keeps two in-memory detail lists for a retail sale form and binds each to its own read-only
' DataGrid: quotation references in dtPresupuestoVenta, and container lines in dtEnvase that link
' to a sale detail line and a product. Both lists use the same cycle of validating the input
' boxes, rejecting duplicates, adding or updating a row, restyling and rebinding the grid, then
' clearing the inputs. Calling CargarLineaPresupuestoVenta or CargarLineaEnvase sets
' EstadoDetalle8 or EstadoDetalle9 to 2, so the next Agregar call edits the loaded row instead of
' adding one. MakeTableEnvase must create dtEnvase before any container method runs.
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "Presupuesto Venta"
    ''' <summary>
    ''' Builds the grid style for the quotation list, keyed to the table name so it only applies
    ''' when dtPresupuestoVenta is bound.
    ''' </summary>
    Private Sub MakeDataStylePresupuestoVenta()
        Dim Tabla As New DataGridTableStyle
        Tabla.MappingName = "dtPresupuestoVenta"
        Tabla.AlternatingBackColor = Color.LightGray
        Tabla.AllowSorting = False

        Dim Texto As New DataGridTextBoxColumn
        Texto.MappingName = "Lin"
        Texto.HeaderText = "N°"
        ' Width 0 hides the line number while keeping it in the style.
        Texto.Width = 0
        Tabla.GridColumnStyles.Add(Texto)

        Texto = New DataGridTextBoxColumn
        Texto.MappingName = "Comprobante"
        Texto.HeaderText = "Comprobante"
        Texto.Width = 150
        Tabla.GridColumnStyles.Add(Texto)

        Texto = New DataGridTextBoxColumn
        Texto.MappingName = "Numero"
        Texto.HeaderText = "Número"
        Texto.Width = 150
        Tabla.GridColumnStyles.Add(Texto)

        Tabla.SelectionBackColor = Color.PaleGreen

        dgPresupuestoVenta.ReadOnly = True

        ' Clearing first means repeated calls swap in the style rather than adding a second one
        ' for the same table.
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(Tabla)
    End Sub
    ''' <summary>
    ''' Clears both quotation inputs and returns focus to the first one, ready for the next entry.
    ''' </summary>
    Public Sub AgregarNuevoPresupuesto()
        TextBox8.Text = "" : TextBox5.Text = ""
        TextBox8.Focus()
    End Sub
    ''' <summary>
    ''' Both the voucher and the number are required, and validation stops at the first empty field.
    ''' </summary>
    Public Sub AgregarPresupuestoVenta()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1) : TextBox8.Focus() : Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese un Presupuesto de Venta", WinPopup1) : TextBox5.Focus() : Exit Sub
        End If
        ' The duplicate check is skipped in edit mode, where the loaded row would otherwise match
        ' itself. A pair only counts as a duplicate when both the voucher and the number match.
        If EstadoDetalle8 <> 2 Then
            For I As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                If dtPresupuestoVenta.Rows(I)("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(I)("NUMERO") = TextBox5.Text Then
                    Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                    AgregarNuevoPresupuesto()
                    Exit Sub
                End If
            Next
        End If
        Call MakeDataSetPresupuestoVenta()
        MakeDataStylePresupuestoVenta()
        ' The style is rebuilt before rebinding so that the mapping to dtPresupuestoVenta is in
        ' place when the data appears.
        dgPresupuestoVenta.DataSource = dtPresupuestoVenta
        If dtPresupuestoVenta.Rows.Count > 0 Then
            ' Moves the cursor to the last row, which is where a new entry ends up.
            Dim C As New DataGridCell
            C.RowNumber = dtPresupuestoVenta.Rows.Count - 1
            C.ColumnNumber = 0 : dgPresupuestoVenta.CurrentCell = C
            ' TextBox2 stays locked while at least one quotation is attached and unlocks once the
            ' list is empty.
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
    ''' <summary>
    ''' Linea_8 is a 1-based row number, and 0 means nothing is selected, so with no selection this
    ''' only refreshes the grid.
    ''' </summary>
    Private Sub EliminarPresupuestoVenta()
        If Linea_8 <> 0 Then
            If MsgBox("¿Desea eliminar este Presupuesto de Venta?", vbQuestion + vbYesNo, "Venta") = MsgBoxResult.Yes Then
                Dim Dts As New DataSet
                ' The selection is cleared before the delete, so a failed delete still leaves no
                ' row selected.
                Dim I As Integer = Linea_8 - 1 : Linea_8 = 0
                Try : dtPresupuestoVenta.Rows(I).Delete()
                Catch ex As Exception : Mensaje("Seleccione una Linea!", WinPopup1) : End Try
                ' Renumbers Lin so it stays 1..N. For example, deleting row 2 of 3 leaves the rows
                ' numbered 1 and 2.
                For I = 0 To dtPresupuestoVenta.Rows.Count - 1
                    dtPresupuestoVenta.Rows(I)("Lin") = I + 1
                Next
                EstadoDetalle8 = 0
            Else
                ' Answering No only removes the highlight and leaves the data unchanged.
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If
        End If
        ' Runs whether or not anything was deleted, so the grid, the TextBox2 lock and the summary
        ' label always match the table.
        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim C As New DataGridCell
            C.RowNumber = dtPresupuestoVenta.Rows.Count - 1
            C.ColumnNumber = 0 : dgPresupuestoVenta.CurrentCell = C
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
    ''' Loads the selected row into the inputs, with the codes held in Tag and the display text in
    ''' Text. Linea_8 must be a valid 1-based row number.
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
    ''' Shows every quotation number in Label63 joined by " - ". For example, numbers 10 and 11 give
    ''' "10 - 11". CheckBox2 is checked exactly when the list is not empty.
    ''' </summary>
    Private Sub MostrarPresupuestos()
        Label63.Text = ""
        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For I As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(I)("NUMERO")
                If I <> dtPresupuestoVenta.Rows.Count - 1 Then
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
    ''' <summary>
    ''' Rebuilds dtEnvase from the stored container lines for the sale number in TextBox1. Val turns
    ''' non-numeric text into 0.
    ''' </summary>
    Public Sub CargarEnvase()
        Dim Dts As DataTable
        Dim I As Integer
        dtEnvase.Rows.Clear()
        Dts = sentVentas.DsRecorrerEnvase(CLng(Val(TextBox1.Text)))
        LimpiarEnvase()
        Try
            For I = 0 To Dts.Rows.Count - 1
                ' Each stored row passes through the input controls first, so that values are
                ' formatted by TxtMoneda's TextoSQL before being copied as text.
                ' AgregarNuevoEnvase then clears the controls for the next row.
                TextBox13.Tag = Dts.Rows(I)("CODPRODUCTO") : TextBox19.Tag = Dts.Rows(I)("CODENVASE")
                TextBox19.Text = Dts.Rows(I)("NUMENVASE") : Label39.Text = Dts.Rows(I)("DESENVASE")
                TextBox21.Text = Dts.Rows(I)("LOTE")
                TxtMoneda26.TextoSQL(CDec(Dts.Rows(I)("PESO")))
                TxtMoneda28.TextoSQL(CDec(Dts.Rows(I)("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(Dts.Rows(I)("SUBTOTAL")))
                dtEnvase.Rows.Add(dtEnvase.NewRow)
                ' Lin comes from LINEANUMERO, which ties each container to its sale detail line.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = Dts.Rows(I)("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("LOTE") = TextBox21.Text
                AgregarNuevoEnvase()
            Next
        Catch ex As Exception : MsgBox(ex.ToString) : Finally : MakeDataStyleEnvase() : End Try
        ResumenEnvase()
    End Sub
    ''' <summary>
    ''' Only Lin and CodProducto are numeric. The quantity, weight and subtotal columns hold the
    ''' formatted text taken from the controls.
    ''' </summary>
    Private Sub MakeTableEnvase()
        dtEnvase = New DataTable("dtEnvase")

        Dim cLin As New DataColumn("Lin", GetType(Long))
        Dim cProd As New DataColumn("CodProducto", GetType(Long))
        Dim cEnv As New DataColumn("CodEnvase", GetType(String))
        Dim cNumE As New DataColumn("NumEnvase", GetType(String))
        Dim cEnva As New DataColumn("Envase", GetType(String))
        Dim cCant As New DataColumn("Cantidad", GetType(String))
        Dim cPeso As New DataColumn("Peso", GetType(String))
        Dim cSub As New DataColumn("SubTotal", GetType(String))
        Dim cCPeso As New DataColumn("ControlarPeso", GetType(String))
        Dim cCStock As New DataColumn("ControlarStock", GetType(String))
        Dim cLote As New DataColumn("LOTE", GetType(String))

        dtEnvase.Columns.Add(cLin)
        dtEnvase.Columns.Add(cProd)
        dtEnvase.Columns.Add(cEnv)
        dtEnvase.Columns.Add(cNumE)
        dtEnvase.Columns.Add(cEnva)
        dtEnvase.Columns.Add(cCant)
        dtEnvase.Columns.Add(cPeso)
        dtEnvase.Columns.Add(cSub)
        dtEnvase.Columns.Add(cCPeso)
        dtEnvase.Columns.Add(cCStock)
        dtEnvase.Columns.Add(cLote)
    End Sub
    ''' <summary>
    ''' In edit mode, Linea_9 is an index into the filtered DefaultView, so it is first turned into
    ''' the matching index in Rows. For example, view row 0 can be table row 5 when earlier rows
    ''' belong to other lines.
    ''' </summary>
    Private Sub MakeDataSetEnvase()
        If EstadoDetalle9 = 2 Then
            Linea_9 = dtEnvase.Rows.IndexOf(dtEnvase.DefaultView.Item(Linea_9).Row)
            dtEnvase.Rows(Linea_9)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(Linea_9)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(Linea_9)("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(Linea_9)("Envase") = Label39.Text
            dtEnvase.Rows(Linea_9)("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(Linea_9)("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(Linea_9)("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows(Linea_9)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            dtEnvase.Rows(Linea_9)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            dtEnvase.Rows(Linea_9)("LOTE") = TextBox21.Text
            ' Setting -1 marks that no container row is selected, and state 0 returns to add mode.
            Linea_9 = -1
            EstadoDetalle9 = 0
        Else
            dtEnvase.Rows.Add(dtEnvase.NewRow)
            ' A new container belongs to detail line Linea when a detail line is being edited.
            ' Otherwise it gets detVentas.Rows.Count + 1, the number the detail line will take
            ' once it is added.
            If EstadoDetalle = 2 Then
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = Linea
            Else
                dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Lin") = detVentas.Rows.Count + 1
            End If
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Envase") = Label39.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("SubTotal") = TxtMoneda30.Text
            ' The two control flags come from funcion.Validar_Tabla for the current container code
            ' and EmpCodigo. They are stored per row and are not shown in the grid.
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarPeso") = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("ControlarStock") = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1)("LOTE") = TextBox21.Text
        End If
        calcularTotalEnvase()
    End Sub
    ''' <summary>
    ''' Only the descriptive and amount columns get styles, so the codes, Lin and the flags are not
    ''' displayed.
    ''' </summary>
    Private Sub MakeDataStyleEnvase()
        Dim Tabla As New DataGridTableStyle
        Tabla.MappingName = "dtEnvase"
        Tabla.AlternatingBackColor = Color.LightGray
        Tabla.AllowSorting = False

        Dim Texto As New DataGridTextBoxColumn

        Texto.MappingName = "Envase"
        Texto.HeaderText = "Envase"
        Texto.Width = 170
        Tabla.GridColumnStyles.Add(Texto)

        Texto = New DataGridTextBoxColumn
        Texto.MappingName = "Cantidad"
        Texto.HeaderText = "Cantidad"
        Texto.Width = 100
        Texto.Alignment = HorizontalAlignment.Right
        Tabla.GridColumnStyles.Add(Texto)

        Texto = New DataGridTextBoxColumn
        Texto.MappingName = "Peso"
        Texto.HeaderText = "Peso"
        Texto.Width = 100
        Texto.Alignment = HorizontalAlignment.Right
        Tabla.GridColumnStyles.Add(Texto)

        Texto = New DataGridTextBoxColumn
        Texto.MappingName = "SubTotal"
        Texto.HeaderText = "Sub Total"
        Texto.Width = 100
        Texto.Alignment = HorizontalAlignment.Right
        Tabla.GridColumnStyles.Add(Texto)

        Texto = New DataGridTextBoxColumn
        Texto.MappingName = "LOTE"
        Texto.HeaderText = "Lote"
        Texto.Width = 100
        Texto.Alignment = HorizontalAlignment.Right
        Tabla.GridColumnStyles.Add(Texto)

        Tabla.SelectionBackColor = Color.PaleGreen

        dgEnvase.ReadOnly = True

        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(Tabla)
    End Sub
    ''' <summary>
    ''' Resets the container inputs. The code Tag goes back to 0 rather than empty, and the quantity
    ''' box is made editable again.
    ''' </summary>
    Public Sub AgregarNuevoEnvase()
        TxtMoneda28.ReadOnly = False
        TextBox19.Text = "" : TextBox19.Tag = 0 : TxtMoneda26.Text = "" : TxtMoneda28.Text = "" : TxtMoneda30.Text = ""
        TextBox21.Text = ""
        Label39.Text = "" : TextBox19.Focus()
    End Sub
    ''' <summary>
    ''' Quantity must be numeric and greater than zero, so text, 0 and negative values are all
    ''' rejected.
    ''' </summary>
    Public Sub AgregarEnvase()
        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1) : TextBox19.Focus() : Exit Sub
        End If
        If IsNumeric(TxtMoneda28.Text) = False Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1) : TxtMoneda28.Focus() : Exit Sub
        End If
        If CDec(TxtMoneda28.Text) <= 0 Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1) : TxtMoneda28.Focus() : Exit Sub
        End If
        ' The duplicate key is the detail line, product, container and lot, with Lin chosen the
        ' same way as in MakeDataSetEnvase. The same container can therefore be added again under
        ' a different lot.
        If EstadoDetalle9 <> 2 Then
            For I As Integer = 0 To dtEnvase.Rows.Count - 1
                If EstadoDetalle = 2 Then
                    If dtEnvase.Rows(I)("Lin") = Linea And (dtEnvase.Rows(I)("CodProducto") = TextBox13.Tag) And (dtEnvase.Rows(I)("CodEnvase") = TextBox19.Tag) And dtEnvase.Rows(I)("LOTE") = TextBox21.Text Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                Else
                    If dtEnvase.Rows(I)("Lin") = detVentas.Rows.Count + 1 And (dtEnvase.Rows(I)("CodProducto") = TextBox13.Tag) And (dtEnvase.Rows(I)("CodEnvase") = TextBox19.Tag) And dtEnvase.Rows(I)("LOTE") = TextBox21.Text Then
                        Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                        AgregarNuevoEnvase()
                        Exit Sub
                    End If
                End If
            Next
        End If
        Call MakeDataSetEnvase()
        MostrarDatagridEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub
    ''' <summary>
    ''' Linea_9 is a view index where -1 means no selection. The delete goes through the
    ''' DefaultView, so it removes the visible row even when the view is filtered.
    ''' </summary>
    Private Sub EliminarEnvase()
        If Linea_9 >= 0 Then
            If MsgBox("¿Desea eliminar este Envase?", vbQuestion + vbYesNo, "Venta") = MsgBoxResult.Yes Then
                Try : dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception : Mensaje("Seleccione una Linea!", WinPopup1) : End Try
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If
        ' The grid, total and summary are refreshed even when nothing was deleted.
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub
    ''' <summary>
    ''' The container number is looked up again through funcion.Descripcion_Tabla from the stored
    ''' code, while the description and lot come straight from the view row.
    ''' </summary>
    Private Sub CargarLineaEnvase()
        TextBox19.Tag = dtEnvase.DefaultView.Item(Linea_9)("CodEnvase")
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView.Item(Linea_9)("CodEnvase"), EmpCodigo)
        Label39.Text = dtEnvase.DefaultView.Item(Linea_9)("Envase")
        TextBox21.Text = dtEnvase.DefaultView.Item(Linea_9)("LOTE")
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView.Item(Linea_9)("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView.Item(Linea_9)("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView.Item(Linea_9)("SubTotal")))
        EstadoDetalle9 = 2 : TextBox19.Focus()
    End Sub
    ''' <summary>
    ''' Opens the container panel for the product of the current detail line by copying the product
    ''' code, code text and description from TextBox9 and TextBox10. The other panels are then
    ''' disabled.
    ''' </summary>
    Private Sub MostrarEnvase()
        AgregarNuevoEnvase()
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
    ''' Shows only the containers for the current detail line and product. For example, with Linea 3
    ''' and product 120 the filter is "Lin = 3 and CodProducto = 120".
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
            ' An empty view unbinds the grid rather than showing a blank styled table.
            If dtEnvase.DefaultView.Count > 0 Then
                dgEnvase.DataSource = dtEnvase.DefaultView
                Dim C As New DataGridCell
                C.RowNumber = dtEnvase.DefaultView.Count - 1
                C.ColumnNumber = 0 : dgEnvase.CurrentCell = C
            Else
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
            End If
        Catch ex As Exception
            dgEnvase.TableStyles.Clear()
            dgEnvase.DataSource = Nothing
        End Try
    End Sub

#End Region
End Class
End Namespace
