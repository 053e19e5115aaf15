' Manages the line items of a purchase order form: field validation, loading lines from a saved
' order or from a restock order, and adding or editing lines in the in-memory table detOrdenCompra
' shown in dgDetalle. Each line passes through the entry controls: TextBox9/TextBox10 hold the
' product, TxtMoneda3 the quantity, TxtMoneda4 the cost, TxtMoneda19 the VAT percent and
' TxtMoneda5 the subtotal. MakeDataSet then copies these controls into the table, and
' limpiarDetalle is called before the next line. EstadoDetalle and Linea are shared state:
' CargarLinea sets EstadoDetalle to 2 for the row at Linea, so the next MakeDataSet overwrites
' that row instead of appending one. detOrdenCompra must already exist, with the columns MakeTable
' gives it, before any of this runs.
Namespace Stock
Partial Public Class OrdenCompraReposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the subtotal as quantity times cost, rounded to Candecimales places. For example,
    ''' 3 × 12.345 with Candecimales = 2 gives 37.04. TxtMoneda3_Validated does the same, so editing
    ''' either field refreshes the subtotal. The recalculation runs only while cmdGrabar is enabled
    ''' and both fields hold text.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled Then
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
            Dim cant As Decimal = CDec(TxtMoneda3.Text)
            Dim cost As Decimal = CDec(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(Decimal.Round(Decimal.Multiply(cant, cost), Candecimales))
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message Fecha1 reports after its own validation.
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Checks the transport code typed in TextBox7 against the TIPOTRANSPORTE table for the
        ' current company. Label29 and cmdGrabar are passed to the check, and its returned text is
        ' shown in the popup.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODTRANSPORTE", "TIPOTRANSPORTE", "DESTRANSPORTE", "NUMTRANSPORTE", CStr(Principal.EmpCodigo)), WinPopup1)
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled Then
            If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
            Dim cant As Decimal = CDec(TxtMoneda3.Text)
            Dim cost As Decimal = CDec(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(Decimal.Round(Decimal.Multiply(cant, cost), Candecimales))
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' Validates the branch code against SUCURSAL, then resolves which branch this one belongs
        ' to.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(Principal.EmpCodigo)), WinPopup1)

        If TextBox17.Text <> "" Then
            ' ISNULL turns a missing parent branch into 0, so a NULL column and an explicit 0 are
            ' treated alike.
            codSucursalPertenece = Principal.funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", CStr(Val(TextBox17.Tag)), Principal.EmpCodigo)
            ' A branch with no parent is taken as belonging to itself, so codSucursalPertenece
            ' falls back to TextBox17.Tag.
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox17.Tag
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the saved order whose number is in TextBox1. Each stored row is
    ''' pushed through the entry controls and appended by MakeDataSet, the same path a hand-typed
    ''' line takes. MakeDataSet appends only while EstadoDetalle is not 2.
    ''' </summary>
    Public Sub CargarDetalle()
        detOrdenCompra.Rows.Clear()

        Dim Recorrer_Detalle As DataTable = sentOrdenCompra.DsRecorrerDetalle(Val(TextBox1.Text))

        limpiarDetalle()

        Try
            Dim element As Integer
            For element = 0 To Recorrer_Detalle.Rows.Count - 1
                TextBox9.Tag = Recorrer_Detalle.Rows(element).Item("CODPRODUCTO")
                TextBox9.Text = Recorrer_Detalle.Rows(element).Item("CODIGOBARRA")
                TextBox10.Text = Recorrer_Detalle.Rows(element).Item("DESPRODUCTO")
                TextBox10.Tag = Recorrer_Detalle.Rows(element).Item("CODMONEDA")

                ' Both calls run after TextBox10.Tag receives the product's currency and before
                ' the amounts are set.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda3.Text = CDec(Recorrer_Detalle.Rows(element).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(Recorrer_Detalle.Rows(element).Item("COSTO"))
                TxtMoneda18.Text = CDec(Recorrer_Detalle.Rows(element).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(Recorrer_Detalle.Rows(element).Item("PORCENTAJEIVA"))
                ' The subtotal is recalculated from CANTIDAD and COSTO and rounded, rather than
                ' read from the stored row.
                TxtMoneda5.Text = Decimal.Round(Decimal.Multiply(CDec(Recorrer_Detalle.Rows(element).Item("CANTIDAD")), CDec(Recorrer_Detalle.Rows(element).Item("COSTO"))), Candecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)

                MakeDataSet()

                limpiarDetalle()
            Next
        Catch ex As Exception
            Mensaje(ex.Message, WinPopup1)

        Finally
            ' The Finally block runs whether or not the load failed. It selects the last line when
            ' rows exist; otherwise it clears the grid's styles and binding.
            MakeDataStyle()
            dgDetalle.DataSource = detOrdenCompra
            If detOrdenCompra.Rows.Count <> 0 Then
                Dim Fila As Integer = detOrdenCompra.Rows.Count - 1
                Dim eventoFilaDg As New DataGridCell(Fila, 0)
                dgDetalle.CurrentCell = eventoFilaDg
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Builds the order lines from the restock order whose code is in TextBox5.Tag. It also
    ''' collects expiry-date rows for products that track expiry.
    ''' </summary>
    Public Sub CargarDetalleReposicion()
        detOrdenCompra.Rows.Clear()
        dtVencimiento.Rows.Clear()

        Dim Recorrer_Detalle As DataTable = sentOrdenCompra.DsDetalleReposicion(Val(TextBox5.Tag))
        limpiarDetalle()

        Try
            Dim element As Integer
            Dim can As Decimal
            Dim maneja As String
            Dim i As Integer

            For element = 0 To Recorrer_Detalle.Rows.Count - 1
                TextBox9.Tag = Recorrer_Detalle.Rows(element).Item("CODPRODUCTO")
                TextBox9.Text = Recorrer_Detalle.Rows(element).Item("CODIGO")
                TextBox10.Text = Recorrer_Detalle.Rows(element).Item("DESPRODUCTO")
                TextBox10.Tag = Recorrer_Detalle.Rows(element).Item("CODMONEDA")

                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                can = 0
                ' Totals the quantities every branch requested for this product in this restock
                ' order.
                can = CDec(funcion.ExecuteScalar("SELECT SUM(CANTPEDIDO) FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION=" & CLng(Val(TextBox5.Tag)) & " AND CODPRODUCTO = " & CLng(Val(TextBox9.Tag)) & ""))

                ' The larger of the branch total and the row's CANTIDAD becomes the quantity. For
                ' example, branch requests of 4 and 6 against a CANTIDAD of 8 give 10.
                If can > CDec(Recorrer_Detalle.Rows(element).Item("CANTIDAD")) Then
                    TxtMoneda3.Text = can
                Else
                    TxtMoneda3.Text = CDec(Recorrer_Detalle.Rows(element).Item("CANTIDAD"))
                End If

                ' Unlike CargarDetalle, ULTIMOCOSTO goes into the editable cost TxtMoneda4 here,
                ' and COSTO goes into TxtMoneda18.
                TxtMoneda18.Text = CDec(Recorrer_Detalle.Rows(element).Item("COSTO"))
                TxtMoneda4.Text = CDec(Recorrer_Detalle.Rows(element).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(Recorrer_Detalle.Rows(element).Item("PORCENTAJEIVA"))
                ' The subtotal is computed from the quantity chosen above and the cost placed
                ' in TxtMoneda4.
                TxtMoneda5.Text = Decimal.Round(Decimal.Multiply(CDec(TxtMoneda3.Text), CDec(TxtMoneda4.Text)), Candecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)

                maneja = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & CLng(Val(TextBox9.Tag)) & "")

                ' MANEJAVENC = 1 marks a product that tracks expiry dates. CDbl throws on a
                ' non-numeric result, which ends the whole load through the outer handler.
                If CDbl(maneja) = 1 Then
                    Try
                        ' dtVencimiento is replaced by the product's expiry rows, so the Clear at
                        ' the top of the method only affects the table held before the first
                        ' replacement.
                        dtVencimiento = SentEstadistico.DsRecorrerVencimiento(TextBox9.Tag)
                        For i = 0 To dtVencimiento.Rows.Count - 1
                            codproductoVEN = dtVencimiento.Rows(i).Item("CODPRODUCTO")
                            sucursalVEN = dtVencimiento.Rows(i).Item("SUCURSAL")
                            cantidadVEN = dtVencimiento.Rows(i).Item("CANTIDAD")
                            vencimientoVEN = dtVencimiento.Rows(i).Item("FECHAVCTO")
                            ' Each expiry row is staged in the codproductoVEN, sucursalVEN,
                            ' cantidadVEN and vencimientoVEN fields before makedatasetVencimiento
                            ' is called.
                            makedatasetVencimiento()
                        Next
                    Catch ex As Exception

                    End Try
                End If

                MakeDataSet()

                limpiarDetalle()
            Next
        Catch ex As Exception
            Mensaje(ex.Message, WinPopup1)

        Finally
            MakeStyleVencimiento()
            If detVencimiento.Rows.Count <> 0 Then
                dgVencimientos.DataSource = detVencimiento
                Dim Fila As Integer = detVencimiento.Rows.Count - 1
                ' The expiry grid selects its first row, unlike the detail grid, which selects the
                ' last.
                Dim eventoFilaDg As New DataGridCell(0, 0)
                dgVencimientos.CurrentCell = eventoFilaDg
            Else
                dgVencimientos.TableStyles.Clear()
                dgVencimientos.DataSource = Nothing
            End If

            MakeDataStyle()
            dgDetalle.DataSource = detOrdenCompra
            If detOrdenCompra.Rows.Count <> 0 Then
                Dim Fila As Integer = detOrdenCompra.Rows.Count - 1
                Dim eventoFilaDg As New DataGridCell(Fila, 0)
                dgDetalle.CurrentCell = eventoFilaDg
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Quantity, cost, VAT and total are stored as String, so they hold the text from the entry
    ''' controls. Code that reads them, such as CargarLinea, converts them back to Decimal. Columns
    ''' are added in a different order than they are declared; Eliminado comes right after
    ''' Descripcion.
    ''' </summary>
    Private Sub MakeTable()
        detOrdenCompra = New DataTable("detOrdenCompra")
        Dim tabla1 As New DataColumn("Lin", GetType(Long))
        Dim tabla2 As New DataColumn("Codigo", GetType(String))
        Dim tabla22 As New DataColumn("CodProducto", GetType(Long))
        Dim tabla3 As New DataColumn("Descripcion", GetType(String))
        Dim tabla4 As New DataColumn("Cantidad", GetType(String))
        Dim tabla5 As New DataColumn("Costo", GetType(String))
        Dim tabla51 As New DataColumn("Poriva", GetType(String))
        Dim tabla52 As New DataColumn("Total", GetType(String))
        Dim tabla6 As New DataColumn("Eliminado", GetType(Short))
        Dim tabla7 As New DataColumn("CodMoneda", GetType(Long))
        detOrdenCompra.Columns.Add(tabla1)
        detOrdenCompra.Columns.Add(tabla2)
        detOrdenCompra.Columns.Add(tabla3)
        detOrdenCompra.Columns.Add(tabla6)
        detOrdenCompra.Columns.Add(tabla22)
        detOrdenCompra.Columns.Add(tabla4)
        detOrdenCompra.Columns.Add(tabla5)
        detOrdenCompra.Columns.Add(tabla51)
        detOrdenCompra.Columns.Add(tabla52)
        detOrdenCompra.Columns.Add(tabla7)
    End Sub

    ''' <summary>
    ''' With EstadoDetalle = 2, the row at the 1-based index Linea is overwritten, and both flags
    ''' return to 0. Otherwise a row is appended whose Lin is the row count plus one. For example,
    ''' with 3 rows the new row gets Lin 4 at index 3. CodMoneda is read from PRODUCTOS, not from
    ''' TextBox10.Tag. MakeTotales runs after either path.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detOrdenCompra.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(Linea - 1)("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            detOrdenCompra.Rows(Linea - 1)("Eliminado") = 0
            detOrdenCompra.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detOrdenCompra.Rows(Linea - 1)("CodMoneda") = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim row As DataRow
            Dim List As Integer
            List = detOrdenCompra.Rows.Count + 1
            row = detOrdenCompra.NewRow
            row("Lin") = List
            detOrdenCompra.Rows.Add(row)
            detOrdenCompra.Rows(List - 1)("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(List - 1)("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(List - 1)("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(List - 1)("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(List - 1)("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(List - 1)("Total") = TxtMoneda5.Text
            detOrdenCompra.Rows(List - 1)("Eliminado") = 0
            detOrdenCompra.Rows(List - 1)("CodProducto") = TextBox9.Tag
            detOrdenCompra.Rows(List - 1)("CodMoneda") = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Only Lin, Codigo, Descripcion, Cantidad, Costo and Total get column styles, so Eliminado,
    ''' CodProducto, Poriva and CodMoneda stay hidden. MappingName must match the table name given
    ''' in MakeTable, or the style is not applied.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dgColumn As DataGridTextBoxColumn
        Dim tableStyle As New DataGridTableStyle
        With tableStyle
            .MappingName = "detOrdenCompra"
            .AlternatingBackColor = Color.LightGray
            .AllowSorting = False
            dgColumn = New DataGridTextBoxColumn
            With dgColumn
                .MappingName = "Lin"
                .HeaderText = "Nº"
                .Width = 50
            End With
            .GridColumnStyles.Add(dgColumn)
            dgColumn = New DataGridTextBoxColumn
            With dgColumn
                .MappingName = "Codigo"
                .HeaderText = "Producto"
                .Width = 150
            End With
            .GridColumnStyles.Add(dgColumn)
            dgColumn = New DataGridTextBoxColumn
            With dgColumn
                .MappingName = "Descripcion"
                .HeaderText = ""
                ' The fixed columns take 500 pixels in total (50 + 150 + 3 × 100). The description
                ' takes the form width minus 620; a 1000-pixel form gives 380.
                .Width = Me.Width - 620
            End With
            .GridColumnStyles.Add(dgColumn)

            dgColumn = New DataGridTextBoxColumn
            With dgColumn
                .MappingName = "Cantidad"
                .HeaderText = "Cantidad"
                .Width = 100
                .Alignment = HorizontalAlignment.Right
            End With
            .GridColumnStyles.Add(dgColumn)
            dgColumn = New DataGridTextBoxColumn
            With dgColumn
                .MappingName = "Costo"
                .HeaderText = "Costo"
                .Width = 100
                .Alignment = HorizontalAlignment.Right
            End With
            .GridColumnStyles.Add(dgColumn)
            dgColumn = New DataGridTextBoxColumn
            With dgColumn
                .MappingName = "Total"
                .HeaderText = "Sub Total"
                .Width = 100
                .Alignment = HorizontalAlignment.Right
            End With
            .GridColumnStyles.Add(dgColumn)
            .SelectionBackColor = Color.PaleGreen
        End With
        dgDetalle.ReadOnly = True
        ' The style collection is cleared first, so repeated calls replace the style instead of
        ' adding another one for the same table.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tableStyle)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Loads line Linea back into the entry controls for editing, and requires Linea to be between
    ''' 1 and the row count. The stored strings convert implicitly to Decimal here. Setting
    ''' EstadoDetalle to 2 makes the next MakeDataSet overwrite this row.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detOrdenCompra.Rows(Linea - 1)("CodProducto")
        TextBox9.Text = detOrdenCompra.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detOrdenCompra.Rows(Linea - 1)("Descripcion")
        Dim cant As Decimal = detOrdenCompra.Rows(Linea - 1)("Cantidad")
        Dim cost As Decimal = detOrdenCompra.Rows(Linea - 1)("Costo")
        Dim Tot As Decimal = detOrdenCompra.Rows(Linea - 1)("Total")
        TxtMoneda3.Text = cant
        TxtMoneda4.Text = cost
        TxtMoneda5.Text = Tot
        ' The bindings are cleared before TextoSQL is called on each amount control.
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        MakeTotales()
        EstadoDetalle = 2
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Checks the entry fields, then appends the line or overwrites the edited one. Blank quantity
    ''' or cost becomes 0, and 0 is then rejected. On rejection, txtFocus is set to "nolimpia",
    ''' focus moves to the field, and the entry is kept.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If CDbl(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        ElseIf CDbl(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
        Else
            MakeDataSet()
            MakeDataStyle()
            dgDetalle.DataSource = detOrdenCompra

            ' Once the order has lines, TextBox6, TxtMoneda1 and TxtMoneda2 become read-only.
            If detOrdenCompra.Rows.Count > 0 Then
                TextBox6.ReadOnly = True
                TxtMoneda1.ReadOnly = True
                TxtMoneda2.ReadOnly = True
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            limpiarDetalle()
        End If
    End Sub
End Class
End Namespace
