' Validates and loads the fields of the stock-transfer confirmation form. Arrow keys move focus
' between fields, and Validated handlers check branch, voucher-type and currency codes through
' funcion. The voucher-type handler reads the printer name and next voucher number from DETPC,
' keyed by origin branch, voucher type and IpMaquina. Product entry finds an active product by
' barcode, blocks repeats in detTransferencias for products without expiry tracking, and converts
' costs when the product currency differs from the header currency. Quantity entry checks stock at
' the origin branch, and CargarDetalle rebuilds detTransferencias by staging each stored row in
' the entry fields.
Imports SentTransferencias.Transferencias
Imports BD.Datos
Imports System.Resources
Namespace Stock
Partial Public Class ConfirmaTransferencias
    Inherits System.Windows.Forms.Form

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        ' Only Up and Down are acted on; any other key is left to the control's normal handling.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()
            Case System.Windows.Forms.Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Unlike its neighbours this handler has no Handles clause, so it only runs if it is attached
    ''' to an event somewhere else.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The origin branch is checked against SUCURSAL, and whatever text the lookup returns is
        ' shown in WinPopup1.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        ' The Tag values are compared, not the typed text, so this relies on the lookups having
        ' filled both Tags; on a match the destination fields are cleared and focus goes back to
        ' the destination branch.
        If TextBox2.Tag = TextBox1.Tag Then
            Mensaje("Sucursal Destino tiene que ser diferente a la Sucursal Origen", WinPopup1)
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        ' Printer and numbering are only resolved while saving is possible and the voucher field
        ' can be edited.
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then
            If TextBox3.Tag <> 0 Then
                nomImpresora = ""
                Try  'obtenemos el nombre de la impresora
                    ' The condition ends in "AND IP", so IpMaquina becomes the last key and each
                    ' machine has its own DETPC row per branch and voucher type.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    ' A next number is suggested only when the save button reads "&Grabar", i.e.
                    ' for a new record.
                    If cmdGrabar.Text = "&Grabar" Then
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) = True Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        If TextBox4.Text <> "" Then
                            ' For example, ULTIMO 150 becomes 151; if RANGO2 is 150, then 151 >
                            ' 150 and the number is cleared, which the Finally block reports as
                            ' having no range.
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                TextBox4.Text = ""
                            End If
                        End If
                    End If
                Catch
                    ' After this Catch, Finally still runs and finds TextBox4 empty, so the range
                    ' message is shown as well.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' This runs on the success path and after the Catch, so an empty number always
                    ' resets the voucher type and returns focus.
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        ' A stored "0" is treated the same as no printer at all.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            ' The PrintDocument only tests whether the printer name is installed
                            ' and valid, and it is disposed right after the check.
                            Dim nuevaImpresora As New System.Drawing.Printing.PrintDocument()
                            nuevaImpresora.PrinterSettings.PrinterName = nomImpresora
                            If Not nuevaImpresora.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            nuevaImpresora.Dispose()
                        End If
                    End If
                End Try
            Else
                ' A voucher Tag of 0 means no valid type, so the printer and number are cleared.
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub ImprimirComprobante()
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control builds its own validation text, and this handler only displays it.
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        ' An empty currency code falls back to the default currency; otherwise the exchange rate
        ' of the entered currency is loaded.
        If cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text <> "" Then
            ' Only active products are matched; Val of the Tag is 0 when the barcode finds
            ' nothing.
            TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox6.Tag) <> 0 Then
                Dim i As Integer
                ' The loop counts from 1 while rows are indexed from 0, hence i - 1; the column
                ' name "codigo" still finds "Codigo" because DataRow name lookup falls back to a
                ' case-insensitive match.
                For i = 1 To detTransferencias.Rows.Count
                    ' When editing (EstadoDetalle 2) the line being edited is skipped. When adding
                    ' (0) every row is checked. For any other state there is no check.
                    ' Expiry-tracked products may repeat, since each line can carry a different
                    ' lot.
                    If EstadoDetalle = 2 And i <> Linea Then
                        If (detTransferencias.Rows(i - 1)("codigo") = TextBox6.Text) And manejavenc = 0 Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If (detTransferencias.Rows(i - 1)("codigo") = TextBox6.Text) And manejavenc = 0 Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                ' Expiry date and lot can only be edited for products that track expiry.
                If manejavenc = 0 Then
                    Fecha3.ReadOnly = True
                    TextBox36.ReadOnly = True
                Else
                    Fecha3.ReadOnly = False
                    TextBox36.ReadOnly = False
                End If
                ' The code assumes ProductoDatos returns at least one row for a found product.
                dtDatos = SentTransferencias.ProductoDatos(Val(TextBox6.Tag))
                TextBox7.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda8.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                ' The costs are read back from the formatted fields, so they carry the fields'
                ' formatting.
                Dim costo As Decimal = CDec(CType(TxtMoneda18.Text, String))
                Dim costoProm As Decimal = CDec(CType(TxtMoneda8.Text, String))
                ' When the product currency differs from the header currency, both costs become
                ' cost × TxtMoneda15 / TxtMoneda1; for example, a cost of 10 with 5 and 2 gives
                ' 25.
                If TextBox7.Tag <> TextBox5.Tag Then
                    Dim operando1, operando3 As Decimal
                    operando1 = CDec(CType(TxtMoneda15.Text, String))
                    operando3 = CDec(CType(TxtMoneda1.Text, String))
                    costo = (costo * operando1) / operando3
                    costoProm = (costoProm * operando1) / operando3
                End If
                ' TxtMoneda4 receives the converted last cost and TxtMoneda8 the converted
                ' average, while TxtMoneda18 keeps the unconverted last cost.
                TxtMoneda4.TextoSQL(costo)
                TxtMoneda8.TextoSQL(costoProm)
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                LimpiarDetalle()
                TextBox6.Focus()
            End If
        Else
            LimpiarDetalle()
            cmdGrabar.Focus()
        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' Nothing is checked or computed until both quantity and cost are filled.
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
        Else
            Dim cant As Decimal = CDec(CType(TxtMoneda3.Text, String))

            If cmdGrabar.Enabled Then
                Dim Existencia As Decimal
                ' For expiry-tracked products, stock is looked up by lot with the date moved to
                ' the last day of its month, built as day/month/year; a February of a non-leap
                ' year gives "28/2/" plus the year.
                If manejavenc = 1 Then
                    Dim valor, anho, numero As Integer, totalDia As String
                    valor = CType(Fecha3.Text, Date).Month
                    anho = CType(Fecha3.Text, Date).Year
                    numero = DateTime.DaysInMonth(anho, valor)
                    totalDia = numero & "/" & valor & "/" & anho
                    Existencia = SentTransferencias.ProductoSucursalVencimiento(Val(TextBox6.Tag), CLng(TextBox1.Tag), TextBox36.Text, totalDia)
                Else
                    Existencia = SentTransferencias.ProductoSucursal(Val(TextBox6.Tag), CLng(TextBox1.Tag))
                End If
                ' With no stock the quantity is cleared. A larger quantity is capped at the
                ' available stock: entering 12 with 8 in stock sets the field to 8, and the total
                ' waits for the next validation.
                If Existencia = 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                ElseIf cant > Existencia Then
                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                    TxtMoneda3.TextoSQL(Existencia)
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
                Dim precio As Decimal = CDec(CType(TxtMoneda4.Text, String))
                ' Decimal Math.Round rounds half to even, so 3 × 2.555 = 7.665 with two decimals
                ' gives 7.66.
                TxtMoneda5.TextoSQL(Math.Round((cant * precio), Candecimales))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the stored detail for transfer number TextBox8 at the destination branch in
    ''' TextBox2.Tag, using the entry fields as a staging area for each row before MakeDataSet and
    ''' LimpiarDetalle.
    ''' </summary>
    Public Sub CargarDetalle()
        detTransferencias.Rows.Clear()
        Dim dts As DataTable = SentTransferencias.DsRecorrerDetalle(Val(TextBox8.Text), CLng(TextBox2.Tag))
        LimpiarDetalle()
        Dim i As Integer
        Try
            For i = 0 To dts.Rows.Count - 1 Step 1
                TextBox6.Tag = dts.Rows(i)("CODPRODUCTO")
                TextBox6.Text = dts.Rows(i)("CODIGO")
                TextBox7.Text = dts.Rows(i)("DESCRIPCION")
                TextBox7.Tag = dts.Rows(i)("CODMONEDA")
                Fecha3.Text = dts.Rows(i)("VENCIMIENTO")
                TextBox36.Text = dts.Rows(i)("LOTE")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dts.Rows(i)("CANTIDAD"))
                TxtMoneda4.Text = CDec(dts.Rows(i)("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dts.Rows(i)("COSTOULTIMO"))
                TxtMoneda8.Text = CDec(dts.Rows(i)("COSTOPROMEDIO"))
                ' The total is recomputed from the stored quantity and last cost, not read from
                ' storage.
                TxtMoneda5.Text = Math.Round(CDec(dts.Rows(i)("CANTIDAD")) * CDec(dts.Rows(i)("COSTOULTIMO")), Candecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next
        Finally
            ' Finally binds the grid even if a row fails partway, so the rows loaded up to that
            ' point are still shown.
            MakeDataStyle()
            dgDetalle.DataSource = detTransferencias
            If detTransferencias.Rows.Count <> 0 Then
                Dim row As Integer = detTransferencias.Rows.Count - 1
                Dim cell As DataGridCell
                ' The current cell moves to the first column of the last row; an empty table
                ' instead clears the grid's styles and data source.
                cell = New DataGridCell(row, 0)
                dgDetalle.CurrentCell = cell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        ' MakeTable replaces detTransferencias with a new empty table. Quantity, costs, total,
        ' expiry and lot are stored as String, so they keep the text of the form fields, and the
        ' columns are added in a different order from their declaration.
        Dim Lin, codigo, codProducto, Producto, Cantidad, Costo, CostoPro, total, vencimiento, lote As System.Data.DataColumn
        detTransferencias = New DataTable("detTransferencias")
        Lin = New DataColumn("Lin", GetType(Long)) ' numero de linea
        codigo = New DataColumn("Codigo", GetType(String))
        codProducto = New DataColumn("CodProducto", GetType(Long))
        Producto = New DataColumn("Descripcion", GetType(String))
        Cantidad = New DataColumn("Cantidad", GetType(String))
        Costo = New DataColumn("CostoUltimo", GetType(String))
        CostoPro = New DataColumn("CostoPromedio", GetType(String))
        total = New DataColumn("Total", GetType(String))
        vencimiento = New DataColumn("vencimiento", GetType(String))
        lote = New DataColumn("Lote", GetType(String))

        detTransferencias.Columns.Add(Lin)
        detTransferencias.Columns.Add(Producto)
        detTransferencias.Columns.Add(codProducto)
        detTransferencias.Columns.Add(codigo)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(Costo)
        detTransferencias.Columns.Add(CostoPro)
        detTransferencias.Columns.Add(total)
        detTransferencias.Columns.Add(vencimiento)
        detTransferencias.Columns.Add(lote)
    End Sub

End Class
End Namespace
