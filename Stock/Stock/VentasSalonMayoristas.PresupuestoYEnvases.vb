' Manages two in-memory tables that sit behind this sales form: the sales quotes linked to the
' sale, and the containers attached to each sale line and product. Each add path validates the
' input boxes and rejects duplicates unless a loaded row is being edited. It then writes the row,
' rebuilds the grid, clears the inputs and refreshes the summary labels. A state value of 2 in
' EstadoDetalle8 or EstadoDetalle9 means a row was loaded for editing. Linea_8 is a 1-based row
' number with 0 meaning none, while Linea_9 is an index into dtEnvase's filtered DefaultView, with
' -1 meaning none. Container rows are tied to a sale line through Lin, which is Linea when an
' existing line is being edited (EstadoDetalle = 2), or detVentas.Rows.Count + 1 for the line not
' yet added.
Imports SentVentas

Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

    'Presupuesto de Venta

    Private Sub MakeDataStylePresupuestoVenta()

        ' The MappingName must equal the DataTable's name, or the grid ignores this style and
        ' shows default columns.
        Dim ts As New DataGridTableStyle
        ts.MappingName = "dtPresupuestoVenta"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        Dim cs20 As New DataGridTextBoxColumn
        cs20.MappingName = "Lin"
        cs20.HeaderText = "N°"
        ' Width 0 keeps the Lin column mapped but hidden from the user.
        cs20.Width = 0
        ts.GridColumnStyles.Add(cs20)

        Dim Acomprobante As New DataGridTextBoxColumn
        Acomprobante.MappingName = "Comprobante"
        Acomprobante.HeaderText = "Comprobante"
        Acomprobante.Width = 150
        ts.GridColumnStyles.Add(Acomprobante)

        Dim comprobantenumero As New DataGridTextBoxColumn
        comprobantenumero.MappingName = "Numero"
        comprobantenumero.HeaderText = "Número"
        comprobantenumero.Width = 150
        ts.GridColumnStyles.Add(comprobantenumero)

        ts.SelectionBackColor = Color.PaleGreen
        ' ''Agrega estilo a la grilla
        dgPresupuestoVenta.ReadOnly = True
        ' Clearing first prevents a second style with the same MappingName from being added on
        ' repeated calls.
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(ts)

    End Sub

    ''' <summary>
    ''' Clears both quote inputs so the next quote can be typed; it is also the reset step after
    ''' adding, deleting or rejecting a duplicate.
    ''' </summary>
    Sub AgregarNuevoPresupuesto()
        TextBox8.Text = "" 'Comprobante
        TextBox5.Text = "" 'Numero
        TextBox8.Focus()
    End Sub

    Sub AgregarPresupuestoVenta()
        ' Both the document type and the number are required; focus goes to the first empty one.
        If TextBox8.Text = "" Then
            Principal.Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
        ElseIf TextBox5.Text = "" Then
            Principal.Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
            TextBox5.Focus()
        Else
            ' A value of 2 means the inputs came from CargarLineaPresupuestoVenta, so the
            ' duplicate check is skipped to let the loaded row be saved over itself.
            If EstadoDetalle8 <> 2 Then
                'MAS DE UN PEDIDO 
                For i As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                    ' A quote counts as a duplicate only when both its document type and its
                    ' number match; column lookup by name ignores case, so "COMPROBANTE" finds
                    ' "Comprobante".
                    If dtPresupuestoVenta.Rows(i).Item("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(i).Item("NUMERO") = TextBox5.Text Then
                        Principal.Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                        AgregarNuevoPresupuesto()
                        Exit Sub
                    End If
                Next
            End If
            MakeDataSetPresupuestoVenta()
            MakeDataStylePresupuestoVenta()
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            ' After saving, the last row is selected. TextBox2 is locked while at least one quote
            ' is linked and unlocked again when the list is empty.
            If dtPresupuestoVenta.Rows.Count > 0 Then
                Dim Posicion As Integer
                Posicion = dtPresupuestoVenta.Rows.Count - 1
                Dim cell As New DataGridCell(Posicion, 0)
                dgPresupuestoVenta.CurrentCell = cell
                TextBox2.ReadOnly = True
            Else
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                TextBox2.ReadOnly = False
            End If
            CargarDetalle(1)
            AgregarNuevoPresupuesto()
            MostrarPresupuestos()
        End If
    End Sub

    Private Sub EliminarPresupuestoVenta()
        ' Linea_8 is 1-based, so 0 means no row is selected and the delete step is skipped; the
        ' grid and label refresh below still run.
        If Linea_8 <> 0 Then
            ' 6 is the Yes result of MsgBox.
            If MsgBox("¿Desea eliminar este Presupuesto de Venta?", vbQuestion + vbYesNo, "Venta") = 6 Then
                Dim r As Integer
                Dim ds As New DataSet
                r = Linea_8 - 1
                ' The selection is cleared before the delete so a second call cannot target the
                ' same row.
                Linea_8 = 0
                Try
                    dtPresupuestoVenta.Rows(r).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                ' Lin is renumbered 1..n after the removal, so a row's Lin again equals its
                ' position plus one, which Linea_8 - 1 relies on.
                For i As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                    dtPresupuestoVenta.Rows(i).Item("Lin") = i + 1
                Next
                EstadoDetalle8 = 0
            Else
                ' Declining the deletion only drops the grid's selection highlight.
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If
        End If

        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            Dim Posicion As Integer
            Posicion = dtPresupuestoVenta.Rows.Count - 1
            Dim cell As New DataGridCell(Posicion, 0)
            dgPresupuestoVenta.CurrentCell = cell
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
    ''' Copies the selected quote's codes into the Tags and its display values into the boxes.
    ''' Setting state 2 makes the next AgregarPresupuestoVenta treat the input as an edit of this
    ''' row.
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
    ''' Joins every quote number with " - " (numbers 10 and 11 give "10 - 11") and ticks CheckBox2
    ''' whenever at least one quote exists.
    ''' </summary>
    Private Sub MostrarPresupuestos()
        Label63.Text = ""
        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For j As Integer = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(j).Item("NUMERO")
                If j <> dtPresupuestoVenta.Rows.Count - 1 Then Label63.Text = Label63.Text & " - "
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds dtEnvase from the containers returned for the sale code in TextBox1; Val turns
    ''' non-numeric text into 0.
    ''' </summary>
    Sub CargarEnvase()
        dtEnvase.Rows.Clear()
        Dim dt As DataTable
        ' The existing rows are already cleared on the line above, so the query result fully
        ' replaces the table.
        dt = sentVentas.DsRecorrerEnvase(CLng(Val(TextBox1.Text)))
        LimpiarEnvase()
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each row passes through the input controls first, so TextoSQL applies the
                ' currency boxes' formatting. Their Text is then what gets stored, matching rows
                ' entered by hand.
                TextBox13.Tag = dt.Rows(i).Item("CODPRODUCTO")
                TextBox19.Tag = dt.Rows(i).Item("CODENVASE")
                TextBox19.Text = dt.Rows(i).Item("NUMENVASE")
                Label39.Text = dt.Rows(i).Item("DESENVASE")
                TxtMoneda26.TextoSQL(CDec(dt.Rows(i).Item("PESO")))
                TxtMoneda28.TextoSQL(CDec(dt.Rows(i).Item("CANTIDAD")))
                TxtMoneda30.TextoSQL(CDec(dt.Rows(i).Item("SUBTOTAL")))
                dtEnvase.Rows.Add(dtEnvase.NewRow)

                ' Lin comes from the stored line number, which ties the container to its sale line
                ' for the Lin/CodProducto filter in MostrarDatagridEnvase.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Lin") = dt.Rows(i).Item("LINEANUMERO")
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodProducto") = TextBox13.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("CodEnvase") = TextBox19.Tag
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("NumEnvase") = TextBox19.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Envase") = Label39.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Cantidad") = TxtMoneda28.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("Peso") = TxtMoneda26.Text
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("SubTotal") = TxtMoneda30.Text

                ' The two control flags are read from the ENVASE table for this container code and
                ' company; ResumenEnvase later filters on ControlarPeso.
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
                dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
                ' Clears the inputs after each row so no values carry over into the next
                ' iteration.
                AgregarNuevoEnvase()
            Next
        Catch ex As Exception
            ' Any failure stops the loop and shows the full exception text; rows already added
            ' stay in the table.
            MsgBox(ex.ToString)
        Finally
            ' In Finally, so the grid style is applied even when loading fails.
            MakeDataStyleEnvase()
        End Try
        ResumenEnvase()
    End Sub

#Region "ENVASE"
    'Envase
    Private Sub MakeTableEnvase()
        ' Lin and CodProducto are Long, so the RowFilter in MostrarDatagridEnvase compares them as
        ' numbers. Quantity, weight and subtotal are kept as the formatted text of the currency
        ' boxes.
        Dim dtLin As New DataColumn("Lin", GetType(Long))
        Dim dtCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim dtCodEnvase As New DataColumn("CodEnvase", GetType(String))
        Dim dtNumEnvase As New DataColumn("NumEnvase", GetType(String))
        Dim dtDesEnvase As New DataColumn("Envase", GetType(String))
        Dim dtCantidad As New DataColumn("Cantidad", GetType(String))
        Dim dtPeso As New DataColumn("Peso", GetType(String))
        Dim dtSubTotal As New DataColumn("SubTotal", GetType(String))
        Dim dtControlarPeso As New DataColumn("ControlarPeso", GetType(String))
        Dim dtControlarStock As New DataColumn("ControlarStock", GetType(String))

        dtEnvase = New DataTable("dtEnvase")
        dtEnvase.Columns.Add(dtLin)
        dtEnvase.Columns.Add(dtCodProducto)
        dtEnvase.Columns.Add(dtCodEnvase)
        dtEnvase.Columns.Add(dtNumEnvase)
        dtEnvase.Columns.Add(dtDesEnvase)
        dtEnvase.Columns.Add(dtCantidad)
        dtEnvase.Columns.Add(dtPeso)
        dtEnvase.Columns.Add(dtSubTotal)
        dtEnvase.Columns.Add(dtControlarPeso)
        dtEnvase.Columns.Add(dtControlarStock)
    End Sub

    Private Sub MakeDataSetEnvase()
        ' In edit mode Linea_9 is a position in the filtered DefaultView. IndexOf maps it to the
        ' row's position in the full Rows collection before that row is overwritten.
        If EstadoDetalle9 = 2 Then
            Linea_9 = dtEnvase.Rows.IndexOf(dtEnvase.DefaultView(Linea_9).Row)
            dtEnvase.Rows(Linea_9).Item("CodProducto") = TextBox13.Tag
            dtEnvase.Rows(Linea_9).Item("CodEnvase") = TextBox19.Tag
            dtEnvase.Rows(Linea_9).Item("NumEnvase") = TextBox19.Text
            dtEnvase.Rows(Linea_9).Item("Envase") = Label39.Text
            dtEnvase.Rows(Linea_9).Item("Cantidad") = TxtMoneda28.Text
            dtEnvase.Rows(Linea_9).Item("Peso") = TxtMoneda26.Text
            dtEnvase.Rows(Linea_9).Item("SubTotal") = TxtMoneda30.Text
            dtEnvase.Rows(Linea_9).Item("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            dtEnvase.Rows(Linea_9).Item("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            ' Resets the selection to none and leaves edit mode, so EliminarEnvase will not act on
            ' a stale row.
            Linea_9 = -1
            EstadoDetalle9 = 0
        Else
            dtEnvase.Rows.Add(dtEnvase.NewRow)
            ' A new container takes the Lin of the sale line being edited, or detVentas.Rows.Count
            ' + 1 while the sale line is still new. With 3 existing lines that gives Lin 4.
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
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarPeso") = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            dtEnvase.Rows(dtEnvase.Rows.Count - 1).Item("ControlarStock") = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
        End If
        calcularTotalEnvase()
    End Sub

    ''' <summary>
    ''' Only the container description, quantity, weight and subtotal are shown; the code and flag
    ''' columns stay unmapped and hidden.
    ''' </summary>
    Private Sub MakeDataStyleEnvase()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "dtEnvase"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        Dim cs2 As New DataGridTextBoxColumn
        cs2.MappingName = "Envase"
        cs2.HeaderText = "Envase"
        cs2.Width = 170
        ts.GridColumnStyles.Add(cs2)

        Dim csCantidad As New DataGridTextBoxColumn
        csCantidad.MappingName = "Cantidad"
        csCantidad.HeaderText = "Cantidad"
        csCantidad.Width = 100
        csCantidad.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(csCantidad)

        Dim csPeso As New DataGridTextBoxColumn
        csPeso.MappingName = "Peso"
        csPeso.HeaderText = "Peso"
        csPeso.Width = 100
        csPeso.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(csPeso)

        Dim csSubTotal As New DataGridTextBoxColumn
        csSubTotal.MappingName = "SubTotal"
        csSubTotal.HeaderText = "Sub Total"
        csSubTotal.Width = 100
        csSubTotal.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(csSubTotal)

        ts.SelectionBackColor = Color.PaleGreen
        ' ''Agrega estilo a la grilla
        dgEnvase.ReadOnly = True
        dgEnvase.TableStyles.Clear()
        dgEnvase.TableStyles.Add(ts)
    End Sub

    ''' <summary>
    ''' Resets the container inputs, with Tag set to 0 as "no container chosen", and makes the
    ''' quantity editable again.
    ''' </summary>
    Public Sub AgregarNuevoEnvase()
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
        ' A container is required, and its quantity must be numeric and greater than zero; text
        ' that is not numeric is rejected before CDec could fail on it.
        If TextBox19.Text = "" Then
            Principal.Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
        ElseIf Not IsNumeric(TxtMoneda28.Text) Then
            Principal.Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
        ElseIf Not CDec(TxtMoneda28.Text) > 0 Then
            Principal.Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
        Else
            ' The duplicate check is skipped when editing a loaded row (state 2), so the row can
            ' be saved unchanged.
            If EstadoDetalle9 <> 2 Then
                'MAS DE UNA PRODUCTO
                For i As Integer = 0 To dtEnvase.Rows.Count - 1
                    ' A duplicate is the same container for the same product on the same sale
                    ' line. The line is Linea while editing a sale line, or the next line number
                    ' for a new one, the same rule MakeDataSetEnvase uses.
                    If EstadoDetalle = 2 Then
                        'Cuando es Editar
                        If dtEnvase.Rows(i).Item("Lin") = Linea And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag _
                        And dtEnvase.Rows(i).Item("CodEnvase") = TextBox19.Tag Then
                            Principal.Mensaje("Este Envase ya ha sido ingresado", WinPopup1)
                            AgregarNuevoEnvase()
                            Exit Sub
                        End If
                    Else
                        'Cuando es Nuevo
                        If dtEnvase.Rows(i).Item("Lin") = detVentas.Rows.Count + 1 And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag _
                       And dtEnvase.Rows(i).Item("CodEnvase") = TextBox19.Tag Then
                            Principal.Mensaje("Este Envase ya ha sido ingresado", WinPopup1)
                            AgregarNuevoEnvase()
                            Exit Sub
                        End If
                    End If
                Next
            End If
            ' Writes the row, then filters and rebinds the grid, clears the inputs and rebuilds
            ' the summary label, in that order.
            MakeDataSetEnvase()
            MostrarDatagridEnvase()
            AgregarNuevoEnvase()
            ResumenEnvase()
        End If
    End Sub

    Private Sub EliminarEnvase()
        ' Linea_9 is a DefaultView index, so 0 is a valid row and only a negative value means no
        ' selection.
        If Linea_9 >= 0 Then
            If MsgBox("¿Desea eliminar este Envase?", vbQuestion + vbYesNo, "Venta") = 6 Then
                Try
                    ' Deletes through the filtered view, so the index matches the row the user
                    ' sees selected in the grid.
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If
        ' The refresh runs whether or not anything was deleted, so the grid, total and summary are
        ' rebuilt either way.
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()
    End Sub

    ''' <summary>
    ''' Loads the selected container into the inputs for editing. The visible number is read again
    ''' from the ENVASE table by code instead of from the stored NumEnvase.
    ''' </summary>
    Private Sub CargarLineaEnvase()
        TextBox19.Tag = dtEnvase.DefaultView(Linea_9).Item("CodEnvase")
        TextBox19.Text = Principal.funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView(Linea_9).Item("CodEnvase"), Principal.EmpCodigo)
        Label39.Text = dtEnvase.DefaultView(Linea_9).Item("Envase")
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("SubTotal")))
        EstadoDetalle9 = 2
        TextBox19.Focus()
    End Sub

    ''' <summary>
    ''' Opens the container panel for the product on the current sale line by copying its code,
    ''' description and presentation from the sale line inputs.
    ''' </summary>
    Private Sub MostrarEnvase()
        AgregarNuevoEnvase()
        TextBox13.Tag = TextBox9.Tag 'Codigo Producto
        TextBox13.Text = TextBox9.Text 'Descripcion Producto
        Label21.Text = TextBox10.Text 'Descripcion Presentacion
        Panel3.Visible = True 'Pedido - Venta
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        TextBox19.Focus()
        DeshabilitarPaneles()
    End Sub

    ''' <summary>
    ''' The grid is unbound and restyled before the filter changes, so it never shows rows from a
    ''' previous product or line.
    ''' </summary>
    Private Sub MostrarDatagridEnvase()
        dgEnvase.TableStyles.Clear()
        dgEnvase.DataSource = Nothing
        MakeDataStyleEnvase()
        Try
            If EstadoDetalle = 2 Then
                ' Limits the view to containers of this sale line and product. The line number
                ' follows the same Linea or detVentas.Rows.Count + 1 rule used when rows are
                ' written.
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox13.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            End If
            If dtEnvase.DefaultView.Count > 0 Then
                ' The grid binds to the DefaultView rather than the table, so grid row positions
                ' are view indexes, which is what Linea_9 holds.
                dgEnvase.DataSource = dtEnvase.DefaultView
                Dim Posicion As Integer
                Posicion = dtEnvase.DefaultView.Count - 1
                Dim cell As New DataGridCell(Posicion, 0)
                dgEnvase.CurrentCell = cell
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
    ''' Builds a per-container quantity total across all lines and products, counting only
    ''' containers whose ControlarPeso value is 1.
    ''' </summary>
    Private Sub ResumenEnvase()
        Dim dtEnv As DataTable
        Dim NumEnvase As String
        Dim CantidadEnvase As Decimal

        ' Works on a copy so its filter and sort do not replace the DefaultView that dgEnvase is
        ' bound to.
        dtEnv = dtEnvase.Copy
        dtEnv.DefaultView.RowFilter = ""
        dtEnv.DefaultView.RowFilter = "ControlarPeso = 1"
        dtEnv.DefaultView.Sort = "NumEnvase"
        If dtEnv.DefaultView.Count = 0 Then
            Label42.Text = ""
        Else
            Label42.Text = "Resumen de Envases: "
            For j As Integer = 0 To dtEnv.DefaultView.Count - 1
                ' Rows are sorted by NumEnvase, so a change of number closes the previous group.
                ' On the first row NumEnvase is Nothing, which VB compares equal to "", so nothing
                ' is appended yet.
                If NumEnvase <> dtEnv.DefaultView(j).Item("NumEnvase") Then
                    If NumEnvase <> "" Then
                        ' The label already holds the heading here, so two spaces always separate
                        ' groups.
                        If Not Label42.Text.Equals("") Then
                            Label42.Text &= "  "
                        End If
                        Label42.Text &= NumEnvase & " = " & CantidadEnvase
                    End If
                    NumEnvase = dtEnv.DefaultView(j).Item("NumEnvase")
                    CantidadEnvase = 0
                End If
                ' Cantidad is stored as text and is converted implicitly to Decimal when added.
                CantidadEnvase += dtEnv.DefaultView(j).Item("Cantidad")

                ' The last group has no following change of number to close it, so it is appended
                ' here. For example, rows X:2, X:3 and Y:5 give "X = 5" and then "Y = 5".
                If j = dtEnv.DefaultView.Count - 1 Then
                    If Not Label42.Text.Equals("") Then
                        Label42.Text &= "  "
                    End If
                    Label42.Text &= NumEnvase & " = " & CantidadEnvase
                End If
            Next
        End If
    End Sub
#End Region

End Class
End Namespace
