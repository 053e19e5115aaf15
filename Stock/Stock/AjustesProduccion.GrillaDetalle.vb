' Manages the detail grid of a production stock adjustment: each line holds a product, its
' quantity, its last and average cost, and a subtotal. The user fills the entry controls, and
' `agregarDetalle` validates them and calls `MakeDataSet`, which writes them into the in-memory
' `detAjustes` table; `MakeDataStyle` then binds that table to `dgDetalle`. Clicking a grid row
' loads it back through `CargarLinea` and sets `EstadoDetalle` to 2, so the next save overwrites
' that line instead of appending. `Linea` (1-based line number) and `EstadoDetalle` are shared
' state among these methods, and `MakeTotales` recomputes the footer totals after every change.
Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form

#Region " validated "

    ''' <summary>
    ''' Checks the quantity against branch stock and recomputes the line subtotal as quantity times
    ''' `TxtMoneda19`, e.g. 3 × 12.5 = 37.5, rounded to `Candecimales`. Any rejection exits before
    ''' the subtotal is written, so `TxtMoneda6` keeps its previous value.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantidadA As Decimal

        Dim ExisteProd As Decimal
        Dim cantAjuste As Decimal

        ' Both quantity and average cost are needed for the subtotal, so nothing is checked until
        ' both have text.
        If Me.TxtMoneda3.Text = "" Or Me.TxtMoneda19.Text = "" Then
            Return
        End If
        ' The decimal rule is applied only while `cmdGrabar` shows "&Grabar" and a product code is
        ' loaded; a rejected quantity is reset to 1 and focus returns to it.
        If Me.cmdGrabar.Text = "&Grabar" And TextBox9.Tag > 0 Then
            If funcion.validaCantidad(TextBox9.Tag, Me.TxtMoneda3.Text.Trim, Principal.EmpCodigo, Me.Name) Then
                Mensaje("No se admiten decimales para este producto", WinPopup1)
                TxtMoneda3.Text = "1"
                TxtMoneda3.Focus()
                Exit Sub
            End If
        End If
        cantidadA = Me.TxtMoneda3.Text
        If Me.cmdGrabar.Enabled = True Then
            ' Stock is looked up only while saving is enabled and `RadioButton1` is not checked;
            ' with `RadioButton1` checked, any quantity passes straight to the subtotal.
            If RadioButton1.Checked = False Then

                ' For `CODPOLLITO` with `TextBox5` filled, the lookup also receives
                ' `TextBox5.Tag`; every other case uses the two-argument lookup.
                If TextBox9.Tag = CODPOLLITO Then
                    If TextBox5.Text.Trim = "" Then
                        ExisteProd = sentAjustesProduccion.ProductoSucursal(TextBox9.Tag, TextBox2.Tag)
                    Else
                        ExisteProd = sentAjustesProduccion.ProductoSucursal2(TextBox9.Tag, TextBox2.Tag, TextBox5.Tag)
                    End If
                Else
                    ExisteProd = sentAjustesProduccion.ProductoSucursal(TextBox9.Tag, TextBox2.Tag)
                End If

                If funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, Principal.EmpCodigo) <> funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "12", Principal.EmpCodigo) Then 'no verifica existencia para transferencia

                    ' With `STOCKNEGATIVO` set to 0, zero stock rejects the line outright, and a
                    ' quantity above stock is rejected with the stock rounded to two places, e.g.
                    ' 4.256 is shown as 4.26. The quantity is cleared and focus goes back to the
                    ' product.
                    If ExisteProd = 0 And Principal.STOCKNEGATIVO = 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    Else
                        If cantidadA > ExisteProd And Principal.STOCKNEGATIVO = 0 Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " & Math.Round(ExisteProd, 2).ToString & "  de este producto!  ", WinPopup1)
                            TxtMoneda3.Text = ""
                            TextBox9.Focus()
                            Exit Sub

                        End If
                    End If
                End If

            End If
        End If

        cantAjuste = Me.TxtMoneda19.Text
        TxtMoneda6.TextoSQL(Math.Round(cantidadA * cantAjuste, Candecimales))
    End Sub

    ''' <summary>
    ''' Runs the same stock check and subtotal as `TxtMoneda3_Validated`, so that editing the
    ''' average cost also refreshes `TxtMoneda6`, but without the decimal-quantity check.
    ''' </summary>
    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated
        Dim cantidadA As Decimal
        Dim ExisteProd As Decimal
        Dim cantAjuste As Decimal

        If Me.TxtMoneda3.Text = "" Or Me.TxtMoneda19.Text = "" Then
            Return
        End If

        cantidadA = Me.TxtMoneda3.Text
        If Me.cmdGrabar.Enabled = True Then
            If RadioButton1.Checked = False Then

                If TextBox9.Tag = CODPOLLITO Then
                    If TextBox5.Text.Trim = "" Then
                        ExisteProd = sentAjustesProduccion.ProductoSucursal(TextBox9.Tag, TextBox2.Tag)
                    Else
                        ExisteProd = sentAjustesProduccion.ProductoSucursal2(TextBox9.Tag, TextBox2.Tag, TextBox5.Tag)
                    End If
                Else
                    ExisteProd = sentAjustesProduccion.ProductoSucursal(TextBox9.Tag, TextBox2.Tag)
                End If

                If funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, Principal.EmpCodigo) <> funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "12", Principal.EmpCodigo) Then 'no verifica existencia para transferencia

                    If ExisteProd = 0 And Principal.STOCKNEGATIVO = 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    Else
                        If cantidadA > ExisteProd And Principal.STOCKNEGATIVO = 0 Then
                            Mensaje("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " & Math.Round(ExisteProd, 2).ToString & "  de este producto!  ", WinPopup1)
                            TxtMoneda3.Text = ""
                            TextBox9.Focus()
                            Exit Sub

                        End If
                    End If
                End If

            End If
        End If


        cantAjuste = Me.TxtMoneda19.Text
        ' The subtotal uses the average cost (`TxtMoneda19`), not `TxtMoneda4` or `TxtMoneda18`.
        TxtMoneda6.TextoSQL(Math.Round(cantidadA * cantAjuste, Candecimales))
    End Sub

#End Region

#Region " Detalle "

    'Cargar Datos desde detalle
    Sub CargarDetalle()
        Dim dt As DataTable
        ' Rebuilds the grid from the stored adjustment numbered in `TextBox1`, so old rows are
        ' dropped first.
        detAjustes.Rows.Clear()
        dt = sentAjustesProduccion.DsRecorrerDetalle(Val(TextBox1.Text))
        Me.limpiarDetalle()
        Try
            ' Each stored row is pushed through the entry controls and `MakeDataSet`, the same
            ' path a typed line takes, so loaded rows get the same columns and formatting.
            For i = 0 To dt.Rows.Count - 1
                TextBox9.Tag = dt.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i)("DESPRODUCTO")
                ' The currency code is placed in `TextBox10.Tag` before the two currency and
                ' decimal routines are called.
                TextBox10.Tag = dt.Rows(i)("CODMONEDA")
                Me.DecimalCotizacionProducto()
                Me.CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dt.Rows(i)("CANTIDADAJUSTE"))
                ' `TxtMoneda4` and `TxtMoneda18` both receive `COSTOULTIMO`.
                TxtMoneda4.Text = CDec(dt.Rows(i)("COSTOULTIMO"))


                TxtMoneda18.Text = CDec(dt.Rows(i)("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dt.Rows(i)("COSTOPROMEDIO"))

                ' The subtotal is recalculated from quantity × average cost rather than read from
                ' storage.
                TxtMoneda6.Text = Math.Round((CDec(dt.Rows(i)("CANTIDADAJUSTE")) * CDec(dt.Rows(i)("COSTOPROMEDIO"))), Candecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                Me.MakeDataSet()
                Me.limpiarDetalle()

            Next

        Finally

            ' Runs in `Finally`, so the grid is restyled and rebound even if a row fails to load;
            ' the cursor is placed on the last line, or the grid is unbound when nothing was
            ' loaded.
            Me.MakeDataStyle()
            Me.dgDetalle.DataSource = detAjustes
            If detAjustes.Rows.Count <> 0 Then
                Dim rowIndex As Integer = detAjustes.Rows.Count - 1
                Dim myCurrentCell As New DataGridCell(rowIndex, 0)
                Me.dgDetalle.CurrentCell = myCurrentCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()

    End Sub

    Private Sub MakeTable()
        Dim dCol As DataColumn
        ' The table name must match the `MappingName` in `MakeDataStyle`, or the grid style will
        ' not apply.
        detAjustes = New DataTable("detAjustes")

        dCol = New DataColumn("Lin", GetType(Long))
        Dim dCol2 As New DataColumn("Codigo", GetType(String))
        Dim dCol3 As New DataColumn("CodProducto", GetType(Long))
        Dim dCol4 As New DataColumn("Descripcion", GetType(String))
        ' Amount columns are typed as `String`; `MakeTotales` and `CargarLinea` convert them back
        ' to `Decimal` when reading.
        Dim dCol5 As New DataColumn("Cantidad", GetType(String))
        Dim dCol6 As New DataColumn("Eliminado", GetType(Int16))
        Dim dCol7 As New DataColumn("UltimoCosto", GetType(String))
        Dim dCol8 As New DataColumn("Costopromedio", GetType(String))
        Dim dCol9 As New DataColumn("Costo", GetType(String))
        Dim dCol10 As New DataColumn("Total", GetType(String))


        ' Columns are added in a different order than they are declared; the grid picks them by
        ' name, and "Lin" is added first.
        detAjustes.Columns.Add(dCol)
        detAjustes.Columns.Add(dCol2)
        detAjustes.Columns.Add(dCol4)
        detAjustes.Columns.Add(dCol5)
        detAjustes.Columns.Add(dCol6)
        detAjustes.Columns.Add(dCol3)
        detAjustes.Columns.Add(dCol8)
        detAjustes.Columns.Add(dCol7)
        detAjustes.Columns.Add(dCol9)
        detAjustes.Columns.Add(dCol10)

    End Sub

    Private Sub MakeDataSet()
        Dim fila As System.Data.DataRow
        ' `EstadoDetalle` = 2 means a line loaded by `CargarLinea` is being edited, so row `Linea
        ' - 1` is overwritten and keeps its "Lin". Both markers are then cleared so the next save
        ' appends.
        If EstadoDetalle = 2 Then

            detAjustes.Rows(Me.Linea - 1).Item("Codigo") = Me.TextBox9.Text
            detAjustes.Rows(Me.Linea - 1).Item("Descripcion") = Me.TextBox10.Text
            detAjustes.Rows(Me.Linea - 1).Item("Cantidad") = Me.TxtMoneda3.Text

            detAjustes.Rows(Me.Linea - 1).Item("UltimoCosto") = Me.TxtMoneda18.Text
            detAjustes.Rows(Me.Linea - 1).Item("Costopromedio") = Me.TxtMoneda19.Text
            detAjustes.Rows(Me.Linea - 1).Item("Costo") = Me.TxtMoneda4.Text
            detAjustes.Rows(Me.Linea - 1).Item("Total") = Me.TxtMoneda6.Text
            detAjustes.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detAjustes.Rows(Me.Linea - 1).Item("CodProducto") = TextBox9.Tag
            Me.Linea = Nothing
            Me.EstadoDetalle = Nothing

        Else

            ' A new line is numbered count + 1, e.g. with 3 rows it gets "Lin" 4 and is filled at
            ' index 3.
            Dim lin As Integer = detAjustes.Rows.Count + 1
            fila = detAjustes.NewRow()
            fila("Lin") = lin
            detAjustes.Rows.Add(fila)

            detAjustes.Rows(lin - 1).Item("Codigo") = Me.TextBox9.Text 'Codigo
            detAjustes.Rows(lin - 1).Item("Descripcion") = Me.TextBox10.Text 'Descripcion
            detAjustes.Rows(lin - 1).Item("Cantidad") = Me.TxtMoneda3.Text
            detAjustes.Rows(lin - 1).Item("UltimoCosto") = Me.TxtMoneda18.Text
            detAjustes.Rows(lin - 1).Item("Costopromedio") = Me.TxtMoneda19.Text
            detAjustes.Rows(lin - 1).Item("Costo") = Me.TxtMoneda4.Text
            detAjustes.Rows(lin - 1).Item("Total") = Me.TxtMoneda6.Text
            detAjustes.Rows(lin - 1).Item("Eliminado") = 0
            detAjustes.Rows(lin - 1).Item("CodProducto") = TextBox9.Tag

        End If
        Me.MakeTotales()
    End Sub

    ''' <summary>
    ''' Only six of the table's columns are shown; "Costopromedio" appears under the header "Costo",
    ''' and the other cost fields stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tsNfacturas As New DataGridTableStyle
        tsNfacturas.MappingName = "detAjustes"
        tsNfacturas.AlternatingBackColor = System.Drawing.Color.LightGray
        tsNfacturas.AllowSorting = False

        Dim ColumnaFecha As New DataGridTextBoxColumn
        ColumnaFecha.MappingName = "Lin"
        ColumnaFecha.HeaderText = "Nº"
        ColumnaFecha.Width = 50
        tsNfacturas.GridColumnStyles.Add(ColumnaFecha)

        ColumnaFecha = New DataGridTextBoxColumn
        ColumnaFecha.MappingName = "Codigo"
        ColumnaFecha.HeaderText = "Producto"
        ColumnaFecha.Width = 150
        tsNfacturas.GridColumnStyles.Add(ColumnaFecha)

        ColumnaFecha = New DataGridTextBoxColumn
        ColumnaFecha.MappingName = "Descripcion"
        ColumnaFecha.HeaderText = ""
        ' The description column takes the form width left after the other columns (50 + 150 + 100
        ' × 3 = 500), e.g. a form 1000 wide gives it 380.
        ColumnaFecha.Width = Me.Width - 620
        tsNfacturas.GridColumnStyles.Add(ColumnaFecha)

        ColumnaFecha = New DataGridTextBoxColumn
        ColumnaFecha.MappingName = "Cantidad"
        ColumnaFecha.HeaderText = "Cantidad"
        ColumnaFecha.Width = 100
        ColumnaFecha.Alignment = HorizontalAlignment.Right
        tsNfacturas.GridColumnStyles.Add(ColumnaFecha)

        ColumnaFecha = New DataGridTextBoxColumn
        ColumnaFecha.MappingName = "Costopromedio"
        ColumnaFecha.HeaderText = "Costo"
        ColumnaFecha.Width = 100
        ColumnaFecha.Alignment = HorizontalAlignment.Right
        tsNfacturas.GridColumnStyles.Add(ColumnaFecha)

        ColumnaFecha = New DataGridTextBoxColumn
        ColumnaFecha.MappingName = "Total"
        ColumnaFecha.HeaderText = "Sub Total"
        ColumnaFecha.Width = 100
        ColumnaFecha.Alignment = HorizontalAlignment.Right
        tsNfacturas.GridColumnStyles.Add(ColumnaFecha)


        tsNfacturas.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so lines are changed only through the entry controls and
        ' `CargarLinea`.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsNfacturas)
    End Sub

    'Eventos para la Grilla Detalle
    Public Sub agregarNuevoDetalle()
        Me.limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies grid line `Linea` back into the entry controls and marks it as being edited, so the
    ''' next `agregarDetalle` overwrites it.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Me.Linea - 1)("Codigo")
        TextBox9.Tag = detAjustes.Rows(Me.Linea - 1)("CodProducto")
        TextBox10.Text = detAjustes.Rows(Me.Linea - 1)("Descripcion")
        ' The decimal restriction for the product is set on `TxtMoneda3` before the stored
        ' quantity is written into it.
        funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, 5, Principal.EmpCodigo, Me.Name)
        TxtMoneda3.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1)("Cantidad")))
        TxtMoneda4.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1)("Costo")))

        TxtMoneda18.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1)("UltimoCosto")))
        TxtMoneda19.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1)("CostoPromedio")))


        TxtMoneda6.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1)("Total")))
        Me.MakeTotales()
        Me.TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Validates the entry controls, rejects a barcode already in the detail, then saves the line
    ''' and rebinds the grid.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If funcion.validaCantidad(TextBox9.Tag, Me.TxtMoneda3.Text.Trim, Principal.EmpCodigo, Me.Name) Then
            Mensaje("No se admiten decimales para este producto", WinPopup1)
            TxtMoneda3.Text = "1"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If IsNumeric(TxtMoneda3.Text) = False Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' Only the two quantity failures set `txtFocus` to "nolimpia", which tells
            ' `txtFocus_GotFocus` to stop before moving focus away.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        Dim cant, i As Long
        cant = detAjustes.Rows.Count
        For i = 1 To cant
            If Me.EstadoDetalle = 2 And i <> Me.Linea Then
                If detAjustes.Rows(i - 1)("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If Me.EstadoDetalle = 0 Then
                    If detAjustes.Rows(i - 1)("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

            End If
        Next
        Me.MakeDataSet()
        Me.MakeDataStyle()
        Me.limpiarDetalle()
        If detAjustes.Rows.Count > 0 Then
            dgDetalle.DataSource = detAjustes
            Dim rowIndex As Integer = detAjustes.Rows.Count - 1
            Dim myCurrentCell As New DataGridCell(rowIndex, 0)
            Me.dgDetalle.CurrentCell = myCurrentCell
            ' Both radio buttons are locked while the detail has lines, since `RadioButton1`
            ' decides whether the stock check runs; they are released once the detail is empty.
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If

    End Sub

    Private Sub EliminarDetalle()
        Dim ds As DataSet
        Dim i As Integer

        ' `Linea` is set by a grid click, so nothing is deleted unless a line was selected first.
        If Me.Linea <> Nothing Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then

                ds = New DataSet
                i = Me.Linea - 1
                ' `Linea` is cleared before the delete so that a failure in the delete still
                ' leaves no line selected.
                Me.Linea = Nothing
                Try
                    detAjustes.Rows(i).Delete()

                Catch Ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try


                ' "Lin" is renumbered as position + 1, so the value `dgDetalle_MouseUp` reads from
                ' grid column 0 still maps to `Rows(Linea - 1)`.
                For i = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle = 0
                Me.MakeTotales()

            Else
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If

        ' The grid rebinding and radio-button lock mirror `agregarDetalle`, and also run when no
        ' line was selected.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim rowIndex As Integer = detAjustes.Rows.Count - 1
            Dim myCurrentCell As New DataGridCell(rowIndex, 0)
            Me.dgDetalle.CurrentCell = myCurrentCell
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else

            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If
        TextBox9.Focus()
    End Sub

#End Region

#Region " Eventos Detalle "
    ''' <summary>
    ''' Clicks are ignored while saving is disabled. The empty `Catch` means a click that fails,
    ''' e.g. one outside any row, leaves the entry controls as they were.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myGrid As DataGrid = DirectCast(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            ' Grid column 0 is "Lin", so `Linea` receives the 1-based line number used by
            ' `CargarLinea`, `MakeDataSet` and `EliminarDetalle`.
            Me.Linea = dgDetalle(myHitTest.Row, 0)
            dgDetalle.Select(myHitTest.Row)
            Me.CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling moves focus to the product box while editing is possible, otherwise to `cmdNuevo`.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
        Dim total, desc, montoDogs, montoDsc As Decimal
        Dim i As Integer
        ' Sums "Total" into `TxtMoneda12` and "Cantidad" into `TxtMoneda34`, e.g. lines (3, 37.5)
        ' and (2, 10) give 47.5 and 5.
        For i = 1 To detAjustes.Rows.Count
            montoDogs = detAjustes.Rows(i - 1)("Total")
            total = total + montoDogs
            montoDogs = detAjustes.Rows(i - 1)("Cantidad")
            montoDsc = montoDsc + montoDogs
        Next

        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        If desc > 0 Then
            TxtMoneda34.TextoSQL(desc)
        Else
            TxtMoneda34.TextoSQL(montoDsc)
        End If
        Exit Sub

    End Sub
#End Region

#Region "Focus"

    ''' <summary>
    ''' `txtFocus` carries a text marker between steps. "linea" runs `agregarDetalle`; the marker is
    ''' first set to "agregarNuevoDetalle()", so unless a quantity failure overwrote it with
    ''' "nolimpia", the second block clears the entry controls for the next line.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Me.agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Me.agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

#End Region

End Class
End Namespace
