' Handles the inventory movement entry form. It checks the voucher type, reads the next voucher
' number and the printer from DETPC for this machine, looks up products by barcode, converts costs
' into the document currency and computes each line total. It also loads a saved movement's lines
' into the in-memory table detInventario that feeds dgDetalle. Every detail line is staged in the
' entry controls (TextBox9, TextBox10, TxtMoneda3/4/6/18, Fecha3, TextBox36) and then written by
' MakeDataSet. Line entry shares the state EstadoDetalle, Linea, manejavenc, _Complementario and
' _CodProducto, and MakeDataSet adds a new row or updates row Linea depending on EstadoDetalle.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Inventario_Vital
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Shows whatever message the dependent-table lookup returns. Right after, any type other
        ' than "INV" is rejected and the code, its Tag and its label are reset.
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo), WinPopup1)
        If TextBox3.Text <> "INV" Then
            TextBox3.Text = ""
            TextBox3.Tag = 0
            Label20.Text = ""
            Principal.Mensaje("Solo puede cargar como tipo de comprobante INV", WinPopup1)
            TextBox3.Focus()
        Else
            ' The next number is only worked out while saving is enabled, the field is editable
            ' and the form is not in modify mode, which is shown by the "&Grabar Mod." caption.
            If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
                If cmdGrabar.Text <> "&Grabar Mod." Then
                    If TextBox3.Tag <> 0 Then
                        Principal.nomImpresora = ""
                        Try
                            ' The DETPC filter is matched on branch, voucher code and this
                            ' machine's IP. The clause ends in "AND IP" and the IP value is passed
                            ' as a separate argument.
                            Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                            ' ULTIMO is read only when a DETPC row exists for this machine;
                            ' otherwise the number stays blank and is reported as having no range.
                            If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) = True Then
                                TextBox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                            Else
                                TextBox4.Text = ""
                            End If
                            If TextBox4.Text <> "" Then
                                ' The next number is the last one plus one. For example, ULTIMO
                                ' 150 gives 151, and if RANGO2 is 150 the number is blanked
                                ' because the range is used up.
                                TextBox4.Text = Val(TextBox4.Text) + 1
                                If Val(TextBox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                                    TextBox4.Text = ""
                                End If
                            End If
                        Catch
                            ' Besides the message, the Catch blanks TextBox4, so the Finally below
                            ' also reports "no range" and resets the voucher fields.
                            Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                            Principal.nomImpresora = ""
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox4.Text = ""
                        Finally
                            ' Finally runs on both success and failure. A blank number always
                            ' clears the voucher and printer, while a number that is present goes
                            ' on to the printer check.
                            If TextBox4.Text = "" Then
                                Principal.Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                                Principal.nomImpresora = ""
                                TextBox3.Tag = 0
                                TextBox3.Text = ""
                                Label20.Text = ""
                                TextBox4.Text = ""
                                TextBox3.Focus()
                            Else
                                ' A printer name of "0" counts the same as an empty one.
                                If Principal.nomImpresora = "" Or Principal.nomImpresora = "0" Then
                                    Principal.Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                                Else
                                    ' The PrintDocument is created only to ask
                                    ' PrinterSettings.IsValid about the configured name. An
                                    ' invalid name clears nomImpresora so that later code sees no
                                    ' printer.
                                    Dim documento As New PrintDocument()
                                    documento.PrinterSettings.PrinterName = Principal.nomImpresora
                                    If Not documento.PrinterSettings.IsValid Then
                                        Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                                        Principal.nomImpresora = ""
                                    End If
                                    documento.Dispose()
                                End If
                            End If
                        End Try
                    Else
                        ' A Tag of 0 means the voucher lookup failed, so no printer or number is
                        ' kept.
                        Principal.nomImpresora = ""
                        TextBox4.Text = ""
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' An empty barcode ends line entry and sends focus to the save button.
        If TextBox9.Text = "" Then
            LimpiarDetalle()
            cmdGrabar.Focus()
        Else
            ' A movement holds at most 10 grid rows, and the user must save before entering more.
            If dgDetalle.VisibleRowCount < 10 Then
                ' Both lookups add PRODUCTOACTIVO = 1 to the company filter. A Tag of 0 therefore
                ' means the barcode is unknown or the product is inactive.
                TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")
                manejavenc = Principal.funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")
                If Val(TextBox9.Tag) = 0 Then
                    Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                    LimpiarDetalle()
                    TextBox9.Focus()
                Else
                    ' Products without expiry tracking lock both expiry and lot. For tracked
                    ' products only the expiry is unlocked here, and TextBox36 keeps its current
                    ' state.
                    If manejavenc = 0 Then
                        Fecha3.ReadOnly = True
                        TextBox36.ReadOnly = True
                    Else
                        Fecha3.ReadOnly = False
                    End If
                    ' Product data is loaded only for a new line (state 0). When an existing line
                    ' is being edited, its values are kept.
                    If EstadoDetalle = 0 Then
                        dtDatos = sentInventario.ProductoDatos(TextBox9.Tag)
                        TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()
                        TxtMoneda4.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                        TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                        ' If the product currency (TextBox10.Tag) differs from the document
                        ' currency (TextBox6.Tag), the raw last cost is shown with 2 decimals
                        ' before conversion.
                        If TextBox10.Tag <> TextBox6.Tag Then
                            TxtMoneda4.TxtMonedaDecimales = 2
                        Else
                            TxtMoneda4.TxtMonedaDecimales = canDecimales
                        End If
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        If TextBox10.Tag <> TextBox6.Tag Then
                            costo = TxtMoneda4.Text
                            cotiproducto = TxtMoneda15.Text
                            cotizacion = TxtMoneda1.Text
                            ' Converts into the document currency as cost × product rate ÷
                            ' document rate. For example, 10 × 4000 ÷ 1 gives 40000, rounded to
                            ' canDecimales. The average cost below is converted without rounding.
                            TxtMoneda4.TextoSQL(Math.Round(costo * cotiproducto / cotizacion, canDecimales))
                            costo = TxtMoneda18.Text
                            TxtMoneda18.TextoSQL(costo * cotiproducto / cotizacion)
                        End If
                    End If
                    ' The check against other inventories runs only before complement mode starts.
                    ' Once _Complementario is 1, only the product stored in _CodProducto is
                    ' accepted.
                    If _CodProducto = 0 And _Complementario = 0 Then
                        CargaComplementoInventario()
                    Else
                        If TextBox9.Tag <> _CodProducto And _Complementario = 1 Then
                            Principal.Mensaje("Solo Puede cargar el codigo del producto a ser Complementado", WinPopup1)
                            LimpiarDetalle()
                            TextBox9.Focus()
                        End If
                    End If
                End If
            Else
                Principal.Mensaje("Solo puede cargar hasta 10 items!" & vbCrLf & "Grabe el movimiento para poder continuar!", WinPopup1)
                LimpiarDetalle()
                TextBox9.Focus()
            End If
        End If
    End Sub
    Public Sub CargaComplementoInventario()
        ' Replaces the table with the quantity already counted for this product, branch and
        ' _Apertura in other inventories.
        dtInv.Rows.Clear()
        dtInv = sentInventario.VerificarInventario_2(TextBox9.Tag, Principal.SucCodigo, _Apertura)
        If dtInv.Rows.Count >= 0 Then
            ' When the grid already has lines, a product counted elsewhere is refused outright.
            ' With an empty grid the user may confirm, which turns on complement mode for this
            ' product alone.
            If detInventario.Rows.Count - 1 >= 0 Then
                If dtInv.Rows(0).Item("CANTIDAD") <> 0 Then
                    ' Removing ",00000" trims zero decimals from comma-decimal text, so "12,00000"
                    ' is shown as "12".
                    MessageBox.Show("Ya ha cargado este Producto en otro Inventario con Cantidad Total: " & dtInv.Rows(0).Item("CANTIDAD").ToString.Replace(",00000", "") & ". ", "Inventario", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    LimpiarDetalle()
                    TextBox9.Focus()
                End If
            Else
                If dtInv.Rows(0).Item("CANTIDAD") <> 0 Then
                    If MessageBox.Show("Ya ha cargado este Producto en otro Inventario con Cantidad Total: " & dtInv.Rows(0).Item("CANTIDAD").ToString.Replace(",00000", "") & ". " & vbCrLf & "¿Desea Continuar?", "Inventario", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        _Complementario = 1
                        _CodProducto = TextBox9.Tag
                    Else
                        LimpiarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Line total = quantity (TxtMoneda3, held in costo) × unit cost (TxtMoneda4, held in
    ''' cotizacion), rounded to canDecimales; for example, 3 × 2.50 = 7.50. Nothing is computed if
    ''' either field is blank.
    ''' </summary>
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Dim cotizacion, costo As Decimal
        costo = TxtMoneda3.Text
        cotizacion = TxtMoneda4.Text
        TxtMoneda6.TextoSQL(Math.Round(costo * cotizacion, canDecimales))
    End Sub
    ''' <summary>
    ''' Shows the message the date control leaves after its own validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub
    ''' <summary>
    ''' Same calculation as when leaving the cost field, so editing either quantity or cost
    ''' refreshes TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        End If
        Dim cotizacion, costo As Decimal
        costo = TxtMoneda3.Text
        cotizacion = TxtMoneda4.Text
        TxtMoneda6.TextoSQL(Math.Round(costo * cotizacion, canDecimales))
    End Sub
    ''' <summary>
    ''' The Up and Down arrows move focus between header fields in a fixed cycle.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                RadioButton1.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down goes to the expiry date only for products with expiry tracking; other products go
    ''' straight to the quantity.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                If manejavenc = 1 Then
                    Fecha3.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up mirrors the TextBox9 rule: tracked products go back to the lot field, others back to the
    ''' barcode.
    ''' </summary>
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If manejavenc = 1 Then
                    TextBox36.Focus()
                Else
                    TextBox9.Focus()
                End If
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down from the cost field goes back to the barcode so the next line can be entered.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the saved lines of movement number TextBox1. Each row is staged in
    ''' the entry controls and appended through MakeDataSet, so this relies on EstadoDetalle not
    ''' being 2; otherwise the first row would overwrite line Linea.
    ''' </summary>
    Public Sub CargarDetalle()
        Dim i As Integer
        detInventario.Rows.Clear()
        Dim dtRecDet As DataTable = sentInventario.DsRecorrerDetalle(CLng(Val(TextBox1.Text)))
        LimpiarDetalle()
        Try
            For i = 0 To dtRecDet.Rows.Count - 1
                TextBox9.Tag = dtRecDet.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtRecDet.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtRecDet.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dtRecDet.Rows(i).Item("CODMONEDA")
                TextBox36.Text = dtRecDet.Rows(i).Item("LOTE")
                Fecha3.Text = dtRecDet.Rows(i).Item("VENCIMIENTO")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dtRecDet.Rows(i).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(dtRecDet.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda18.Text = CDec(dtRecDet.Rows(i).Item("COSTOPROMEDIO"))
                ' The total is recomputed from the stored quantity and last cost rather than read
                ' from the database.
                TxtMoneda6.Text = Math.Round(CDec(dtRecDet.Rows(i).Item("CANTIDAD")) * CDec(dtRecDet.Rows(i).Item("COSTOULTIMO")), canDecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                MakeDataSet()
                LimpiarDetalle()
            Next
        Finally
            ' The grid is rebound even if the loop fails. An empty table clears the styles and
            ' data source; otherwise the current cell moves to the last row, column 0.
            MakeDataStyle()
            dgDetalle.DataSource = detInventario
            If detInventario.Rows.Count = 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            Else
                Dim b As Integer = detInventario.Rows.Count - 1
                Dim a As New DataGridCell(b, 0)
                dgDetalle.CurrentCell = a
            End If

        End Try
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Builds the empty detail table. The amounts and the expiry are String columns so they hold
    ''' the formatted text shown in the grid, and Lin is a 1-based line number.
    ''' </summary>
    Private Sub MakeTable()
        Dim dCantidad As DataColumn
        Dim dCodigo As DataColumn
        Dim dCodigoProducto As DataColumn
        Dim dDescripcion As DataColumn
        Dim dLin As DataColumn
        Dim dUltimoCosto As DataColumn
        Dim dCostoPromedio As DataColumn
        Dim dTotal As DataColumn
        Dim dVencimiento As DataColumn
        Dim dLote As DataColumn
        detInventario = New DataTable("detInventario")
        dLin = New DataColumn("Lin", GetType(Long))
        dCodigo = New DataColumn("Codigo", GetType(String))
        dCodigoProducto = New DataColumn("CodProducto", GetType(Long))
        dDescripcion = New DataColumn("Descripcion", GetType(String))
        dCantidad = New DataColumn("Cantidad", GetType(String))
        dUltimoCosto = New DataColumn("UltimoCosto", GetType(String))
        dCostoPromedio = New DataColumn("CostoPromedio", GetType(String))
        dTotal = New DataColumn("Total", GetType(String))
        dVencimiento = New DataColumn("Vencimiento", GetType(String))
        dLote = New DataColumn("Lote", GetType(String))
        detInventario.Columns.Add(dLin)
        detInventario.Columns.Add(dCodigo)
        detInventario.Columns.Add(dDescripcion)
        detInventario.Columns.Add(dCantidad)
        detInventario.Columns.Add(dCodigoProducto)
        detInventario.Columns.Add(dCostoPromedio)
        detInventario.Columns.Add(dUltimoCosto)
        detInventario.Columns.Add(dTotal)
        detInventario.Columns.Add(dVencimiento)
        detInventario.Columns.Add(dLote)
    End Sub
    ''' <summary>
    ''' State 2 overwrites row Linea (1-based) and returns to new-line state. Any other state
    ''' appends a row with Lin = count + 1; for example, with 3 rows the new one gets Lin 4 at index
    ''' 3. Totals are refreshed either way.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim filas As Integer
        Dim nuevaFila As DataRow
        If EstadoDetalle = 2 Then
            detInventario.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detInventario.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detInventario.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda4.Text
            detInventario.Rows(Me.Linea - 1)("CostoPromedio") = TxtMoneda18.Text
            detInventario.Rows(Me.Linea - 1)("CodProducto") = TextBox9.Tag
            detInventario.Rows(Me.Linea - 1)("Total") = TxtMoneda6.Text
            ' "VENCIMIENTO" and "LOTE" still find the "Vencimiento" and "Lote" columns, because a
            ' DataTable falls back to a case-insensitive column name lookup.
            detInventario.Rows(Me.Linea - 1)("VENCIMIENTO") = Fecha3.Text
            detInventario.Rows(Me.Linea - 1)("LOTE") = TextBox36.Text
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            filas = detInventario.Rows.Count + 1
            nuevaFila = detInventario.NewRow
            nuevaFila("Lin") = filas
            detInventario.Rows.Add(nuevaFila)
            detInventario.Rows(filas - 1)("Codigo") = TextBox9.Text
            detInventario.Rows(filas - 1)("Descripcion") = TextBox10.Text
            detInventario.Rows(filas - 1)("Cantidad") = TxtMoneda3.Text
            detInventario.Rows(filas - 1)("UltimoCosto") = TxtMoneda4.Text
            detInventario.Rows(filas - 1)("CostoPromedio") = TxtMoneda18.Text
            detInventario.Rows(filas - 1)("CodProducto") = TextBox9.Tag
            detInventario.Rows(filas - 1)("Total") = TxtMoneda6.Text
            detInventario.Rows(filas - 1)("LOTE") = TextBox36.Text
            detInventario.Rows(filas - 1)("VENCIMIENTO") = Fecha3.Text
        End If
        MakeTotales()
    End Sub
End Class
End Namespace
