' Prints a purchase's documents and manages the payment methods entered for it on this form.
' Imprimir offers the payment order and then the purchase voucher, finding a printer name by
' lookup and checking it before each print. Payment lines live in the detFormaPago table, keyed by
' LIN: they are added or edited from the entry fields, reloaded from the database, or deleted.
' After each change, the total paid in the document's currency is recomputed into TxtMoneda33 and
' the grid is rebuilt. The methods pass data through shared fields: CodTipoPago, TipoPago,
' codmoneda, Moneda, the quote and amount controls, lineaPago and modificarFormaPago. These must
' be set before MakeDataSetFormaPago stores a row.
Imports System.Data.SqlClient
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class CompraCOPIAconretencion
    Inherits System.Windows.Forms.Form
#Region "Imprimir"
    Private Sub Imprimir()
        Dim QuieroImprimir As MsgBoxResult
        QuieroImprimir = MsgBox("¿Desea imprimir la Orden de Pago?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra")
        If QuieroImprimir = MsgBoxResult.Yes Then
            ' Repeats until a printer name passes validation or the user presses Cancel. The name
            ' is looked up in DETPC with a filter built from TextBox8.Tag, TextBox3.Tag and
            ' IpMaquina, so pressing OK without changing those values gives the same result again.
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                Dim NoDisponible As MsgBoxResult
                NoDisponible = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
                If NoDisponible = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pr As New System.Drawing.Printing.PrintDocument
                    pr.PrinterSettings.PrinterName = nomImpresora
                    ' Verification that the printer exists.
                    If (Not pr.PrinterSettings.IsValid) Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        ' Clearing the name keeps the While looping, so the user is asked again.
                        nomImpresora = ""
                    End If
                    pr.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New Reportes.infOrdenPago
                ' Val turns non-numeric text in TextBox1 into 0 rather than failing.
                reporte.SetDataSource(informe.InfOrdenPago(Val(TextBox1.Text)))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' Prints one copy, uncollated; a start and end page of 0 and 0 means every page.
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
            End If
        End If
        ' nomImpresora keeps the name validated for the payment order, so this loop is skipped and
        ' the voucher goes to the same printer without asking again.
        QuieroImprimir = MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra")
        If QuieroImprimir = MsgBoxResult.Yes Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                Dim NoDisponible As MsgBoxResult
                NoDisponible = MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante")
                If NoDisponible = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox8.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim pr As New System.Drawing.Printing.PrintDocument
                    pr.PrinterSettings.PrinterName = nomImpresora
                    ' Verification that the printer exists.
                    If (Not pr.PrinterSettings.IsValid) Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    pr.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                reporte = New Reportes.impCompraCosto
                ' CLng raises an exception on non-numeric text in TextBox1, unlike the Val used
                ' for the payment order.
                reporte.SetDataSource(informe.ImpCompra(CLng(TextBox1.Text), candecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
            End If
        End If

    End Sub
#End Region
#Region "EVENTOS DE PANELES"
    ''' <summary>
    ''' Showing a panel reloads its grid through MostrarDataGrid with index 0 to 3 for Panels 1, 3,
    ''' 4 and 5. Hiding a panel does nothing.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Panel1.Visible = True Then
            MostrarDataGrid(0)
        End If
    End Sub
    Private Sub Panel3_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Panel3.Visible = True Then
            MostrarDataGrid(1)
        End If
    End Sub
    Private Sub Panel4_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Panel4.Visible = True Then
            MostrarDataGrid(2)
        End If
    End Sub
    Private Sub Panel5_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Panel5.Visible = True Then
            MostrarDataGrid(3)
        End If
    End Sub
#End Region
#Region "FORMA DE PAGO"
    Private Sub AgregarDetalleFormaPago()
        ' Checks run in order and stop at the first failure, putting focus on the field to
        ' correct.
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Forma de Pago", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox24.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox24.Focus()
            Exit Sub
        End If
        ' OrElse keeps CDec from running on blank text. Text that is not a number still makes CDec
        ' throw.
        If TxtMoneda36.Text.Trim = "" OrElse CDec(TxtMoneda36.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion", WinPopup1)
            TxtMoneda36.Focus()
            Exit Sub
        End If
        If TxtMoneda34.Text.Trim = "" OrElse CDec(TxtMoneda34.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion", WinPopup1)
            TxtMoneda34.Focus()
            Exit Sub
        End If
        ' A blank amount becomes 0 and is then rejected by the next check as missing.
        If TxtMoneda32.Text = "" Then TxtMoneda32.Text = 0
        If TxtMoneda32.Text = 0 Then
            Mensaje("Ingrese el Importe", WinPopup1)
            TxtMoneda32.Focus()
            Exit Sub
        End If
        ' For a new line, lineaPago becomes one past the highest LIN. On an empty table, Compute
        ' returns DBNull, whose text Val reads as 0, so the first line is 1. LINs 1, 2 and 5 give
        ' 6. When editing, lineaPago keeps the row index chosen earlier.
        If modificarFormaPago = False Then lineaPago = Val(detFormaPago.Compute("MAX(LIN)", "").ToString) + 1
        cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
        cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
        importeFormaPago.TextoSQL(CDec(TxtMoneda32.Text))
        ' aceptar is checked right after the dispatch. A line is stored only if it is still True
        ' at that point. Types other than CHE, TAR and NC skip the dispatch entirely.
        aceptar = True
        Select Case TextBox5.Text.Trim
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
        End Select
        If aceptar = False Then
            Exit Sub
        End If
        importePago = importeFormaPago.Text
        ' A payment in the document currency (TextBox6) is added as entered. Any other currency is
        ' converted as amount × cotizacion1 ÷ TxtMoneda1. For example, 100 at a quote of 20 with
        ' TxtMoneda1 at 4 adds 500.
        If Moneda = TextBox6.Text Then
            importeIngresado = importeIngresado + importePago
        Else
            aux = cotizacion1.Text
            importeAuxiliar = importePago * aux
            aux = TxtMoneda1.Text
            ' The result is rounded to whole units when the document currency has DECIMALES = 0,
            ' and otherwise to CANDECIMALESIMPORTE places.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                canDecimalesRedondeoFormaPago = 0
            Else
                canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
            End If
            ' Math.Round rounds midpoints to even by default, so 2.5 at zero decimals adds 2.
            importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaPago)
        End If
        ' The running total is shown in TxtMoneda33 first. The row is then stored and the grid
        ' rebuilt, and CalcularVuelto works from the new total.
        TxtMoneda33.TextoSQL(importeIngresado)
        cmdEliminaFormaPago.Enabled = False
        Me.limpiarFormaDePago()
        MakeDataSetFormaPago()
        MakeDataStyleFormaPago()
        MostrarDataGridFormaPago()
        CalcularVuelto()
        TextBox5.Focus()
    End Sub
    Private Sub CargarFormaPago()
        ' Reloads every saved payment line for the document number in TextBox1. The table is
        ' emptied and the total reset first, so the lines are not added twice.
        Dim DtFP As DataTable = sentCompras.DsRecorrerFormasPago(Val(TextBox1.Text))
        detFormaPago.Rows.Clear()
        limpiarFormaDePago()
        Try
            importeIngresado = 0
            For i As Integer = 0 To DtFP.Rows.Count - 1
                ' Each saved row is copied into the shared fields that MakeDataSetFormaPago reads.
                ' When modificarFormaPago is False, that call appends a new row whose LIN is one
                ' past the highest so far. Loaded rows are therefore numbered 1, 2, 3 in load
                ' order whatever their CODPAGO.
                lineaPago = DtFP.Rows(i).Item("CODPAGO")
                CodTipoPago = DtFP.Rows(i).Item("CODTIPOPAGO")
                TipoPago = DtFP.Rows(i).Item("NUMTIPOPAGO")
                codmoneda = DtFP.Rows(i).Item("CODMONEDA")
                Moneda = DtFP.Rows(i).Item("MONEDA")
                DecimalMonedaPago()
                cotizacion1.TextoSQL(CDec(DtFP.Rows(i).Item("COTIZACION1")))
                cotizacion2.TextoSQL(CDec(DtFP.Rows(i).Item("COTIZACION2")))
                importeFormaPago.TextoSQL(CDec(DtFP.Rows(i).Item("IMPORTE")))
                importePago = importeFormaPago.Text
                ' Uses the same currency conversion and rounding as AgregarDetalleFormaPago, so a
                ' reloaded total matches the one built when the lines were entered.
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + importePago
                Else
                    aux = cotizacion1.Text
                    importeAuxiliar = importePago * aux
                    aux = TxtMoneda1.Text
                    If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If
                    importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaPago)
                End If
                MakeDataSetFormaPago()
                Me.limpiarFormaDePago()
            Next
            TxtMoneda33.TextoSQL(importeIngresado)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeDataStyleFormaPago()
        End Try

    End Sub
    ''' <summary>
    ''' LIN is the only key column, so adding a row with an existing LIN raises a constraint error.
    ''' Quotes and amounts are stored as text, so any sum must convert them back to numbers.
    ''' </summary>
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")
        Dim PrimaryKeyColumns(1) As DataColumn
        Dim coLIN As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim coCODTIPOPAGO As DataColumn = New DataColumn("CODTIPOPAGO", GetType(Long))
        Dim coNUMTIPOPAGO As DataColumn = New DataColumn("NUMTIPOPAGO", GetType(String))
        Dim coCODMONEDA As DataColumn = New DataColumn("CODMONEDA", GetType(Long))
        Dim coNUMMONEDA As DataColumn = New DataColumn("NUMMONEDA", GetType(String))
        Dim coCOTIZACION1 As DataColumn = New DataColumn("COTIZACION1", GetType(String))
        Dim coCOTIZACION2 As DataColumn = New DataColumn("COTIZACION2", GetType(String))
        Dim coIMPORTE As DataColumn = New DataColumn("IMPORTE", GetType(String))

        Dim coNUMCAJA As DataColumn = New DataColumn("NUMCAJA", GetType(String))
        Dim coNUMEROCAJA As DataColumn = New DataColumn("NUMEROCAJA", GetType(String))
        Dim coCODCONCEPTO As DataColumn = New DataColumn("CODCONCEPTO", GetType(Long))
        Dim coNUMCONCEPTO As DataColumn = New DataColumn("NUMCONCEPTO", GetType(String))
        Dim coDESCONCEPTO As DataColumn = New DataColumn("DESCONCEPTO", GetType(String))
        Dim coNUMEROEGRESO As DataColumn = New DataColumn("NUMEROEGRESO", GetType(String))

        detFormaPago.Columns.Add(coLIN)
        PrimaryKeyColumns(0) = coLIN
        detFormaPago.PrimaryKey = PrimaryKeyColumns
        detFormaPago.Columns.Add(coCODTIPOPAGO)
        detFormaPago.Columns.Add(coNUMTIPOPAGO)
        detFormaPago.Columns.Add(coCODMONEDA)
        detFormaPago.Columns.Add(coNUMMONEDA)
        detFormaPago.Columns.Add(coCOTIZACION1)
        detFormaPago.Columns.Add(coCOTIZACION2)
        detFormaPago.Columns.Add(coIMPORTE)

        detFormaPago.Columns.Add(coNUMCAJA)
        detFormaPago.Columns.Add(coNUMEROCAJA)
        detFormaPago.Columns.Add(coCODCONCEPTO)
        detFormaPago.Columns.Add(coNUMCONCEPTO)
        detFormaPago.Columns.Add(coDESCONCEPTO)
        detFormaPago.Columns.Add(coNUMEROEGRESO)
    End Sub
    ''' <summary>
    ''' Only LIN, NUMTIPOPAGO, NUMMONEDA and IMPORTE get column styles, so the other columns are not
    ''' shown. LIN has width 0, which keeps it in the grid but hidden. The MappingName must match
    ''' the table name given in MakeTableFormaPago, or the style is not applied.
    ''' </summary>
    Private Sub MakeDataStyleFormaPago()
        Dim TableStyle As DataGridTableStyle = New DataGridTableStyle
        TableStyle.MappingName = "detFormaPago"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        Dim TextColumnStyle As DataGridTextBoxColumn
        TextColumnStyle = New DataGridTextBoxColumn
        TextColumnStyle.MappingName = "LIN"
        TextColumnStyle.HeaderText = "N°"
        TextColumnStyle.Width = 0
        TableStyle.GridColumnStyles.Add(TextColumnStyle)

        TextColumnStyle = New DataGridTextBoxColumn
        TextColumnStyle.MappingName = "NUMTIPOPAGO"
        TextColumnStyle.HeaderText = "Forma de Pago"
        TextColumnStyle.Width = 200
        TableStyle.GridColumnStyles.Add(TextColumnStyle)

        TextColumnStyle = New DataGridTextBoxColumn
        TextColumnStyle.MappingName = "NUMMONEDA"
        TextColumnStyle.HeaderText = "Moneda"
        TextColumnStyle.Width = 200
        TableStyle.GridColumnStyles.Add(TextColumnStyle)

        TextColumnStyle = New DataGridTextBoxColumn
        TextColumnStyle.MappingName = "IMPORTE"
        TextColumnStyle.HeaderText = "Importe "
        TextColumnStyle.Width = 200
        TextColumnStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(TextColumnStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgFormaPago.ReadOnly = True
        ' Clearing the old styles first means each call leaves exactly one style for the table.
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.TableStyles.Add(TableStyle)
    End Sub
    Private Sub MakeDataSetFormaPago()
        ' In edit mode, lineaPago is used as a row index into Rows, not as a LIN value. Every
        ' modify flag is then reset, so the next call appends again.
        If modificarFormaPago Then
            detFormaPago.Rows(lineaPago).Item("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(lineaPago).Item("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(lineaPago).Item("CODMONEDA") = codmoneda
            detFormaPago.Rows(lineaPago).Item("NUMMONEDA") = Moneda
            detFormaPago.Rows(lineaPago).Item("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(lineaPago).Item("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(lineaPago).Item("IMPORTE") = importeFormaPago.Text

            detFormaPago.Rows(lineaPago).Item("NUMCAJA") = NumCaja
            detFormaPago.Rows(lineaPago).Item("NUMEROCAJA") = NumeroCaja
            detFormaPago.Rows(lineaPago).Item("CODCONCEPTO") = CodConcepto
            detFormaPago.Rows(lineaPago).Item("NUMCONCEPTO") = NumConcepto
            detFormaPago.Rows(lineaPago).Item("DESCONCEPTO") = DesConcepto
            detFormaPago.Rows(lineaPago).Item("NUMEROEGRESO") = NumeroEgreso

            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' The new LIN is one past the highest LIN in use, and the new row is the last one, at
            ' index Lin - 1.
            Dim Lin As Integer = detFormaPago.Rows.Count + 1
            Dim Row As DataRow = detFormaPago.NewRow()
            ' "Lin" finds the LIN column because column names are matched without regard to case
            ' when no other column differs only by case.
            Row("Lin") = Val(detFormaPago.Compute("MAX(LIN)", "").ToString) + 1
            detFormaPago.Rows.Add(Row)
            detFormaPago.Rows(Lin - 1).Item("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(Lin - 1).Item("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(Lin - 1).Item("CODMONEDA") = codmoneda
            detFormaPago.Rows(Lin - 1).Item("NUMMONEDA") = Moneda
            detFormaPago.Rows(Lin - 1).Item("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(Lin - 1).Item("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(Lin - 1).Item("IMPORTE") = importeFormaPago.Text

            detFormaPago.Rows(Lin - 1).Item("NUMCAJA") = NumCaja
            detFormaPago.Rows(Lin - 1).Item("NUMEROCAJA") = NumeroCaja
            detFormaPago.Rows(Lin - 1).Item("CODCONCEPTO") = CodConcepto
            detFormaPago.Rows(Lin - 1).Item("NUMCONCEPTO") = NumConcepto
            detFormaPago.Rows(Lin - 1).Item("DESCONCEPTO") = DesConcepto
            detFormaPago.Rows(Lin - 1).Item("NUMEROEGRESO") = NumeroEgreso
        End If
    End Sub
    Private Sub CargarLineaFormaPago()
        ' Linea_6 is a position counted from 1, so the row is Linea_6 − 1. Only the payment type,
        ' amount and box and concept data go back to the form; currency and quotes are not
        ' reloaded here.
        TextBox5.Tag = detFormaPago.Rows((Linea_6 - 1)).Item("CODTIPOPAGO")
        TextBox5.Text = detFormaPago.Rows((Linea_6 - 1)).Item("NUMTIPOPAGO")
        ' The type's description is looked up from TIPOPAGO by its code rather than stored in the
        ' row.
        Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", TextBox5.Tag, EmpCodigo)
        TxtMoneda32.Text = detFormaPago.Rows((Linea_6 - 1)).Item("IMPORTE")

        NumCaja = detFormaPago.Rows((Linea_6 - 1)).Item("NUMCAJA")
        NumeroCaja = detFormaPago.Rows((Linea_6 - 1)).Item("NUMEROCAJA")
        TextBox2.Tag = detFormaPago.Rows((Linea_6 - 1)).Item("CODCONCEPTO")
        TextBox2.Text = detFormaPago.Rows((Linea_6 - 1)).Item("NUMCONCEPTO")
        Label2.Text = detFormaPago.Rows((Linea_6 - 1)).Item("DESCONCEPTO")
        NumeroEgreso = detFormaPago.Rows((Linea_6 - 1)).Item("NUMEROEGRESO")

        TextBox5.Focus()
        EstadoDetalle6 = 2
    End Sub
    Private Sub EliminarDetalleFormaPago()
        ' A negative lineaPago skips the confirmation and the deletion. The grid is still
        ' refreshed and the buttons reset below.
        If lineaPago >= 0 Then
            Dim resp As MsgBoxResult
            resp = MsgBox("¿Está seguro de eliminar esta Forma de Pago?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra")
            If resp = MsgBoxResult.Yes Then
                ' The row's type is read before Delete so that the matching cheque, card or credit
                ' note cleanup runs first.
                Select Case detFormaPago.Rows(lineaPago).Item("NUMTIPOPAGO")
                    Case "CHE"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                End Select
                detFormaPago.Rows(lineaPago).Delete()
                'Para que me calcule el importe a medida que elimino
                Dim intA As Integer
                ' The total is rebuilt from every remaining row. Unlike the add and load paths,
                ' each row here is converted with its own COTIZACION1 whatever its currency. For
                ' example, IMPORTE 100 at a quote of 20 with TxtMoneda1 at 4 gives 500.
                importeIngresado = 0
                For intA = 0 To detFormaPago.Rows.Count - 1
                    cotizacion1.Text = detFormaPago.Rows(intA).Item("Cotizacion1")
                    importeFormaPago.Text = detFormaPago.Rows(intA).Item("IMPORTE")
                    If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
                    End If
                    importeIngresado = importeIngresado + Math.Round((importeFormaPago.Text * cotizacion1.Text) / TxtMoneda1.Text, canDecimalesRedondeoFormaPago)
                Next
                TxtMoneda33.Text = importeIngresado
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                CalcularVuelto()
            Else
                ' When the user answers No, the grid row at Linea is unselected and nothing is
                ' deleted.
                dgFormaPago.UnSelect(Linea)
            End If
            ' Edit state and all entry fields are cleared whether or not the line was deleted.
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            Me.limpiarFormaDePago()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()
        End If
        MostrarDataGridFormaPago()
        ' Whether the accept button is enabled depends on detCompra, the purchase detail, not on
        ' whether any payment lines remain.
        If detCompra.Rows.Count <> 0 Then
            cmdAceptaFormaPago.Enabled = True
        Else
            cmdAceptaFormaPago.Enabled = False
        End If
        TextBox5.Focus()
        ' The delete button stays off until another payment line is chosen.
        cmdEliminaFormaPago.Enabled = False
    End Sub
#End Region
End Class
End Namespace
