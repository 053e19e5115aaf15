' Manages the line items of a wholesale sale form and the instalment schedule for paying it, all
' held in in-memory DataTables. agregarDetalle validates the entry fields, checks average
' container weight against the product's limits, then rebinds detVentas to dgDetalle through
' MakeDataStyle. CargarLinea loads a chosen line back into the same fields and sets EstadoDetalle
' to 2, which EliminarDetalle relies on to also drop that line's envase and regalo rows. Line
' numbers (Lin) are shared keys between detVentas, dtEnvase and dtTDJRegalo. GeneraCuotas and
' CargaFacturaCobrar fill detCobranza one row at a time through MakeDataSetCobranza.
Imports System.Data
Imports System.Windows.Forms
Imports Funcion

Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataStyle()
        ' The style only applies to the grid if MappingName equals the bound table's name, here
        ' detVentas.
        Dim TablaEstilo As New DataGridTableStyle
        TablaEstilo.MappingName = "detVentas"
        TablaEstilo.AlternatingBackColor = Color.LightGray
        TablaEstilo.AllowSorting = False

        'Lin
        Dim Columna As New DataGridTextBoxColumn
        Columna.MappingName = "Lin"
        Columna.HeaderText = "N°"
        Columna.Width = 30

        TablaEstilo.GridColumnStyles.Add(Columna)

        'CodigoBarra
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CodigoBarra"
        Columna.HeaderText = "Producto"
        Columna.Width = 100

        TablaEstilo.GridColumnStyles.Add(Columna)

        'Descripcion
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Descripcion"
        Columna.HeaderText = ""
        ' Description takes whatever width the fixed columns leave; for example, a form 1024 wide
        ' gives a 254-wide column.
        Columna.Width = Me.Width - 770

        TablaEstilo.GridColumnStyles.Add(Columna)

        'cantidad
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CantidadBruta"
        Columna.HeaderText = "Cantidad Bruta"
        Columna.Width = 100
        Columna.Alignment = HorizontalAlignment.Right
        TablaEstilo.GridColumnStyles.Add(Columna)

        'cantidad
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Cantidad"
        Columna.HeaderText = "Cantidad Neta"
        Columna.Width = 100
        Columna.Alignment = HorizontalAlignment.Right
        TablaEstilo.GridColumnStyles.Add(Columna)

        'mínimo
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "CantidadMinima"
        Columna.HeaderText = "Mínimo"
        Columna.Width = 80
        Columna.Alignment = HorizontalAlignment.Right
        TablaEstilo.GridColumnStyles.Add(Columna)

        'Precio
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Precioventabruto"
        Columna.HeaderText = "Precio"
        Columna.Width = 80
        Columna.Alignment = HorizontalAlignment.Right
        TablaEstilo.GridColumnStyles.Add(Columna)

        'Monto Exento
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Exenta"
        Columna.HeaderText = "Exenta"
        Columna.Width = 80
        Columna.Alignment = HorizontalAlignment.Right
        TablaEstilo.GridColumnStyles.Add(Columna)

        'Monto Gravado
        Columna = New DataGridTextBoxColumn
        Columna.MappingName = "Gravada"
        Columna.HeaderText = "Gravada"
        Columna.Width = 100
        Columna.Alignment = HorizontalAlignment.Right
        TablaEstilo.GridColumnStyles.Add(Columna)

        ' Taller rows make room for description text beyond its first line break, which
        ' CargarLinea shows a description can contain.
        If dtEnvase.Rows.Count > 0 Then
            TablaEstilo.PreferredRowHeight = 40
        End If
        If dtTDJRegalo.Rows.Count > 0 Then
            TablaEstilo.PreferredRowHeight = 40
        End If

        TablaEstilo.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True

        ' Old styles are cleared first so repeated calls leave a single style for the same table.
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(TablaEstilo)

    End Sub

    ''' <summary>
    ''' Resets the entry fields and puts the cursor on the product code, ready for a new line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub limpiarDetalle()

        ' Price is editable only when MODIFICAPRECIO is nonzero.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""

        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda35.Text = ""
        ' The Tag holds the container count that agregarDetalle fills in, so it is cleared along
        ' with the text.
        TxtMoneda35.Tag = ""
        ' Unlocks the product and quantity fields that CargarLinea locks while a line is being
        ' edited.
        TextBox9.ReadOnly = False
        TxtMoneda3.ReadOnly = False
        vueltaregalo = 0
    End Sub

    ''' <summary>
    ''' Linea is 1-based, so row Linea - 1 of detVentas is the line being loaded.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")

        ' Limits how many decimals the quantity box accepts, based on the product code held in the
        ' Tag.
        funcion.restringeCantDecimales(TextBox9.Tag, TxtMoneda3, CANDECIMALESCANTIDAD, EmpCodigo, Me.Name)
        Dim descripcion As String
        descripcion = detVentas.Rows(Linea - 1).Item("Descripcion")
        ' Only the text before the first carriage return or line feed is shown in the description
        ' box.
        TextBox10.Text = descripcion.Substring(0, descripcion.IndexOfAny("" & Chr(13) & Chr(10)))
        Dim cantidadbruta As Decimal = detVentas.Rows(Linea - 1).Item("CantidadBruta")
        Dim cantidadminima As Decimal = detVentas.Rows(Linea - 1).Item("CantidadMinima")
        Dim cantidadEnvase As Decimal = detVentas.Rows(Linea - 1).Item("CantidadEnvase")
        Dim cantidad As Decimal = detVentas.Rows(Linea - 1).Item("Cantidad")
        Dim precioventabruto As Decimal = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        Dim MontoExento As Decimal = detVentas.Rows(Linea - 1).Item("Exenta")
        Dim MontoGravado As Decimal = detVentas.Rows(Linea - 1).Item("Gravada")

        TxtMoneda33.Text = cantidadbruta
        TxtMoneda35.Text = cantidadminima
        ' The container count is kept in the Tag, with the minimum weight shown as the text.
        TxtMoneda35.Tag = cantidadEnvase
        TxtMoneda3.Text = cantidad
        TxtMoneda4.Text = precioventabruto
        TxtMoneda5.Text = MontoExento
        TxtMoneda6.Text = MontoGravado

        TextBox9.Focus()
        ' EstadoDetalle 2 marks a loaded line; EliminarDetalle only removes related envase and
        ' regalo rows in this state.
        EstadoDetalle = 2
        ' Both child tables are filtered to this line and product so their views show only what
        ' belongs to it.
        dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
        dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
        TextBox9.ReadOnly = True
        TxtMoneda3.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order (product, decimals, quantity, price, weight), and each failure
    ''' focuses the field and leaves without adding anything.
    ''' </summary>
    Public Sub agregarDetalle()
        Dim Mensaje As String
        Dim PesoMinimo As Decimal
        Dim PesoMaximo As Decimal
        Dim PesoPromedio As Decimal


        If TextBox9.Text = "" Then
            Mensaje = "Ingrese el Producto"
            Call Principal.Mensaje(Mensaje, WinPopup1)
            TextBox9.Focus()
            Exit Sub

        End If
        ' validaCantidad returning True means the typed quantity has decimals the product doesn't
        ' allow.
        If funcion.validaCantidad(TextBox9.Tag, TxtMoneda3.Text.Trim, EmpCodigo, Me.Name) Then
            Mensaje = "No se admiten decimales para este producto"
            Call Principal.Mensaje(Mensaje, WinPopup1)
            TxtMoneda3.TextoSQL(1)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' Empty boxes become 0 so the CDec calls below do not fail on blank text.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje = "Ingrese la cantidad"
            Call Principal.Mensaje(Mensaje, WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje = "Ingrese el Precio"
            Call Principal.Mensaje(Mensaje, WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Any exception in this block only resets the minimum and container count to 0; the line
        ' is still added afterwards.
        Try
            ' Minimum and maximum average weight are read from the product's PRODUCTOS record.
            PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)

            If cmdGrabar.Enabled = True Then
                ' When both conditions hold, the envase view is refiltered to the product and to
                ' the line number taken from row lineaTrans of detalleTransferencia, then sorted
                ' by NumEnvase.
                If f10 = 1 Then 'Inicia de f10 = 1 de acepta
                    dtEnvase.DefaultView.RowFilter = ""

                    dtEnvase.DefaultView.RowFilter = "CODPRODUCTO = " & TextBox9.Tag & " and Lin=  " & detalleTransferencia.Rows(lineaTrans)("LINEANUMERO") & " "
                    dtEnvase.DefaultView.Sort = "NumEnvase"


                    ' lineaTrans is set back to 0 once its line number has been used for the
                    ' filter.
                    lineaTrans = 0
                End If
            End If

            Dim CantidadEnvase As Decimal = 0
            Dim I As Integer
            ' Sums quantities only over envase rows in the current view that have ControlarPeso
            ' set to 1; the view keeps whatever filter was last applied.
            For I = 0 To dtEnvase.DefaultView.Count - 1
                If CInt(dtEnvase.DefaultView(I)("ControlarPeso")) = 1 Then CantidadEnvase += dtEnvase.DefaultView(I)("Cantidad")
            Next
            TxtMoneda35.TextoSQL(PesoMinimo)
            ' With a minimum set and no counted containers, a count of 1 makes the whole quantity
            ' act as the average.
            If PesoMinimo > 0 Then
                If CantidadEnvase = 0 Then CantidadEnvase = 1
            End If

            TxtMoneda35.Tag = CantidadEnvase
            Dim Resp As Integer
            Resp = 0
            ' A 13-character code is looked up as a barcode of an active, non-weighable,
            ' stock-tracked product with a maximum weight; Resp gets its product code, or stays 0.
            If TextBox9.Text.Length = 13 Then
                Resp = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PESOMAXIMO>0 AND ISNULL(PESABLE,0)=0 AND ISNULL(UNIDAD,0)=0 AND ACTUALIZARSTOCK=1 AND PRODUCTOACTIVO = 1")
            End If
            ' The average is checked for codes not 12 long that did not match above when banlong12
            ' is 0, or for 12-long codes whose product is marked PESABLE.
            If (TextBox9.Text.Length <> 12 And Resp = 0 And banlong12 = 0) Or (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 1) Then
                ' Example: 25.5 over 5 containers gives 5.1, which must fall within the bounds;
                ' a maximum of 0 sets no upper bound.
                PesoPromedio = CDec(TxtMoneda3.Text) / CantidadEnvase
                ' No check happens when both limits are 0.
                If PesoMinimo > 0 Or PesoMaximo > 0 Then
                    If PesoPromedio >= PesoMinimo And (PesoMaximo = 0 Or PesoPromedio <= PesoMaximo) Then
                        'Por ahora sin accion
                    Else
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ventas")
                        TxtMoneda33.Focus()
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End Try


        ' The style is rebuilt after the data so the row height reflects the envase and regalo
        ' rows present now.
        MakeDataSet(0)
        MakeDataStyle()

        dgDetalle.DataSource = detVentas
        limpiarDetalle()


        ' Selects the last row; once lines exist, TextBox6 and TxtMoneda1 are locked until
        ' EliminarDetalle finds none left.
        If detVentas.Rows.Count > 0 Then
            Dim RowSelCurr As Integer = detVentas.Rows.Count() - 1
            dgDetalle.CurrentCell = New DataGridCell(RowSelCurr, 0)
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing

        End If

    End Sub
    ''' <summary>
    ''' Deletes the selected line (Linea not 0) or, with no line selected, the whole sale detail;
    ''' any deletion on a non-empty detail first needs supervisor approval.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim AccesoSupervisor As New AccesoSupervisor

        If detVentas.Rows.Count > 0 Then
            Principal.Texto = ""
            Principal.Texto = "Eliminar detalle "
            AccesoSupervisor.ShowDialog()
            ' The supervisor dialog reports its outcome through its Tag; False aborts.
            If AccesoSupervisor.Tag = False Then
                Exit Sub
            End If
        End If

        If Linea <> 0 Then
            If enFuncionamiento = False Then
            Else
            End If
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                ' i is the 0-based row index; Linea is zeroed so no line remains selected
                ' afterwards.
                Dim i As Integer = (Linea - 1)
                Linea = 0
                Dim Lin As String
                Dim linNumero As String
                Dim m As Integer

                Try
                    If EstadoDetalle = 2 Then
                        ' Same filter CargarLinea applied, so only this line's containers are
                        ' removed.
                        dtEnvase.DefaultView.RowFilter = "Lin = " & i + 1 & " and CodProducto = " & TextBox9.Tag
                        ' The count is captured first because each delete removes a row from the
                        ' filtered view.
                        Dim CantRegistros As Integer = dtEnvase.DefaultView.Count - 1
                        m = 0

                        While m <= CantRegistros
                            ' Index 0 is deleted each pass since the next matching row moves to
                            ' the front of the view.
                            dtEnvase.DefaultView.Delete(0)
                            m = m + 1
                        End While

                        dtTDJRegalo.DefaultView.RowFilter = "Lin = " & i + 1 & " and CodProducto = " & TextBox9.Tag
                        Dim CantRegistros1 As Integer = dtTDJRegalo.DefaultView.Count - 1
                        m = 0

                        While m <= CantRegistros1
                            dtTDJRegalo.DefaultView.Delete(0)
                            m = m + 1
                        End While
                    End If

                    detVentas.Rows(i).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Call Principal.Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                Dim x As Integer = detVentas.Rows.Count() - 1
                i = 0

                ' Ascending order matters: since lines were numbered consecutively, each new
                ' number is lower than any Lin still to be matched, so no child row is renumbered
                ' twice.
                While i <= x
                    Lin = detVentas.Rows(i).Item("Lin")
                    linNumero = i + 1
                    Dim z As Integer = dtEnvase.Rows.Count() - 1
                    m = 0

                    While m <= z
                        If dtEnvase.Rows(m).Item("Lin") = Lin Then
                            dtEnvase.Rows(m).Item("Lin") = linNumero
                        End If
                        m = m + 1
                    End While

                    Dim z1 As Integer = dtTDJRegalo.Rows.Count() - 1
                    m = 0

                    While m <= z1
                        If dtTDJRegalo.Rows(m).Item("Lin") = Lin Then
                            dtTDJRegalo.Rows(m).Item("Lin") = linNumero
                        End If
                        m = m + 1
                    End While

                    detVentas.Rows(i).Item("Lin") = linNumero
                    i = i + 1
                End While
                EstadoDetalle = 0
                MakeTotales()
                If detVentas.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                    TextBox6.ReadOnly = False
                    TxtMoneda1.ReadOnly = False
                Else
                    TextBox6.Enabled = False
                End If
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            agregarNuevoDetalle()
        Else
            ' While enFuncionamiento is False the whole detail is cleared without asking.
            If enFuncionamiento = False Then
                limpiarDetalle()
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                dtEnvase.Rows.Clear()
                dtTDJRegalo.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
                MakeTotales()
                TextBox2.Focus()
                ResumenEnvase()
                Exit Sub
            End If
            ' Clearing all also empties the instalments and budget rows, unbinds their grids and
            ' recalculates totals.
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                limpiarDetalle()
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                dtEnvase.Rows.Clear()
                dtTDJRegalo.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                dgEnvase.TableStyles.Clear()
                dgEnvase.DataSource = Nothing
                MakeTotales()
                TextBox2.Focus()
                ResumenEnvase()
                Exit Sub
            End If
        End If

        ' Rebinds and selects the last remaining row, or unbinds the grid when nothing is left.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim RowSelCurr As Integer = detVentas.Rows.Count() - 1
            dgDetalle.CurrentCell = New DataGridCell(RowSelCurr, 0)
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' With no lines left, envase rows no longer belong to anything, so they are removed.
        If detVentas.Rows.Count = 0 And dtEnvase.Rows.Count <> 0 Then
            dtEnvase.Clear()
        End If

        ResumenEnvase()

        ' When TxtMoneda39 is not negative the limit state is reset and the panels re-enabled.
        If CDec(TxtMoneda39.Text) >= 0 Then
            EstadoLimite = 0
            HabilitarPaneles()
        End If
        TextBox9.Focus()
    End Sub

    '*****************************************************CUOTAS***************************************
    Public Sub CargaFacturaCobrar()
        ' Rebuilds the instalment table from the cuotas stored for the sale number in TextBox1.
        detCobranza.Rows.Clear()
        Dim DtCuotas As DataTable = sentVentas.DsRecorrerCuotas(Val(TextBox1.Text))

        LimpiaFormaPago()
        Limpiardetallepago()
        Try
            Dim Fila As Integer
            'Agregar Codigos
            For Fila = 0 To DtCuotas.Rows.Count - 1
                ' Each stored cuota is put into the entry boxes and appended to detCobranza
                ' through MakeDataSetCobranza.
                TxtMoneda16.Text = Val(DtCuotas.Rows(Fila).Item("cuota"))
                TxtMoneda13.Text = CDec(DtCuotas.Rows(Fila).Item("IMPORTE"))
                TextBox25.Text = DtCuotas.Rows(Fila).Item("VENCIMIENTO")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The grid style is applied even if loading stops with an exception.
            MakeDataStyleCobranza()
        End Try

    End Sub
    ''' <summary>
    ''' Splits the total in TxtMoneda12 into NumericUpDown1 instalments, with the first due on the
    ''' date in TextBox22 and each later one frecuencia days after the previous.
    ''' </summary>
    Private Sub GeneraCuotas()
        Dim fecha As Date
        Dim Monto As Decimal
        Dim MontoCuota As Decimal
        Dim UltMonto As Decimal
        Dim i As Integer
        Dim Sumatoria As Decimal

        Limpiardetallepago()
        fecha = Me.TextBox22.Text
        ' With 0 or 1 instalments the whole amount goes into one row numbered with that value, and
        ' Sumatoria stays 0, so no rounding adjustment follows.
        If NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1 Then
            Monto = TxtMoneda12.Text
            TxtMoneda16.Text = NumericUpDown1.Value
            TxtMoneda13.TextoSQL(Monto)
            TextBox25.Text = fecha
            MakeDataSetCobranza()
            LimpiaFormaPago()
        Else
            UltMonto = TxtMoneda12.Text
            ' Each instalment is the total divided by the count, rounded to canDecimales places.
            MontoCuota = Math.Round(UltMonto / NumericUpDown1.Value, canDecimales)
            For i = 1 To Convert.ToInt32(NumericUpDown1.Value)
                TxtMoneda16.Text = i

                TxtMoneda13.TextoSQL(MontoCuota)
                TextBox25.Text = fecha
                ' The due date advances only after the current row's date is set, so instalment 1
                ' falls on the starting date.
                fecha = fecha.AddDays(frecuencia)
                Sumatoria = Sumatoria + MontoCuota
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        End If
        ' Moves the rounding difference so the instalments add up to the total: 200 over 3 at 2
        ' decimals gives 66.67 each (200.01), so the last becomes 66.66; 100 over 3 gives 33.33
        ' each (99.99), so the first becomes 33.34.
        If Sumatoria > 0 Then
            If Sumatoria > CDec(TxtMoneda12.Text) Then
                UltMonto = detCobranza.Rows(Convert.ToInt32(NumericUpDown1.Value - 1)).Item("Importe")
                TxtMoneda13.TextoSQL(UltMonto - (Sumatoria - CDec(TxtMoneda12.Text)))
                detCobranza.Rows(Convert.ToInt32(NumericUpDown1.Value - 1)).Item("Importe") = TxtMoneda13.Text
            Else
                ' Importe is a string column and is converted implicitly when read into UltMonto.
                UltMonto = detCobranza.Rows(0).Item("Importe")
                TxtMoneda13.TextoSQL(UltMonto + (CDec(TxtMoneda12.Text) - Sumatoria))
                detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
            End If
        End If
        ' The style is applied before binding DgCuotas, and the entry boxes are cleared after the
        ' totals are computed.
        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        MakeTotalesCobranza()
        LimpiaFormaPago()

    End Sub
    ''' <summary>
    ''' Creates the empty instalment table; Importe and Vencimiento are kept as text, in the format
    ''' the entry boxes produce.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Cuota As New DataColumn("Cuota", GetType(Long))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(String))
        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)
    End Sub
    ''' <summary>
    ''' Either rewrites the row being edited (EstadoDetalle2 = 2, row Linea_2 - 1) and leaves edit
    ''' mode, or appends a new row from the entry boxes.
    ''' </summary>
    Private Sub MakeDataSetCobranza()

        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim dRow As DataRow
            Dim ultimafila As Integer

            ' New rows get Lin equal to their 1-based position, which is then used to index the
            ' row just added.
            ultimafila = (detCobranza.Rows.Count() + 1)
            dRow = detCobranza.NewRow
            dRow.Item("Lin") = ultimafila
            detCobranza.Rows.Add(dRow)
            ' Without a cuota number the line number is used; for example, the third row added
            ' gets cuota 3.
            detCobranza.Rows(ultimafila - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", ultimafila, TxtMoneda16.Text)
            detCobranza.Rows(ultimafila - 1).Item("Vencimiento") = TextBox25.Text
            detCobranza.Rows(ultimafila - 1).Item("Importe") = TxtMoneda13.Text
        End If
    End Sub



    '*******************************************************FIN CUOTAS****************************
End Class
End Namespace
