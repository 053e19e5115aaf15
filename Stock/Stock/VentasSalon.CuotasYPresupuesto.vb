' Manages the sale's line items, its installment plan and its list of linked quotes on the sales
' form, using three DataTables as buffers: detVentas, detCobranza and dtPresupuestoVenta. Each row
' is edited through the form's input controls and written back by a MakeDataSet routine. That
' routine overwrites the row at the 1-based index in a Linea field when the matching EstadoDetalle
' flag is 2, and appends a new row otherwise. After a write, a MakeDataStyle routine rebuilds the
' grid's table style and the grid is rebound. Installments either come from stored data for the
' document number in TextBox1 or are generated by splitting the total over a count and a day
' frequency. Any rounding difference is put into a single installment.
Imports JalreNix
Imports WinPopup
Imports BaseDeDatos.BdDatos
Imports Crystal_Reportes.FaceLogin
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.SystemIcons
Imports System.Drawing.Color
Imports System.Math
Imports System.DateTime
Imports System.DayOfWeek
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Windows.Forms.DataGridView
Imports excel = Microsoft.Office.Interop.Excel

Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies row Linea (1-based) of detVentas into the editing controls and sets EstadoDetalle to
    ''' 2 so the next save overwrites that row instead of appending. Product code and quantity
    ''' become read-only, so only the other fields can change.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")
        Dim CantidadBruta, Cantidad, Precio, Exenta, Gravada As Decimal
        Dim Descripcion As String = detVentas.Rows(Linea - 1).Item("Descripcion")
        ' Keeps only the first line of the stored description. IndexOfAny treats vbNewLine as a
        ' set of characters, so the cut falls at the first CR or LF.
        TextBox10.Text = Descripcion.Substring(0, Descripcion.IndexOfAny(vbNewLine))
        CantidadBruta = detVentas.Rows(Linea - 1).Item("CantidadBruta")
        Cantidad = detVentas.Rows(Linea - 1).Item("Cantidad")
        Precio = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        Exenta = detVentas.Rows(Linea - 1).Item("Exenta")
        Gravada = detVentas.Rows(Linea - 1).Item("Gravada")
        TxtMoneda33.TextoSQL(CantidadBruta)
        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(Precio)
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)

        TextBox9.Focus()
        EstadoDetalle = 2
        TextBox9.ReadOnly = True
        TxtMoneda3.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Validates product, quantity and price, applies the average-weight check, then saves the line
    ''' through MakeDataSet and MakeDataStyle and rebinds the grid. Blank quantity or price fields
    ''' are set to 0 first so that CDec can parse them and the checks reject them.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            TxtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio", WinPopup1)
            TxtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        Dim minimo, maximo, PesoPromedio, cantidadenvase As Decimal
        Try
            minimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            maximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            Dim i As Integer
            ' Sums Cantidad over the visible dtEnvase rows whose ControlarPeso is 1. For example,
            ' a quantity of 50 with flagged containers of 10 and 15 gives an average of 50 / 25 =
            ' 2. With no flagged rows the sum stays 0, the division throws, and the empty Catch
            ' skips the whole check.
            For i = 0 To dtEnvase.DefaultView.Count - 1
                If dtEnvase.DefaultView.Item(i).Item("ControlarPeso") = 1 Then
                    cantidadenvase += dtEnvase.DefaultView.Item(i).Item("Cantidad")
                End If
            Next
            PesoPromedio = CDec(TxtMoneda3.Text) / cantidadenvase

            ' The check runs when either limit is above zero; a maximum of 0 sets no upper bound.
            If minimo > 0 Or maximo > 0 Then
                ' With minimum 1.5, maximum 0 and average 2 the line passes. With minimum 1.5,
                ' maximum 1.8 and average 2 it fails and the save is abandoned.
                If PesoPromedio >= minimo And (maximo = 0 Or PesoPromedio <= maximo) Then

                Else
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ventas")
                    TxtMoneda33.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try

        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        limpiarDetalle()
        ' Selects the last row. Once any line exists, TextBox6 and TxtMoneda1 are locked.
        If detVentas.Rows.Count > 0 Then
            Dim dgCel As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = dgCel
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When a line is selected (Linea nonzero), asks to delete that line. When none is selected,
    ''' asks to clear the entire sale. Linea is reset before the delete so that no stale selection
    ''' survives.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Dim ds As New DataSet
                Dim Codigo As Integer
                Codigo = Linea - 1
                Linea = 0
                Try
                    detVentas.Rows(Codigo).Delete()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                Dim I As Integer
                ' Renumbers Lin so the remaining lines stay numbered 1, 2, 3 and so on.
                For I = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(I).Item("Lin") = I + 1
                Next

                EstadoDetalle = 0
                MakeTotales()

                ' TextBox6 becomes editable again only when no lines remain.
                If detVentas.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                Else
                    TextBox6.Enabled = False
                End If

            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' Runs whether or not the user confirmed the deletion.
            agregarNuevoDetalle()
        Else
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                ' Clearing everything also empties the installment and quote tables and unbinds
                ' all three grids, because those tables depend on the items.
                detCobranza.Rows.Clear()
                dtPresupuestoVenta.Rows.Clear()
                detVentas.Rows.Clear()
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
                dgPresupuestoVenta.TableStyles.Clear()
                dgPresupuestoVenta.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                MakeTotales()
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        ' Rebinds the grid and moves the cursor to the last remaining row, or unbinds the grid
        ' when the table is empty.
        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim dgCel As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = dgCel
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Rebuilds detCobranza from the stored installments of the document in TextBox1. Each stored
    ''' row is pushed through the input controls and appended by MakeDataSetCobranza, so
    ''' EstadoDetalle2 must not be 2 at this point or the first row would overwrite an existing one.
    ''' The style is applied in Finally so the grid is formatted even if loading fails.
    ''' </summary>
    Public Sub CargaFacturaCobrar()

        detCobranza.Rows.Clear()
        Dim table As DataTable
        table = sentVentas.DsRecorrerCuotas(Val(TextBox1.Text))
        LimpiaFormaPago()
        Limpiardetallepago()

        Try
            Dim i As Int32
            For i = 0 To table.Rows.Count - 1
                TxtMoneda16.Text = Val(table.Rows(i).Item("cuota"))
                TxtMoneda13.Text = CDec(table.Rows(i).Item("IMPORTE"))
                TextBox25.Text = table.Rows(i).Item("VENCIMIENTO")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next


        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            MakeDataStyleCobranza()
        End Try

    End Sub
    ''' <summary>
    ''' Generates installments starting at the date in TextBox22 and stops if that date is invalid.
    ''' A count of 0 or 1 yields a single installment carrying the whole total from TxtMoneda12,
    ''' numbered with the count value itself.
    ''' </summary>
    Private Sub GeneraCuotas()
        Limpiardetallepago()
        If Not IsDate(TextBox22.Text) Then Exit Sub
        Dim importecuotas, Cuotas, maxitemcobro As Decimal
        Dim fechaini As DateTime = CDate(TextBox22.Text)
        If NumericUpDown1.Value = 0 Or NumericUpDown1.Value = 1 Then
            importecuotas = CDec(TxtMoneda12.Text)
            TxtMoneda16.Text = NumericUpDown1.Value
            TxtMoneda13.TextoSQL(importecuotas)
            TextBox25.Text = fechaini
            MakeDataSetCobranza()
            LimpiaFormaPago()
        Else
            maxitemcobro = CDec(TxtMoneda12.Text)
            ' Each installment is the total divided by the count, rounded to canDecimales. Due
            ' dates advance by frecuencia days per installment.
            importecuotas = Round(maxitemcobro / NumericUpDown1.Value, canDecimales)

            Dim i As Integer
            For i = 1 To Convert.ToInt32(NumericUpDown1.Value)
                TxtMoneda16.Text = (i)
                TxtMoneda13.TextoSQL(importecuotas)
                TextBox25.Text = fechaini
                fechaini = fechaini.AddDays(Convert.ToDouble(frecuencia))
                Cuotas += importecuotas
                MakeDataSetCobranza()
                LimpiaFormaPago()
            Next
        End If
        ' Corrects rounding drift. If the installments add up to more than the total, the last one
        ' is reduced by the excess; otherwise the first one absorbs the shortfall. Example: 100
        ' over 3 at 2 decimals gives 33.33 each, summing to 99.99, so the first becomes 33.34.
        ' Example: 200 over 3 at 0 decimals gives 67 each, summing to 201, so the last becomes 66.
        ' The single-installment branch leaves Cuotas at 0 and skips this step.
        If Cuotas > 0 Then
            If Cuotas > CDec(TxtMoneda12.Text) Then
                ' Treats the row at index count − 1 as the last generated installment, which holds
                ' only if detCobranza contains exactly the generated rows.
                maxitemcobro = CDec(detCobranza.Rows.Item(Convert.ToInt32(NumericUpDown1.Value - 1))("Importe"))
                TxtMoneda13.TextoSQL(maxitemcobro - (Cuotas - CDec(TxtMoneda12.Text)))
                detCobranza.Rows.Item(Convert.ToInt32(NumericUpDown1.Value - 1))("Importe") = TxtMoneda13.Text
            Else
                maxitemcobro = CDec(detCobranza.Rows.Item(0)("Importe"))
                TxtMoneda13.TextoSQL(maxitemcobro + (CDec(TxtMoneda12.Text) - Cuotas))
                detCobranza.Rows.Item(0)("Importe") = TxtMoneda13.Text
            End If
        End If


        MakeDataStyleCobranza()
        DgCuotas.DataSource = detCobranza

        MakeTotalesCobranza()
        LimpiaFormaPago()

    End Sub
    ''' <summary>
    ''' Replaces detCobranza with a fresh table returned by CuotasVenta.
    ''' </summary>
    Private Sub MakeTableFpago()
        detCobranza = CuotasVenta()
    End Sub


    ''' <summary>
    ''' Writes the installment inputs into detCobranza. When EstadoDetalle2 is 2 it overwrites row
    ''' Linea_2 and resets both fields; otherwise it appends a row. A blank installment number falls
    ''' back to the row's position.
    ''' </summary>
    Private Sub MakeDataSetCobranza()
        Dim NumFilas As Integer
        Dim dataRow1 As DataRow
        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            NumFilas = detCobranza.Rows.Count + 1
            dataRow1 = detCobranza.NewRow()
            dataRow1.Item("Lin") = NumFilas
            detCobranza.Rows.Add(dataRow1)
            detCobranza.Rows(NumFilas - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", NumFilas, TxtMoneda16.Text)
            detCobranza.Rows(NumFilas - 1).Item("Vencimiento") = TextBox25.Text
            detCobranza.Rows(NumFilas - 1).Item("Importe") = TxtMoneda13.Text


        End If
    End Sub

    ''' <summary>
    ''' The style applies only while the bound table's name matches "detCobranza". The grid is made
    ''' read-only, so edits go through the text boxes via CargarLinea2.
    ''' </summary>
    Private Sub MakeDataStyleCobranza()
        Dim psCuota As New DataGridTableStyle
        psCuota.MappingName = "detCobranza"
        psCuota.AlternatingBackColor = LightGray
        psCuota.AllowSorting = False

        Dim textcolGrid As DataGridTextBoxColumn

        textcolGrid = New DataGridTextBoxColumn
        With textcolGrid
            .MappingName = "Cuota"
            .HeaderText = "Cuota N°"
            .Width = 100
        End With
        psCuota.GridColumnStyles.Add(textcolGrid)

        textcolGrid = New DataGridTextBoxColumn
        With textcolGrid
            .MappingName = "Vencimiento"
            .HeaderText = "Vencimiento"
            .Width = 150
        End With
        psCuota.GridColumnStyles.Add(textcolGrid)

        textcolGrid = New DataGridTextBoxColumn
        With textcolGrid
            .MappingName = "Importe"
            .HeaderText = "Importe"
            .Alignment = HorizontalAlignment.Right
            .Width = 200
        End With
        psCuota.GridColumnStyles.Add(textcolGrid)

        psCuota.SelectionBackColor = PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(psCuota)
    End Sub

    ''' <summary>
    ''' Clears the three installment input controls.
    ''' </summary>
    Private Sub agregarcuotas()
        TxtMoneda16.Text = ""
        TextBox25.Text = ""

        TxtMoneda13.Text = ""

    End Sub
    ''' <summary>
    ''' Loads installment row Linea_2 into the input controls and sets EstadoDetalle2 to 2 so the
    ''' next MakeDataSetCobranza updates that row in place.
    ''' </summary>
    Private Sub CargarLinea2()

        Dim Cuota As Integer
        Dim importe As Decimal

        Cuota = Val(detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        importe = CDec(detCobranza.Rows(Linea_2 - 1).Item("Importe"))
        TxtMoneda16.TextoSQL(Cuota)
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.TextoSQL(importe)
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2

    End Sub

    ''' <summary>
    ''' Saves an installment only when its amount is numeric and nonzero and its due date is valid.
    ''' It then restyles the grid, selects the last row and recomputes the totals.
    ''' </summary>
    Private Sub agregarNuevaCuota()
        If (Not IsNumeric(TxtMoneda13.Text)) Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)


        ElseIf CDec(TxtMoneda13.Text) = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
        ElseIf (Not IsDate(TextBox25.Text)) Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = detCobranza

            If detCobranza.Rows.Count > 0 Then
                Dim dgCel As New DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = dgCel
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
            MakeTotalesCobranza()
        End If
    End Sub

    ''' <summary>
    ''' Chooses between cash (RadioButton1) and credit (RadioButton2). If saving is disabled, it
    ''' only shows Panel1. A customer listed in VENTASCONFIG for the company, or "80" in TextBox3,
    ''' is treated as cash without asking.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If Me.cmdGrabar.Enabled = False Then
            DeshabilitarPaneles()
            Panel1.Visible = True
            Exit Sub
        End If
        If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 Or TextBox3.Text = "80" Then
            RadioButton1.Checked = True
            Me.cmdGrabar.Focus()
            Exit Sub
        End If
        Dim elec As MsgBoxResult
        ' The question shown depends on whether TextBox3.Tag equals RANGOTICKET. In this branch
        ' Yes means cash and any other non-cancel answer means credit.
        If TextBox3.Tag = RANGOTICKET Then
            elec = MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Venta")
            If elec = vbCancel Then
                TextBox9.Focus()
                Exit Sub
            ElseIf elec = vbYes Then
                RadioButton1.Checked = True
                Me.cmdGrabar.Focus()
                Exit Sub
            Else
                RadioButton2.Checked = True
                ' For credit, the installment count and first due date are taken from existing
                ' installments. Without any, a new sale (TextBox1 empty) uses cantidadcuotas and
                ' Fecha1 plus frecuencia days. A saved sale gets 0 and a blank date, so
                ' GeneraCuotas then stops at its date check.
                If detCobranza.Rows.Count > 0 Then
                    NumericUpDown1.Value = detCobranza.Rows.Count
                    TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                    MakeTotalesCobranza()
                Else
                    If TextBox1.Text = "" Then
                        NumericUpDown1.Value = cantidadcuotas
                        TextBox22.Text = Fecha1.FechaDate.AddDays(Convert.ToDouble(frecuencia))
                    Else

                        NumericUpDown1.Value = 0
                        TextBox22.ResetText()
                    End If

                End If
                GeneraCuotas()
                Me.cmdGrabar.Focus()
                Exit Sub
            End If
        Else
            ' Here the meanings are reversed: Yes means credit and any other non-cancel answer
            ' means cash.
            elec = MsgBox("¿Desea Grabar la venta Crédito?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Venta")
            If elec = vbCancel Then
                TextBox9.Focus()
                Exit Sub
            ElseIf elec = vbYes Then
                RadioButton2.Checked = True
                If detCobranza.Rows.Count > 0 Then
                    NumericUpDown1.Value = detCobranza.Rows.Count
                    TextBox22.Text = detCobranza.Rows(0).Item("VENCIMIENTO")
                    MakeTotalesCobranza()
                Else
                    If TextBox1.Text = "" Then
                        NumericUpDown1.Value = cantidadcuotas
                        TextBox22.Text = Fecha1.FechaDate.AddDays(Convert.ToDouble(frecuencia))
                    Else
                        NumericUpDown1.Value = 0
                        TextBox22.ResetText()
                    End If

                End If
                GeneraCuotas()
                Me.cmdGrabar.Focus()
                Exit Sub
            Else
                RadioButton1.Checked = True

                Me.cmdGrabar.Focus()
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds dtPresupuestoVenta from the quotes stored for the document in TextBox1. Each quote
    ''' is appended through the input controls, the style is applied in Finally, and
    ''' MostrarPresupuestos runs last.
    ''' </summary>
    Public Sub CargaPresupuestoVenta()

        dtPresupuestoVenta.Rows.Clear()
        Dim table As DataTable
        table = sentVentas.DsRecorrerPresupuestoVenta(Val(TextBox1.Text))
        LimpiarPresupuestoVenta()


        Try
            Dim i As Int32
            For i = 0 To table.Rows.Count - 1
                TextBox8.Text = (table.Rows(i).Item("COMPROBANTE"))
                TextBox8.Tag = table.Rows(i).Item("CODCOMPROBANTE")
                TextBox5.Text = table.Rows(i).Item("NUMPRESUPUESTO")
                TextBox5.Tag = table.Rows(i).Item("CODPRESUPUESTO")
                MakeDataSetPresupuestoVenta()
                AgregarNuevoPresupuesto()

            Next
        Catch ex As Exception
            MsgBox(ex.ToString)

        Finally
            MakeDataStylePresupuestoVenta()
        End Try
        MostrarPresupuestos()

    End Sub

    ''' <summary>
    ''' Replaces dtPresupuestoVenta with a fresh table returned by PresupuestosVenta.
    ''' </summary>
    Private Sub MakeTablePresupuestoVenta()
        dtPresupuestoVenta = PresupuestosVenta()
    End Sub

    ''' <summary>
    ''' Follows the same update-or-append rule as MakeDataSetCobranza, using EstadoDetalle8 and
    ''' Linea_8. Codes are read from the controls' Tag values with Val, so a non-numeric tag is
    ''' stored as 0.
    ''' </summary>
    Private Sub MakeDataSetPresupuestoVenta()
        Dim NumFilas As Integer
        Dim dataRow1 As DataRow
        If EstadoDetalle8 = 2 Then
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodComprobante") = Val(TextBox8.Tag)
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("CodPresupuestoVenta") = Val(TextBox5.Tag)
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(Linea_8 - 1).Item("Numero") = TextBox5.Text
            Linea_8 = 0
            EstadoDetalle8 = 0
        Else
            NumFilas = dtPresupuestoVenta.Rows.Count + 1
            dataRow1 = dtPresupuestoVenta.NewRow()
            dataRow1.Item("Lin") = NumFilas
            dtPresupuestoVenta.Rows.Add(dataRow1)
            dtPresupuestoVenta.Rows(NumFilas - 1).Item("CodComprobante") = Val(TextBox8.Tag)
            dtPresupuestoVenta.Rows(NumFilas - 1).Item("CodPresupuestoVenta") = Val(TextBox5.Tag)
            dtPresupuestoVenta.Rows(NumFilas - 1).Item("Comprobante") = TextBox8.Text
            dtPresupuestoVenta.Rows(NumFilas - 1).Item("Numero") = TextBox5.Text

        End If
    End Sub

End Class
End Namespace
