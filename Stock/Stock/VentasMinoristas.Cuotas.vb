' Builds and edits the in-memory tables behind a retail sale form: sale detail lines with their
' container and gift rows, instalments in detCobranza, and linked quotes in dtPresupuestoVenta,
' each bound to its own DataGrid. Values travel from the entry text boxes into MakeDataSetCobranza
' or MakeDataSetPresupuestoVenta. These overwrite the 1-based row held in Linea_2 or Linea_8 when
' EstadoDetalle2 or EstadoDetalle8 equals 2, and otherwise append a row with the next Lin.
' Deleting a detail line renumbers Lin in detVentas, dtEnvase and dtTDJRegalo together, since that
' number is what links them. Instalments split the sale total evenly and push the rounding
' remainder onto one row.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Validates product, quantity and price, checks the average container weight for weighable
    ''' products, then adds the line through MakeDataSet and refreshes the detail grid; every failed
    ''' check exits before anything is added.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text = "" Then
            Principal.Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ''VERIFICA PESO PROMEDIO INDICADO
        Dim PMenor, PMayor, Peso As Decimal

        ''VERIFICA LA CANTIDAD ENVASES SI ES MAYOR A 0, LUEGO SE VERIFICA EL PESO PROMEDIO PARA EL PRODUCTO, 
        ''ENTRE EL PMENOR Y PMAYOR SI NO CUMPLE SE DEBE IMPEDIR LA CARGA
        If Principal.funcion.validaCantidad(TextBox9.Tag, TxtMoneda3.Text.Trim, Principal.EmpCodigo, Name) Then
            ' A True result from validaCantidad is handled as a quantity with decimals that the
            ' product does not accept; TxtMoneda3 is reset through TextoSQL(1) and entry stops.
            Principal.Mensaje("No se admiten decimales para este producto", WinPopup1)
            TxtMoneda3.TextoSQL(1)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' Empty quantity or price becomes 0 so the CDec calls below do not fail on an empty
        ' string; the 0 is then rejected by the checks that follow.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0


        If CDec(TxtMoneda3.Text) <= 0 Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' For the price, only zero is rejected, unlike the quantity, which must be positive.
        If CDec(TxtMoneda4.Text) = 0 Then
            Principal.Mensaje("Ingrese el Precio", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        recalcularPrecio()
        Dim i As Integer

        Try
            Dim PesableSN As Integer = 0
            ' Minimum and maximum average weights are read for the product code held in
            ' TextBox9.Tag; a value of 0 means that bound is not set.
            PMenor = Principal.funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
            PMayor = Principal.funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
            ' Sums Cantidad over the container rows visible in dtEnvase's current view that have
            ' ControlarPeso = 1; it gives the number of weighed containers the quantity is spread
            ' over.
            For i = 0 To dtEnvase.DefaultView.Count - 1
                If dtEnvase.DefaultView(i).Item("ControlarPeso") = 1 Then
                    Peso += dtEnvase.DefaultView(i).Item("Cantidad")
                End If
            Next
            TxtMoneda35.TextoSQL(PMenor)
            ' With a minimum set and no weighed containers, the divisor becomes 1, so the whole
            ' quantity is treated as the average weight.
            If PMenor > 0 Then
                If Peso = 0 Then Peso = 1
            End If
            TxtMoneda35.Tag = Peso
            ' The weighable flag is looked up by barcode from TextBox9.Text, whereas the weight
            ' limits above use the product code in the Tag.
            PesableSN = Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, Principal.EmpCodigo)
            If PesableSN = 1 Then
                ' Example: quantity 12 over 3 containers gives 4; with PMenor 3 and PMayor 5 it
                ' passes, and with PMayor 0 there is no upper limit.
                Peso = (CDec(TxtMoneda3.Text) / Peso)

                If PMenor > 0 Or PMayor > 0 Then
                    If Peso >= PMenor And (PMayor = 0 Or Peso <= PMayor) Then

                    Else
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                        TxtMoneda33.Focus()
                        Exit Sub
                    End If
                Else
                    ' With no limits configured, the check only moves focus, and the line is still
                    ' added.
                    TxtMoneda33.Focus()
                End If
            End If

        Catch ex As Exception
            ' Any failure in the weight block is swallowed, including a zero divisor when no
            ' minimum is set. TxtMoneda35 and its Tag are zeroed, and the line is still added.
            TxtMoneda35.TextoSQL(0)
            TxtMoneda35.Tag = 0
        End Try


        MakeDataSet(0)
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        limpiarDetalle()
        ' Selects the last row. TextBox6 and TxtMoneda1 stay read-only while the detail has lines;
        ' EliminarDetalle makes them editable again when it empties.
        If detVentas.Rows.Count > 0 Then
            Dim fila As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = fila
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ControlLista()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the selected line when Linea (1-based) is non-zero, or offers to clear the whole
    ''' sale when it is 0. In both cases supervisor approval is required first if any detail exists.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim Frm As New AccesoSupervisor
        If detVentas.Rows.Count > 0 Then
            Principal.Texto = "" : Principal.Texto = "Eliminar detalle " : Frm.ShowDialog()
            ' The AccesoSupervisor dialog reports its result through Tag; False cancels the
            ' deletion.
            If Frm.Tag = False Then Exit Sub
        End If

        Dim i As Integer
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                i = Linea - 1
                Linea = 0
                Try

                    ' When EstadoDetalle is 2, the container and gift rows for this line and
                    ' product are removed. The count is taken once, and index 0 is deleted each
                    ' time because each deletion drops the row out of the filtered view.
                    If EstadoDetalle = 2 Then
                        dtEnvase.DefaultView.RowFilter = "Lin = " & i + 1 & " and CodProducto = " & TextBox9.Tag
                        For j = 0 To dtEnvase.DefaultView.Count - 1
                            dtEnvase.DefaultView.Delete(0)
                        Next

                        dtTDJRegalo.DefaultView.RowFilter = "Lin = " & i + 1 & " and CodProducto = " & TextBox9.Tag
                        For j = 0 To dtTDJRegalo.DefaultView.Count - 1
                            dtTDJRegalo.DefaultView.Delete(0)
                        Next

                    End If
                    detVentas.Rows(i).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Principal.Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                Dim LinOld, NewLin As String
                For i = 0 To detVentas.Rows.Count - 1
                    LinOld = detVentas.Rows(i).Item("Lin")
                    NewLin = i + 1
                    For j = 0 To dtEnvase.Rows.Count - 1
                        If dtEnvase.Rows(j).Item("Lin") = LinOld Then
                            dtEnvase.Rows(j).Item("Lin") = NewLin
                        End If
                    Next
                    For j = 0 To dtTDJRegalo.Rows.Count - 1
                        If dtTDJRegalo.Rows(j).Item("Lin") = LinOld Then
                            dtTDJRegalo.Rows(j).Item("Lin") = NewLin
                        End If
                    Next
                    detVentas.Rows(i).Item("Lin") = NewLin
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' TextBox6 is enabled again only when no detail lines remain.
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
            ' Runs whether or not the user confirmed the single-line deletion.
            agregarNuevoDetalle()
            ControlLista()
        Else
            ' Clearing everything empties every working table and unbinds their grids, then
            ' returns early so the rebinding below does not run.
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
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
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim fila As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = fila
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Reloads the stored instalments of the sale numbered in TextBox1. Each row is passed through
    ''' the entry fields and MakeDataSetCobranza, the same path used for manual entry, so each one
    ''' is appended as a new line.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        detCobranza.Rows.Clear()
        Dim dt As DataTable = sentVentas.DsRecorrerCuotas(Val(TextBox1.Text))
        LimpiaFormaPago()
        Limpiardetallepago()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                TxtMoneda16.Text = Val(dt.Rows(i).Item("cuota"))
                TxtMoneda13.Text = CDec(dt.Rows(i).Item("IMPORTE"))
                TextBox25.Text = dt.Rows(i).Item("VENCIMIENTO")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally : MakeDataStyleCobranza()
        End Try
    End Sub
    ''' <summary>
    ''' Splits the total in TxtMoneda12 into NumericUpDown1.Value instalments. The first is due on
    ''' the date in TextBox22, and each later one frecuencia days after the one before.
    ''' </summary>
    Private Sub GeneraCuotas()
        Limpiardetallepago()
        ' TextBox22 must hold a date; otherwise no instalments are generated.
        If Not IsDate(TextBox22.Text) Then Exit Sub
        Dim fecha As Date = TextBox22.Text
        Dim Importe As Decimal
        Dim ImporteTot, ImporteAct As Decimal

        ' A count of 0 or 1 yields one instalment for the full amount, with Cuota equal to that
        ' count; ImporteAct stays 0, so no correction runs afterwards.
        If NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1 Then
            Importe = CDec(TxtMoneda12.Text)
            TxtMoneda16.Text = NumericUpDown1.Value
            TxtMoneda13.TextoSQL(Importe)
            TextBox25.Text = fecha
            MakeDataSetCobranza()
            LimpiaFormaPago()
        Else
            ImporteTot = CDec(TxtMoneda12.Text)
            ' Each instalment is the total divided by the count, rounded to canDecimales places;
            ' the rounding error is settled after the loop.
            Importe = Math.Round(ImporteTot / NumericUpDown1.Value, canDecimales)
            For i As Integer = 1 To NumericUpDown1.Value
                TxtMoneda16.Text = i
                TxtMoneda13.TextoSQL(Importe)
                TextBox25.Text = fecha
                fecha = fecha.AddDays(frecuencia)
                ImporteAct += Importe
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        End If

        ' An excess is taken off the last row, and a shortfall is added to the first. Example: 100
        ' in 3 instalments at 2 decimals gives 33.33 each (sum 99.99), so the first becomes 33.34.
        ' With 200, each is 66.67 (sum 200.01), so the last becomes 66.66. These indexes assume
        ' detCobranza holds only the rows generated just now.
        If ImporteAct > 0 Then
            If ImporteAct > CDec(TxtMoneda12.Text) Then
                ImporteTot = detCobranza.Rows(NumericUpDown1.Value - 1)("Importe")
                TxtMoneda13.TextoSQL(ImporteTot - (ImporteAct - CDec(TxtMoneda12.Text)))
                detCobranza.Rows(NumericUpDown1.Value - 1)("Importe") = TxtMoneda13.Text
            Else
                ImporteTot = detCobranza.Rows(0)("Importe")
                TxtMoneda13.TextoSQL(ImporteTot + (CDec(TxtMoneda12.Text) - ImporteAct))
                detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        MakeTotalesCobranza()
        LimpiaFormaPago()
    End Sub
    ''' <summary>
    ''' Creates the instalment table. Importe and Vencimiento are string columns, so amounts and
    ''' dates are stored as the text of the entry fields and converted back when read.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = New DataTable("detCobranza")

        Dim Linea As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim CCuota As DataColumn = New DataColumn("Cuota", GetType(System.Int64))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(System.String))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(System.String))


        detCobranza.Columns.Add(Linea)
        detCobranza.Columns.Add(CCuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Vencimiento)

    End Sub
    ''' <summary>
    ''' Saves the instalment entry fields. When EstadoDetalle2 is 2 (set by CargarLinea2), it
    ''' overwrites row Linea_2 and clears both markers. Otherwise it appends a row whose Lin is the
    ''' row count plus one.
    ''' </summary>
    Private Sub MakeDataSetCobranza()

        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            Linea_2 = 0 : EstadoDetalle2 = 0
        Else
            Dim newrowDet As DataRow
            Dim CountDet As Integer = detCobranza.Rows.Count + 1
            newrowDet = detCobranza.NewRow()
            newrowDet("Lin") = CountDet
            detCobranza.Rows.Add(newrowDet)
            ' An empty instalment number defaults to the new line number.
            detCobranza.Rows(CountDet - 1)("Cuota") = IIf(TxtMoneda16.Text = "", CountDet, TxtMoneda16.Text)
            detCobranza.Rows(CountDet - 1)("Vencimiento") = TextBox25.Text
            detCobranza.Rows(CountDet - 1)("Importe") = TxtMoneda13.Text
        End If

    End Sub
    ''' <summary>
    ''' The style applies only because MappingName matches the table name given in MakeTableFpago;
    ''' Lin is left out of the visible columns.
    ''' </summary>
    Private Sub MakeDataStyleCobranza()
        Dim TableStyle As DataGridTableStyle = New DataGridTableStyle

        Dim cuota As DataGridTextBoxColumn
        Dim venc As DataGridTextBoxColumn
        Dim importe As DataGridTextBoxColumn
        TableStyle.MappingName = "detCobranza"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        cuota = New DataGridTextBoxColumn
        cuota.MappingName = "Cuota"
        cuota.HeaderText = "Cuota N°"
        cuota.Width = 100
        TableStyle.GridColumnStyles.Add(cuota)

        venc = New DataGridTextBoxColumn
        venc.MappingName = "Vencimiento"
        venc.HeaderText = "Vencimiento"
        venc.Width = 150
        TableStyle.GridColumnStyles.Add(venc)

        importe = New DataGridTextBoxColumn
        importe.MappingName = "Importe"
        importe.HeaderText = "Importe"
        importe.Alignment = HorizontalAlignment.Right
        importe.Width = 200
        TableStyle.GridColumnStyles.Add(importe)

        TableStyle.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True

        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle)

    End Sub
    Private Sub agregarcuotas()
        TxtMoneda16.Text = ""
        TextBox25.Text = ""
        TxtMoneda13.Text = ""
    End Sub
    ''' <summary>
    ''' Loads instalment row Linea_2 (1-based, must already be set) into the entry fields. It sets
    ''' EstadoDetalle2 to 2 so the next MakeDataSetCobranza overwrites this row instead of
    ''' appending.
    ''' </summary>
    Private Sub CargarLinea2()
        Dim Codmoneda As Integer = Val(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        Dim Cuota As Decimal
        Cuota = detCobranza.Rows(Linea_2 - 1)("Importe")

        TxtMoneda16.TextoSQL(Codmoneda)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.TextoSQL(Cuota)

        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Sub
    ''' <summary>
    ''' Accepts the entry only with a numeric non-zero amount and a valid due date, then saves it
    ''' and selects the last grid row.
    ''' </summary>
    Private Sub agregarNuevaCuota()
        If Not IsNumeric(TxtMoneda13.Text) Then Principal.Mensaje("Debe cargar importe de Cuota", WinPopup1) : Exit Sub
        If CDec(TxtMoneda13.Text) = 0 Then Principal.Mensaje("Debe cargar importe de Cuota", WinPopup1) : Exit Sub
        If Not IsDate(TextBox25.Text) Then Principal.Mensaje("Ingrese Fecha de Vencimiento", WinPopup1) : TextBox25.Focus() : Exit Sub
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza
        If detCobranza.Rows.Count > 0 Then
            Dim fila As New DataGridCell(detCobranza.Rows.Count - 1, 0)
            DgCuotas.CurrentCell = fila
        Else
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If

        MakeTotalesCobranza()
    End Sub
    ''' <summary>
    ''' Decides between cash and credit before saving. When saving is disabled, it only shows
    ''' Panel1.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True
        Else
            ' The sale is forced to cash when the client appears in VENTASCONFIG or TextBox3 holds
            ' "80".
            If Principal.funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, Principal.EmpCodigo) > 0 Or TextBox3.Text = "80" Then
                RadioButton1.Checked = True
                cmdGrabar.Focus() : Exit Sub
            End If
            Dim opc As MsgBoxResult
            If RadioButton2.Checked Then
                opc = MsgBox("¿Desea Grabar la venta Crédito?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta")
                If opc = MsgBoxResult.Cancel Then
                    TextBox9.Focus()
                ElseIf opc = MsgBoxResult.Yes Then
                    RadioButton2.Checked = True
                    ' Existing instalments supply the count and first due date. A new sale, with
                    ' TextBox1 empty, uses cantidadcuotas and Fecha1 plus frecuencia days. A
                    ' stored sale without instalments gets 0 and a blank date, which makes
                    ' GeneraCuotas exit at its date check.
                    If detCobranza.Rows.Count > 0 Then
                        NumericUpDown1.Value = detCobranza.Rows.Count
                        TextBox22.Text = detCobranza.Rows(0)("VENCIMIENTO")
                        MakeTotalesCobranza()
                    Else
                        If TextBox1.Text = "" Then
                            NumericUpDown1.Value = cantidadcuotas
                            TextBox22.Text = Fecha1.FechaDate.AddDays(frecuencia)
                        Else
                            NumericUpDown1.Value = 0
                            TextBox22.ResetText()
                        End If
                    End If
                    ' Instalments are regenerated here even when they already existed, so their
                    ' amounts are split evenly again from the total.
                    GeneraCuotas()
                    cmdGrabar.Focus()
                Else
                    RadioButton1.Checked = True
                    cmdGrabar.Focus()
                End If
            Else
                RadioButton1.Checked = True
                cmdGrabar.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads the quotes linked to the sale in TextBox1, feeding each row through the quote entry
    ''' fields and MakeDataSetPresupuestoVenta, then styles and shows them.
    ''' </summary>
    Public Sub CargaPresupuestoVenta()
        dtPresupuestoVenta.Rows.Clear()
        Dim dt As DataTable = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))
        LimpiarPresupuestoVenta()
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                TextBox8.Text = dt.Rows(i).Item("COMPROBANTE")
                TextBox8.Tag = dt.Rows(i).Item("CODCOMPROBANTE")
                TextBox5.Text = dt.Rows(i).Item("NUMPRESUPUESTO")
                TextBox5.Tag = dt.Rows(i).Item("CODPRESUPUESTO")
                MakeDataSetPresupuestoVenta() : AgregarNuevoPresupuesto()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally : MakeDataStylePresupuestoVenta()
        End Try
        MostrarPresupuestos()
    End Sub
    Private Sub MakeTablePresupuestoVenta()

        dtPresupuestoVenta = New DataTable("dtPresupuestoVenta")

        Dim Linea As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim CodPresupuestoVenta As DataColumn = New DataColumn("CodPresupuestoVenta", GetType(System.Int64))
        Dim CodComprobante As DataColumn = New DataColumn("CodComprobante", GetType(System.Int64))
        Dim Comprobante As DataColumn = New DataColumn("Comprobante", GetType(System.String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(System.Int64))

        dtPresupuestoVenta.Columns.Add(Linea)
        dtPresupuestoVenta.Columns.Add(CodPresupuestoVenta)
        dtPresupuestoVenta.Columns.Add(CodComprobante)
        dtPresupuestoVenta.Columns.Add(Comprobante)
        dtPresupuestoVenta.Columns.Add(Numero)

    End Sub
    ''' <summary>
    ''' Follows the same pattern as MakeDataSetCobranza: EstadoDetalle8 equal to 2 overwrites row
    ''' Linea_8 and resets both markers, and otherwise a row is appended with the next Lin.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()
        If EstadoDetalle8 = 2 Then
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1)("Numero") = TextBox5.Text
            Linea_8 = 0 : EstadoDetalle8 = 0
        Else
            Dim newrowDet As DataRow
            Dim CountDet As Integer = dtPresupuestoVenta.Rows.Count + 1
            newrowDet = dtPresupuestoVenta.NewRow()
            newrowDet("Lin") = CountDet
            dtPresupuestoVenta.Rows.Add(newrowDet)
            dtPresupuestoVenta.Rows(CountDet - 1)("CodComprobante") = TextBox8.Tag
            dtPresupuestoVenta.Rows(CountDet - 1)("CodPresupuestoVenta") = TextBox5.Tag
            dtPresupuestoVenta.Rows(CountDet - 1)("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(CountDet - 1)("Numero") = TextBox5.Text
        End If
    End Sub

    End Class
End Namespace
