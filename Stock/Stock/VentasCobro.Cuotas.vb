' Builds and edits the installment plan for a credit sale, and handles keyboard navigation and
' field checks on the rest of the sales form. GeneraCuotas splits the invoice total in TxtMoneda12
' into equal rows of detCobranza, spaced TextBox26 days apart from the first due date, and moves
' any rounding remainder into one row. Clicking a grid row loads it into TxtMoneda16, TxtMoneda13
' and TextBox25, and agregarNuevaCuota saves it back. Linea_2 (a 1-based row number) and
' EstadoDetalle2 (2 means a loaded row is being edited) are shared by the grid click, the loaders
' and MakeDataSetCobranza, so a row must be loaded before it can be overwritten. cuotas() opens
' Panel1 and locks the other panels; btAceptar closes it only when the rows add up to the invoice
' total.
Imports System.Data.SqlClient
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports CrystalDecisions.ReportSource

Imports System.Data.OleDb

Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

#Region "Configuracion del DataGrit"

    ''' <summary>
    ''' Writes the three entry fields into detCobranza, either over the row chosen earlier or as a
    ''' new row. detCobranza is attached to myDataSet2 the first time, so the grid can bind to it by
    ''' name.
    ''' </summary>
    Private Function MakeDataSetCobranza()
        'Existe la tabla en el DataSet?
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            'Duplicar la tabla para la impresión
            myDataSet2.Tables.Add(detCobranza)
        End If
        '-----------------------------------------------------------------------
        If EstadoDetalle2 = 2 Then
            ' Edit mode: Linea_2 is the row's 1-based Lin value, so row index Linea_2 - 1 is
            ' overwritten. Both markers are then reset, so the next save appends a new row.
            detCobranza.Rows(Linea_2 - 1).Item("Cuota") = CStr(TxtMoneda16.Text)
            detCobranza.Rows(Linea_2 - 1).Item("Importe") = CStr(TxtMoneda13.Text)
            detCobranza.Rows(Linea_2 - 1).Item("Vencimiento") = CStr(TextBox25.Text)
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim dDactual As Integer
            'Dar de alta una nueva fila en la tabla del DsVentas
            Dim dRow As DataRow
            ' Lin is the row count plus one, so it matches the row's 1-based position while rows
            ' are only appended; Linea_2 lookups depend on this. For example, with 3 rows the new
            ' row gets Lin 4 and is stored at index 3.
            dDactual = detCobranza.Rows.Count + 1
            dRow = detCobranza.NewRow()
            dRow.Item("Lin") = dDactual
            detCobranza.Rows.Add(dRow)
            ' An empty installment number defaults to the Lin value, so the fourth row is numbered
            ' 4.
            detCobranza.Rows(dDactual - 1).Item("Cuota") = IIf(TxtMoneda16.Text = "", dDactual, CStr(TxtMoneda16.Text))
            detCobranza.Rows(dDactual - 1).Item("Importe") = CStr(TxtMoneda13.Text)
            detCobranza.Rows(dDactual - 1).Item("Vencimiento") = CStr(TextBox25.Text)
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the grid's only table style. MappingName must equal the table name "detCobranza",
    ''' or the grid ignores the style and shows default columns.
    ''' </summary>
    Private Function MakeDataStyleCobranza()
        ' Cargar el estilo de grilla
        Dim GridStyle As DataGridTableStyle = New DataGridTableStyle
        ' Crea un estilo de tabla para la grilla
        GridStyle.MappingName = "detCobranza"
        ' Fila alternativa
        GridStyle.AlternatingBackColor = Color.LightGray
        ' Lin is kept as the first column with zero width, so it stays hidden but is still at
        ' column index 0, where DgCuotas_MouseUp reads the row number.
        Dim columna As DataGridTextBoxColumn = New DataGridTextBoxColumn
        columna.MappingName = "Lin"
        columna.HeaderText = "Lin"
        columna.Width = 0
        GridStyle.GridColumnStyles.Add(columna)
        ' Cuota
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Cuota"
        columna.HeaderText = "Cuota"
        columna.Width = 50
        GridStyle.GridColumnStyles.Add(columna)
        ' Importe
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Importe"
        columna.HeaderText = "Importe"
        columna.Width = 100
        GridStyle.GridColumnStyles.Add(columna)
        ' Vencimiento
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Vencimiento"
        columna.HeaderText = "Vencimiento"
        columna.Width = 100
        GridStyle.GridColumnStyles.Add(columna)

        ' Color de la fila seleccionada
        GridStyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only; rows are changed only through the entry fields and
        ' MakeDataSetCobranza.
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(GridStyle)
    End Function
#End Region

    ''' <summary>
    ''' Clears the entry fields and puts the cursor on the installment number, ready for a new row.
    ''' </summary>
    Private Function agregarcuotas()

        Limpiardetallepago()

        TxtMoneda16.Focus()
    End Function
    ''' <summary>
    ''' Loads row Linea_2 into the entry fields and switches to edit mode, so the next
    ''' MakeDataSetCobranza overwrites this row and does not append one. Linea_2 must already hold a
    ''' valid 1-based row number.
    ''' </summary>
    Private Function cargardetalle2()

        TxtMoneda16.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        TxtMoneda13.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Importe"))
        TextBox25.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Vencimiento"))
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2

    End Function

    ''' <summary>
    ''' Requires an amount first, then a due date; only when both are present is the row saved. The
    ''' grid is then restyled and rebound, and the total is recomputed, which warns if it no longer
    ''' matches the invoice.
    ''' </summary>
    Private Function agregarNuevaCuota()

        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        Else
            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()
            Else
                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                ' Selecciona el DataSource desde la tabla del DsCobranza
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
                MakeTotalesCobranza()
            End If
        End If

    End Function

    ''' <summary>
    ''' Regenerates the whole plan from scratch, so any rows edited by hand are lost. It works by
    ''' filling the entry fields for each installment and calling MakeDataSetCobranza, the same path
    ''' a manual entry takes.
    ''' </summary>
    Private Function GeneraCuotas()

        'Elimina todos los registros de la Cobranza
        myDataSet2 = New DataSet

        ' DefineDataSets
        MakeTableFpago()
        ' Vacía las 2 estructuras
        Limpiardetallepago()

        Dim cExtra As Integer
        Dim fextra As Date

        Dim Lineas As Integer

        Dim Cantcuotas As Integer
        ' A count of 0 is treated as a single installment, numbered 0, that carries the whole
        ' total.
        Cantcuotas = CInt(NumericUpDown1.Value)

        Dim FechaCuota As Date
        ' TextBox22 holds the first due date, and CDate throws if it is not a date.
        ' TextBox22_Validated checks this before calling here.
        FechaCuota = CDate(TextBox22.Text)
        Linea_2 = 0
        EstadoDetalle2 = 0
        Dim importecuota As Decimal


        ' frecuencia is the number of days between consecutive due dates.
        frecuencia = CDec(TextBox26.Text)

        Dim importecuotas As Decimal
        Dim extraimporte As Decimal
        Dim acumulimpo As Decimal

        If Cantcuotas = 0 Then
            importecuota = CDec(TxtMoneda12.Text)
        Else
            extraimporte = CDec(TxtMoneda12.Text)
            ' The share is rounded to canDecimales, using Math.Round's default round-half-to-even.
            ' For example, a total of 100 over 3 installments with 2 decimals gives 33.33 each.
            importecuota = Math.Round(extraimporte / Cantcuotas, canDecimales)
        End If

        ' With a count of 0, the loop 0 To 0 runs exactly once and produces one row. cuentacuota =
        ' 1 later lets cuotas() restore the spinner to 0.
        If Cantcuotas = 0 Then

            For cExtra = 0 To Cantcuotas
                TxtMoneda16.Text = CStr(cExtra)
                TxtMoneda13.Text = CStr(importecuota)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                ' Each row gets the current due date, and the date then moves forward by
                ' frecuencia days. With a frequency of 30, the due dates are D, D+30, D+60 and so
                ' on.
                TextBox25.Text = CStr(FechaCuota)
                fextra = FechaCuota.AddDays(frecuencia)
                FechaCuota = fextra
                acumulimpo = CDec(acumulimpo + importecuota)
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For cExtra = 1 To Cantcuotas
                TxtMoneda16.Text = CStr(cExtra)
                TxtMoneda13.Text = CStr(importecuota)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(FechaCuota)
                fextra = FechaCuota.AddDays(frecuencia)
                FechaCuota = fextra
                acumulimpo = CDec(acumulimpo + importecuota)
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = Cantcuotas
        End If

        ' When the count is 0, the single row already equals the total, so no correction happens
        ' and row index Cantcuotas - 1 is never reached with -1.
        If acumulimpo > 0 Then
            Dim totalfactura As Decimal
            totalfactura = CDec(TxtMoneda12.Text)

            If acumulimpo <> totalfactura Then

                ' Over case: a total of 200 in 3 installments gives 66.67 each, which sums to
                ' 200.01. The last row becomes 66.67 - 0.01 = 66.66.
                If acumulimpo > totalfactura Then
                    importecuotas = CDec(detCobranza.Rows(Cantcuotas - 1).Item("Importe"))
                    TxtMoneda13.Text = CStr(importecuotas - (acumulimpo - totalfactura))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(Cantcuotas - 1).Item("Importe") = CStr(TxtMoneda13.Text)
                Else
                    ' Under case: 100 in 3 installments gives 33.33 each, which sums to 99.99. The
                    ' last row's 33.33 plus 0.01 gives 33.34, which is stored in the first row, so
                    ' the rows are 33.34, 33.33 and 33.33.
                    importecuotas = CDec(detCobranza.Rows(Cantcuotas - 1).Item("Importe"))
                    TxtMoneda13.Text = CStr(importecuotas + (totalfactura - acumulimpo))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = CStr(TxtMoneda13.Text)
                End If

                ' The rows are summed again after the correction, so TxtMoneda14 shows what the
                ' grid actually holds and not the pre-rounding total.
                acumulimpo = 0
                For Lineas = 1 To Cantcuotas
                    importecuotas = CDec(detCobranza.Rows(Lineas - 1).Item("Importe"))
                    acumulimpo = acumulimpo + importecuotas
                Next
            End If
        End If


        MakeDataStyleCobranza()
        ' Selecciona el DataSource desde la tabla del DsFpago
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        ' btAceptar later compares TxtMoneda14 with TxtMoneda12, so this value decides whether the
        ' plan is accepted.
        TxtMoneda14.Text = CStr(acumulimpo)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)


    End Function

#Region "METODOS PROPIO DEL VENTA DATA GRID"

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        ' Enter (13) moves on to the next field. Each KeyPress handler here only swallows a key
        ' whose code is 0.
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            ' Enter on the due date leaves the row editor by sending focus to textfocus2, and
            ' marks it with the text "linea".
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            ' Enter on the first due date jumps to Accept; the Validated event of TextBox22 fires
            ' first and regenerates the plan.
            btAceptar.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, Enter and Backspace (Chr(8)) are allowed; any other key is set to 0 and
        ' swallowed below. Enter moves on to the frequency field.
        Dim permitidos As Object = "0123456789" & vbCr & Chr(8)
        If InStr(permitidos, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox26.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the hidden Lin value (column 0) of the clicked row into Linea_2 and loads that row for
    ''' editing. Any exception is swallowed, and the click then does nothing further.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        'Para modificar item de la venta
        Try
            Dim GridArg As DataGrid = CType(sender, DataGrid)
            Dim MyHit As DataGrid.HitTestInfo = GridArg.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(MyHit.Row, 0)
            DgCuotas.Select(MyHit.Row)
            CargarLinea2()
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same as cargardetalle2, except that the cursor goes to the amount, since amounts are what is
    ''' usually corrected after generation.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        TxtMoneda13.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Importe"))
        TextBox25.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Vencimiento"))
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub
#End Region

#Region "METODOS PROPIOS DE COBRANZAS"
    '//Cobranza.....................................................................................
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox25.Focus()
        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks that the plan has rows and that its total matches the invoice before closing the
    ''' panel. CargarFormaPago becomes 2 for "still open" and 3 for "accepted".
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click

        Dim Suma1 As Decimal
        Dim Suma2 As Decimal

        Dim cantcoras As Integer
        cantcoras = detCobranza.Rows.Count

        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        ' Both values come from formatted text boxes and are compared as Decimal, so they must
        ' match exactly, down to the last decimal place.
        Suma1 = CDec(TxtMoneda14.Text)
        Suma2 = CDec(TxtMoneda12.Text)

        If detCobranza.Rows.Count > 0 And Suma1 = Suma2 Then
            CargarFormaPago = 3
        End If

        If Suma1 <> Suma2 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        ' Both checks above run even when the first one fails. The panel closes only if
        ' CargarFormaPago is 3 at this point.
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            Me.cmdGrabar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Cancel always closes the panel and unlocks the form, marking the payment step as done with
    ''' CargarFormaPago = 3.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3

        Panel1.Visible = False
        HabilitarPaneles()

        ' Only for a new sale ("&Grabar"), the plan is discarded. The new DataSet has no tables,
        ' so the table lookup returns Nothing and the grid is left empty.
        If Me.cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If

        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub

    ''' <summary>
    ''' Runs only when the installment option is selected. It opens Panel1 after an optional
    ''' credit-limit warning, and either restores an existing plan or prepares a new one.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked = True Then

            If ControlLimite = 1 Then

                '///CONSULTA DE LIMITE DE CREDITO...
                Dim Acumulado As Decimal
                Acumulado = 0
                Dim cot As Decimal
                Dim ImpoTotal As Decimal
                cot = CDec(TxtMoneda1.Text)
                ImpoTotal = CDec(TxtMoneda12.Text)

                ' Credit use is the open balance plus the invoice total converted by the rate in
                ' TxtMoneda1. For example, a balance of 1000 plus a total of 200 at a rate of 5
                ' gives 2000, which is more than a limit of 1500 and only raises a warning. The
                ' sale is not blocked.
                Acumulado = totalsaldo + (ImpoTotal * cot)

                If Acumulado > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If

            End If

            ' The rest of the form is locked while the plan panel is open; HabilitarPaneles undoes
            ' this from Accept or Cancel.
            DehabilitarPaneles()
            PrimerVencimiento()
            ' When cuentacuota is above zero, a plan already exists. Its total is rechecked and
            ' the spinner is set back to its count, with 1 mapped to 0, matching how GeneraCuotas
            ' records a single-row plan.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota

                End If
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If

            ' For a new plan, 0 becomes 1 installment with a 30-day frequency.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = CStr(30)
            End If

            Panel1.Visible = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Up and Down arrows move focus between the header fields in a fixed order. The next handlers
    ''' form the chain TxtMoneda1, TxtMoneda2, TextBox2, TextBox7 and TextBox21.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

        ' F10 on this field loads an order through CargarPedido; Handled stops the key from going
        ' any further.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido()
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks run only while the form is in edit mode (cmdGrabar enabled). A valid date is
    ''' rewritten in the standard short format by converting it to Date and back to text. A blank
    ''' field fails IsDate, so it shows both messages.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            If IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Each rate option keeps its rate in Tag; choosing one copies that rate into the rate box, but
    ''' only while editing.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = CStr(rbCotizacion1Compra.Tag)
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = CStr(rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = CStr(rbCotizacion2Compra.Tag)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = CStr(rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    ''' <summary>
    ''' Any valid first due date that is not earlier than the receipt date causes the whole plan to
    ''' be regenerated, which discards rows edited by hand.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        ' Si cambia el 1er vencimiento hay que recalcular los vencimientos
        ' para ello debe pasar por el método GeneraCuotas

        ' Mensaje si no tiene fecha= 1er vencimiento
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        ' Si no es fecha válida-----------------------------------------------------
        If IsDate(TextBox22.Text) = True Then

            ' Mensaje si la fecha ingresada es menor a la fecha del comprobante
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If

            ' Mensaje si no seleccionó cant. de coutas
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If

            GeneraCuotas()

        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Sums the Importe column into TxtMoneda14 and warns, moving focus to the count, when the sum
    ''' differs from the invoice total. Empty tables give 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        ' Sumar las celdas del DataGrid para obtener los totales

        'Declarar variables
        Dim subtotal3 As Decimal ' Para acumular el total de c/ item
        Dim importeC3 As Decimal ' Cantidad
        Dim rv3 As Integer ' Recorre las filas de la grilla
        Dim cantcoras3 As Integer ' Las lineas que trae la grilla


        Dim totalCobranza As Decimal
        Dim importetotalfact As Decimal


        cantcoras3 = detCobranza.Rows.Count

        For rv3 = 1 To cantcoras3
            ' Cargar los subtotales de cada item
            importeC3 = CDec(detCobranza.Rows(rv3 - 1).Item("Importe"))
            subtotal3 = subtotal3 + importeC3
        Next

        'Carga el total acumulado de cada fila
        TxtMoneda14.Text = CStr(subtotal3)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        totalCobranza = CDec(TxtMoneda14.Text)
        importetotalfact = CDec(TxtMoneda12.Text)

        If totalCobranza <> importetotalfact Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, but it is formatted with TextoText and skips the comparison
    ''' with the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        ' Sumar las celdas del DataGrid para obtener los totales

        'Declarar variables
        Dim subtotal3 As Decimal ' Para acumular el total de c/ item
        Dim rv3 As Integer ' Recorre las filas de la grilla
        Dim cantcoras3 As Integer ' Las lineas que trae la grilla

        cantcoras3 = detCobranza.Rows.Count

        For rv3 = 1 To cantcoras3
            ' Cargar los subtotales de cada item
            subtotal3 = CDec(subtotal3 + detCobranza.Rows(rv3 - 1).Item("Importe"))
        Next

        'Carga el total acumulado de cada fila
        TxtMoneda14.Text = CStr(subtotal3)
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub


    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    ''' <summary>
    ''' Locks the same seven containers that HabilitarPaneles unlocks, so the two must be kept in
    ''' step if a container is added.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        Panel2.Enabled = False
        Panel3.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True
        Panel2.Enabled = True
        Panel3.Enabled = True

    End Sub


    ''' <summary>
    ''' Enter moves to TextBox21. '*' (42) opens the salesperson lookup when the field is editable;
    ''' a nonzero key from the lookup fills the code (in Tag), the number (in Text) and the name.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            TextBox21.Focus()
        End If
        If Keyascii = 42 And TextBox7.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' While editing, the typed number is upper-cased and checked. A Tag of 0 means it was not
    ''' found; otherwise the name and commission percentage are loaded, for the current company,
    ''' into Label29 and comision.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If Me.cmdGrabar.Enabled = True Then
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, CStr(Principal.EmpCodigo))

            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, CStr(Principal.EmpCodigo))
            End If
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            cmdGrabar.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1 or 0. The round trip stops because
    ''' CheckedChanged fires only when Checked actually changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = CStr(1)
            Estado = 1
        Else
            TextBox8.Text = CStr(0)
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox18; this handler and TxtMoneda17_KeyDown have no Handles clause.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox11 follows the option (1 or 0) only while no sale lines exist; once detVentas has
    ''' rows, the option shows a warning in either save mode.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = CStr(0)
            Else
                TextBox11.Text = CStr(1)
            End If
        ElseIf Me.cmdGrabar.Enabled And (Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod.") Then
            If detVentas.Rows.Count > 0 Then
                Mensaje("Solo puede definir antes de cargar el detalle...")
            End If
        End If
    End Sub


End Class

End Namespace
