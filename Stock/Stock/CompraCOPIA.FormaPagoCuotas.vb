' Handles the money side of a purchase form: exchange rates for the chosen date, totals of the
' purchase lines in detCompra, a schedule of installments ("cuotas") kept in detPaganza and shown
' in DgCuotas, locking and unlocking of the input controls, and printing of the voucher through
' Crystal Reports. The installment routines share detPaganza, myDataSet2 and two state fields:
' EstadoDetalle2 (0 means the next save appends a row, 2 means it overwrites row Linea_2) and
' Linea_2 (1-based row number being edited). MakeTableFpago must build detPaganza before any
' routine writes to it. MakeTotales leaves the invoice total in TxtMoneda12, which GeneraCuotas
' and MakeTotalesPaganzas read as the amount the cuotas must add up to.
Imports System.Windows.Forms
Imports System.Factory.Sql
Imports System.Factory.SQLTable
Imports WinPopup
Imports System.Factory.Common
Imports System.Data.SqlClient
Imports BD
Imports Stock.Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

#Region " PROCEDIMIENTO DE COTIZACIONES DE FECHA ELEGIDA "
    ''' <summary>
    ''' Looks up the rates of the currency in TextBox6.Tag for the date in Fecha1. It binds the four
    ''' rate columns of the first row of "Table" to the radio buttons' Tag, then copies both sale
    ''' rates into TxtMoneda1 and TxtMoneda2. Any exception empties both boxes. The Finally block
    ''' warns when either box is empty, so a failed query and a date with no rate give the same
    ''' message.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim rstTMP1 As New DataSet
            rstTMP1 = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)

            ' A control property can hold only one binding, so the old bindings must be removed
            ' before a second call, for example after the date changes, can add new ones.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", rstTMP1, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", rstTMP1, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", rstTMP1, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", rstTMP1, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            ' The Tag has just been filled from the bound row, so this takes the first currency's
            ' sale rate.
            TxtMoneda1.Text = rbCotizacion1Venta.Tag

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag

            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Like MonedaCotizacion, but for the currency in TextBox10.Tag, with no error handling, so a
    ''' failed query propagates to the caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim rstTMP1 As New DataSet
        rstTMP1 = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", rstTMP1, "Table.Cotizacion1Venta"))
        ' Clearing right after Add keeps the value that was pushed into Text and detaches the box
        ' from the DataSet, so later typing does not write back into it.
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)
    End Sub

#Region " MAKE TOTALES "
    ''' <summary>
    ''' Sums Exenta, Gravada, Iva, Descuento and cantidad over every detCompra row and fills the
    ''' total boxes. Example: rows with Exenta 10/0, Gravada 0/121, Iva 0/21 and Descuento 5/0 give
    ''' TxtMoneda9 = 131, TxtMoneda8 = 121 with Tag "100", TxtMoneda11 = "21" and TxtMoneda12 = 126.
    ''' </summary>
    Private Sub MakeTotales()
        Dim counter As Integer
        Dim mTotalExenta As Decimal
        Dim mTotalGravada As Decimal
        Dim mTotalIva As Decimal
        Dim mtotaldescuento As Decimal
        Dim mtotalcantidad As Decimal
        Dim Recorrer As Integer = detCompra.Rows.Count
        Dim mValor As Decimal
        Dim opera As Decimal
        Dim iva As Decimal

        Dim sExenta As String
        Dim sGravada As String

        ' With no rows the loop does not run, and every total stays 0.
        For counter = 1 To Recorrer

            ' Each cell is converted implicitly to Decimal, so every row needs a numeric value in
            ' these five columns; DBNull cannot be converted.
            mValor = detCompra.Rows(counter - 1).Item("Exenta")
            mTotalExenta = Decimal.Add(mTotalExenta, mValor)
            mValor = detCompra.Rows(counter - 1).Item("Gravada")
            mTotalGravada = Decimal.Add(mTotalGravada, mValor)
            mValor = detCompra.Rows(counter - 1).Item("Iva")
            mTotalIva = Decimal.Add(mTotalIva, mValor)
            mValor = detCompra.Rows(counter - 1).Item("Descuento")
            mtotaldescuento = Decimal.Add(mtotaldescuento, mValor)
            mValor = detCompra.Rows(counter - 1).Item("cantidad")
            mtotalcantidad = Decimal.Add(mtotalcantidad, mValor)

            mValor = 0

        Next

        TxtMoneda10.Text = mtotaldescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        opera = Decimal.Add(mTotalExenta, mTotalGravada)
        TxtMoneda9.Text = opera
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = mTotalExenta
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = mTotalGravada
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = mtotalcantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        TxtMoneda11.Text = 0
        iva = 0

        TxtMoneda11.Text = iva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        ' Rounding to candecimales happens before the text conversion, so the stored string has
        ' the form's precision.
        mTotalIva = Math.Round(mTotalIva, candecimales)

        sGravada = CStr(mTotalIva)
        ' CStr follows the current culture. With a comma decimal separator, 21,5 becomes "21,5"
        ' and then "21.5", the point form that SQL text expects.
        sGravada = sGravada.Replace(".", "")      'para mandar el punto al SQL
        sGravada = sGravada.Replace(",", ".")      'para mandar el punto al SQL

        ' Tag and Text both receive the SQL-style IVA string, overwriting the 0 written just
        ' above.
        TxtMoneda11.Tag = sGravada
        TxtMoneda11.Text = sGravada
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        '--- Neto Gravada = Gravada - Iva ---

        opera = Decimal.Subtract(mTotalGravada, mTotalIva)

        opera = Math.Round(opera, candecimales)
        sExenta = CStr(opera)
        sExenta = sExenta.Replace(".", "")      'para mandar el punto al SQL
        sExenta = sExenta.Replace(",", ".")      'para mandar el punto al SQL

        ' Only the Tag changes here. TxtMoneda8.Text keeps the gross gravada, while the Tag gets
        ' the net amount in SQL form, e.g. 121 - 21 gives "100".
        TxtMoneda8.Tag = sExenta
        '--- Suma las Exenta + Gravada - Descuento ---

        opera = Decimal.Subtract((Decimal.Add(mTotalExenta, mTotalGravada)), mtotaldescuento)
        ' This is the invoice total that the installments are checked against.
        TxtMoneda12.Text = opera
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
#End Region

    ''' <summary>
    ''' Clears only the three input boxes and keeps the rows. GeneraCuotas calls it between
    ''' generated installments.
    ''' </summary>
    Private Sub limpiaFormaPago()
        TxtMoneda16.Text = "" 'Cuota
        TxtMoneda13.Text = "" 'Importe
        TextBox25.Text = "" 'Vencimientos
    End Sub

    ''' <summary>
    ''' Full reset of the schedule: rows, edit state back to append mode, grid style and grid
    ''' source.
    ''' </summary>
    Private Sub limpiardetallepago()
        TxtMoneda16.Text = "" 'Cuota
        TxtMoneda13.Text = "" 'Importe
        TextBox25.Text = "" 'Vencimientos

        detPaganza.Rows.Clear()
        Linea_2 = 0
        EstadoDetalle2 = 0
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' textfocus2's Text acts as a step marker. "linea" tries to save the typed cuota. On success
    ''' the marker changes, and the second If, which checks the text again in the same call, clears
    ''' the inputs for the next cuota.
    ''' </summary>
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            ' agregarNuevaCuota returns Nothing on validation failure, which converts to False, so
            ' the marker stays "linea".
            If agregarNuevaCuota() Then
                textfocus2.Text = "agregarcuotas()"
                textfocus2.Focus()
            End If
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub

#Region " FORMA DE PAGO Y CUOTAS "
    ''' <summary>
    ''' Creates the schema only; MakeDataSetPaganza attaches it to myDataSet2. Importe and
    ''' Vencimiento are stored as text, so the totals routines convert them back to Decimal.
    ''' </summary>
    Private Function MakeTableFpago()
        detPaganza = New DataTable("detPaganza")

        Dim column As DataColumn

        column = New DataColumn("Lin", GetType(System.Int64))
        detPaganza.Columns.Add(column)

        column = New DataColumn("Cuota", GetType(System.Int64))
        detPaganza.Columns.Add(column)

        column = New DataColumn("Importe", GetType(System.String))
        detPaganza.Columns.Add(column)

        column = New DataColumn("Vencimiento", GetType(System.String))
        detPaganza.Columns.Add(column)


    End Function

    Private Function MakeDataSetPaganza()

        ' The table is added to the DataSet once; later calls only add or change rows.
        If Not (myDataSet2.Tables.Contains("detPaganza")) Then
            myDataSet2.Tables.Add(detPaganza)
        End If

        Dim row As DataRow

        ' Edit mode overwrites the row loaded by cargardetalle2 or CargarLinea2, then returns to
        ' append mode so the next save adds a row.
        If EstadoDetalle2 = 2 Then
            detPaganza.Rows(Linea_2 - 1).Item("Cuota") = TxtMoneda16.Text
            detPaganza.Rows(Linea_2 - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Linea_2 - 1).Item("Vencimiento") = TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0
        Else

            ' The new line number is the row count plus one, so Lin - 1 is the index of the row
            ' just appended. With 3 rows, the new row has Lin 4 at index 3.
            Dim Lin As Integer = detPaganza.Rows.Count + 1 ' no se si hay filas eliminadas
            row = detPaganza.NewRow

            row("Lin") = Lin
            detPaganza.Rows.Add(row)
            ' An empty cuota box numbers the installment with its line, e.g. 4.
            detPaganza.Rows(Lin - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", Lin, TxtMoneda16.Text)
            detPaganza.Rows(Lin - 1).Item("Importe") = TxtMoneda13.Text
            detPaganza.Rows(Lin - 1).Item("Vencimiento") = TextBox25.Text
        End If

    End Function

    Private Function MakeDataStylePaganza()
        Dim gridTableStylePaganza As New System.Windows.Forms.DataGridTableStyle
        ' The MappingName must equal the table name for the DataGrid to apply this style to
        ' detPaganza.
        gridTableStylePaganza.MappingName = "detPaganza"
        gridTableStylePaganza.AlternatingBackColor = Color.LightGray

        Dim columnStylePaganza1 As New DataGridTextBoxColumn
        columnStylePaganza1.MappingName = "Lin"
        columnStylePaganza1.HeaderText = ""
        ' Width 0 keeps Lin in the table but hides it from the user.
        columnStylePaganza1.Width = 0
        gridTableStylePaganza.GridColumnStyles.Add(columnStylePaganza1)

        Dim columnStylePaganza2 As New DataGridTextBoxColumn
        columnStylePaganza2.MappingName = "Cuota"
        columnStylePaganza2.HeaderText = "Cuota"
        columnStylePaganza2.Width = 50
        gridTableStylePaganza.GridColumnStyles.Add(columnStylePaganza2)

        Dim columnStylePaganza3 As New DataGridTextBoxColumn
        columnStylePaganza3.MappingName = "Importe"
        columnStylePaganza3.HeaderText = "Importe"
        columnStylePaganza3.Width = 100
        gridTableStylePaganza.GridColumnStyles.Add(columnStylePaganza3)

        Dim columnStylePaganza4 As New DataGridTextBoxColumn
        columnStylePaganza4.MappingName = "Vencimiento"
        columnStylePaganza4.HeaderText = "Vencimiento"
        columnStylePaganza4.Width = 100
        gridTableStylePaganza.GridColumnStyles.Add(columnStylePaganza4)

        gridTableStylePaganza.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only, so changes go through the input boxes and MakeDataSetPaganza.
        DgCuotas.ReadOnly = True

        ' Clearing first keeps a single style with this mapping name when the method runs again.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(gridTableStylePaganza)

    End Function

    Private Function agregarcuotas()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""

        TxtMoneda16.Focus()
    End Function

    ''' <summary>
    ''' Loads row Linea_2 into the input boxes and switches to edit mode; Linea_2 must be a valid
    ''' 1-based row.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function


    ''' <summary>
    ''' Needs both an importe and a due date. If either is missing, it shows a message, moves focus
    ''' and returns Nothing. Otherwise it saves the row, rebinds the grid, recomputes the totals and
    ''' returns True.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota", WinPopup1)
            TxtMoneda16.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento", WinPopup1)
            TextBox25.Focus()
            Exit Function
        End If

        MakeDataSetPaganza()
        MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
        MakeTotalesPaganzas()
        agregarNuevaCuota = True
    End Function


    ''' <summary>
    ''' Rebuilds the schedule from scratch. It splits TxtMoneda12 into NumericUpDown1 equal
    ''' installments, due every 30 days from the date in Fecha2, each rounded to candecimales. It
    ''' then moves any rounding difference into one row, so the rows add up to the invoice total.
    ''' </summary>
    Private Function GeneraCuotas()
        limpiardetallepago()
        Dim cuota As Integer
        Dim maximocuota As Integer
        maximocuota = NumericUpDown1.Value
        Dim vencimiento As Date
        vencimiento = Fecha2.FechaCadena
        Dim importecuota As Decimal
        Dim totalimportes As Decimal
        Dim totalfactura As Decimal

        ' Zero installments means a single payment of the whole total; this also avoids dividing
        ' by zero.
        If maximocuota = 0 Then
            importecuota = TxtMoneda12.Text
        Else
            totalfactura = TxtMoneda12.Text
            importecuota = Math.Round(Decimal.Divide(totalfactura, maximocuota), candecimales)
        End If

        If maximocuota = 0 Then
            ' Runs once, for cuota 0, so the row has Cuota 0 and the whole amount, and cuentacuota
            ' is set to 1.
            For cuota = 0 To maximocuota
                TxtMoneda16.Text = cuota
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = vencimiento
                vencimiento = vencimiento.AddDays(30)
                totalimportes = Decimal.Add(totalimportes, importecuota)
                MakeDataSetPaganza()
                limpiaFormaPago()
            Next
            cuentacuota = 1
        Else
            ' Example: total 100, 3 cuotas, 2 decimals. Rows of 33.33 are due on day 0, 30 and 60,
            ' and the running sum is 99.99.
            For cuota = 1 To maximocuota
                TxtMoneda16.Text = cuota
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = vencimiento

                vencimiento = vencimiento.AddDays(30)
                totalimportes = Decimal.Add(totalimportes, importecuota)
                MakeDataSetPaganza()
                limpiaFormaPago()
            Next
            cuentacuota = maximocuota
        End If


        ' With zero installments the single row equals the total, so the index math below runs
        ' only when maximocuota is at least 1.
        If totalimportes > Decimal.Zero Then
            Dim totalcomprobante As Decimal = TxtMoneda12.Text
            If totalimportes <> totalcomprobante Then
                ' An overshoot is taken from the last cuota: 200 in 3 gives 66.67 each and a sum
                ' of 200.01, so the last row becomes 66.66.
                If totalimportes > totalcomprobante Then
                    totalfactura = detPaganza.Rows(maximocuota - 1).Item("Importe")
                    TxtMoneda13.Text = Decimal.Subtract(totalfactura, (Decimal.Subtract(totalimportes, totalcomprobante)))
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(maximocuota - 1).Item("Importe") = TxtMoneda13.Text
                Else
                    ' A shortfall is added to the first cuota: in the 100 / 3 example the first
                    ' row becomes 33.34.
                    totalfactura = detPaganza.Rows(0).Item("Importe")
                    TxtMoneda13.Text = Decimal.Add(totalfactura, (Decimal.Subtract(totalcomprobante, totalimportes)))
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    detPaganza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If
                ' Sums the rows again after the adjustment, so TxtMoneda14 shows the final total
                ' rather than the pre-rounding sum.
                totalimportes = Nothing
                For cuota = 1 To maximocuota
                    totalfactura = detPaganza.Rows(cuota - 1).Item("Importe")
                    totalimportes = Decimal.Add(totalimportes, totalfactura)
                Next
            End If
        End If

        MakeDataStylePaganza()
        DgCuotas.DataSource = myDataSet2.Tables("detPaganza")
        TxtMoneda14.Text = totalimportes
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    ''' <summary>
    ''' Same as cargardetalle2, but puts focus on the importe box instead of the cuota box.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detPaganza.Rows(Linea_2 - 1).Item("Cuota")
        TxtMoneda13.Text = detPaganza.Rows(Linea_2 - 1).Item("Importe")
        TextBox25.Text = detPaganza.Rows(Linea_2 - 1).Item("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    ''' <summary>
    ''' Adds up the Importe text of every row into TxtMoneda14. If the sum differs from the invoice
    ''' total in TxtMoneda12, it warns and moves focus to NumericUpDown1 so the schedule can be
    ''' regenerated.
    ''' </summary>
    Private Sub MakeTotalesPaganzas()
        Dim counter As Integer
        Dim importeacumulado As Decimal
        Dim Recorrer As Integer = detPaganza.Rows.Count
        Dim mValor As Decimal

        For counter = 1 To Recorrer
            mValor = detPaganza.Rows(counter - 1).Item("Importe")
            importeacumulado = Decimal.Add(importeacumulado, mValor)
        Next

        TxtMoneda14.Text = importeacumulado
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        Dim sumaimportes As Decimal
        sumaimportes = TxtMoneda14.Text
        Dim totalfactura As Decimal
        totalfactura = TxtMoneda12.Text

        If sumaimportes <> totalfactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura", WinPopup1)
            NumericUpDown1.Focus()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Locks the header, the detail grid and the action buttons. HabilitarPaneles unlocks the same
    ''' set, so any control added here needs adding there too.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        GroupBox4.Enabled = False
        Panel2.Enabled = False
        TextBox11.Enabled = False
        TextBox12.Enabled = False
        TextBox8.Enabled = False

        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        Fecha1.Enabled = False

        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TextBox24.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda23.Enabled = False

        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda10.Enabled = False
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False
        cmdCargarOrdenesCompra.Enabled = False
        cmdCargarPorcentajePrecio.Enabled = False
        cmdCargarGastosCompras.Enabled = False
        cmdFormaPago.Enabled = False
        dgDetalle.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox4.Enabled = True
        Panel2.Enabled = True
        TextBox11.Enabled = True
        TextBox12.Enabled = True
        TextBox8.Enabled = True

        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        Fecha1.Enabled = True

        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox24.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda23.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda10.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
        cmdCargarOrdenesCompra.Enabled = True
        cmdCargarPorcentajePrecio.Enabled = True
        cmdCargarGastosCompras.Enabled = True
        cmdFormaPago.Enabled = True
        dgDetalle.Enabled = True
    End Sub

#Region "Imprimir"

    '************** IMPRIMIR FACTURA   ***********************

    Public Sub BuscarXNumero()
        ' Opens the search over purchases with a null ESTADO, joined to their voucher type and
        ' supplier. Extra columns show the supplier name, the purchase date as dd/mm/yyyy (CONVERT
        ' style 103) and the payment order number.
        MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE TC, COMPRAS C, PROVEEDOR P", _
            "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA)", _
            "C.CODCOMPRA", "RTRIM(C.NUMCOMPRA)", _
            "Buscar Compras", _
            "TC.CODCOMPROBANTE = C.CODCOMPROBANTE AND C.CODPROVEEDOR = P.CODPROVEEDOR AND  C.ESTADO IS NULL AND  C.CODEMPRESA = ", _
            "", "", _
            "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "Proveedor", _
            "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", _
            "RTRIM(ISNULL(C.NROORDEN,0))", "Orden Pago", _
            "", "", "")

        ' A key of 0 means nothing was chosen, so the form stays as it is.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = Val(MdBuscador.Campo_clave_tablas)
            AsignarDataBindsBuscar(Val(MdBuscador.Campo_clave_tablas))
        End If
    End Sub

    Private Sub ImprimirComprobante()
        Dim fImpresion As New frmMensaje
        fImpresion.lblMensaje.Text = "Desea imprimir este Comprobante"
        fImpresion.ShowDialog()

        If fImpresion.DialogResult = DialogResult.Yes Then
            ' Runs only while no printer is known. Each OK looks up the printer set for this
            ' branch (TextBox8.Tag), voucher type (TextBox3.Tag) and machine IP; an invalid name
            ' resets to empty and asks again. Cancel leaves the loop with the name still empty.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", principal.IpMaquina, principal.EmpCodigo)

                    Dim pDoc As PrintDocument = New PrintDocument()
                    pDoc.PrinterSettings.PrinterName = nomImpresora

                    ' Check if the Printer Settings are valid
                    If Not pDoc.PrinterSettings.IsValid Then Mensajes("La impresora especificada no es válida") : nomImpresora = ""
                    pDoc.Dispose()
                Else

                    Exit Do
                End If
            Loop

            ' nomImpresora keeps a valid name after printing, so later prints skip the lookup.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo Comprobante", WinPopup1)
                PrintReport(nomImpresora)
            End If
        Else
            Mensaje("Comprobante no impreso", WinPopup1)
        End If
        fImpresion.Dispose()
    End Sub

    ''' <summary>
    ''' Fills a fresh impCompraCosto report from Impfactura and prints one uncollated copy; page
    ''' range 0 to 0 prints all pages. The report is closed and disposed afterwards.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        reporte = New Reportes.impCompraCosto

        Dim margins As PageMargins = reporte.PrintOptions.PageMargins
        margins.bottomMargin = 350
        margins.leftMargin = 350
        margins.rightMargin = 350
        margins.topMargin = 350
        reporte.PrintOptions.ApplyPageMargins(margins)
        reporte.SetDataSource(Impfactura())
        reporte.PrintOptions.PrinterName = printerName
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub

#End Region

    Function Impfactura() As DataSet
        Ver = New VerInformes
        ' Builds the report data for the purchase number in TextBox1, using the form's decimal
        ' count and the TARJETAS, ESN, SIMCARD and CARGAEXPRES values.
        Impfactura = informe.ImpCompra(TextBox1.Text, candecimales, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function

End Class
End Namespace
