' Drives the purchase form's header validation, invoice total, payment-terms panel and the side
' panels for orders, expenses and price percentages. Validating Fecha1 checks the voucher's stamp,
' the accounting period and withholding. Changing Fecha2 or the instalment count rebuilds
' instalments through GeneraCuotas, and btAceptar then requires their sum in TxtMoneda14 to equal
' the total in TxtMoneda12. Each panel opens with DeshabilitarPaneles, fills its grid through
' MostrarDataGrid in its VisibleChanged handler, and closes with HabilitarPaneles.
' cmdGrabar.Enabled serves throughout as the edit-mode flag, and grid clicks store the clicked
' row's first cell in Linea, Linea_2 … Linea_5 before calling the matching loader.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only empty text is mapped to 0; CDec raises an exception for any other text that is not a
    ''' number.
    ''' </summary>
    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated
        Dim Dec As Decimal = If(TxtMoneda10.Text = "", 0D, CDec(TxtMoneda10.Text))
        Dim INV As Decimal = If(TxtMoneda7.Text = "", 0D, CDec(TxtMoneda7.Text))
        Dim EXE As Decimal = If(TxtMoneda8.Text = "", 0D, CDec(TxtMoneda8.Text))
        Dim GRA As Decimal = If(TxtMoneda11.Text = "", 0D, CDec(TxtMoneda11.Text))

        ' The total is TxtMoneda7 + TxtMoneda8 + TxtMoneda11 - TxtMoneda10, for example 1000 + 500
        ' + 150 - 50 = 1600. Each Text is converted to Decimal, and an empty box counts as 0.
        ' btAceptar later compares TxtMoneda12 with the instalment sum in TxtMoneda14.
        Dim Suma As String = CStr(INV + EXE + GRA - Dec)

        TxtMoneda12.TextoText(Suma)
    End Sub

    ''' <summary>
    ''' Checks run in order: a valid date, then stamp validity for AUC vouchers, then the accounting
    ''' period, then exemption or withholding. Each failure shows a message and leaves the sub, so
    ''' the supplier stamp check at the end runs only after every earlier check has passed.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        Dim textoMensaje As String
        Dim textoMensaje2 As String
        If Not (IsDate(Fecha1.FechaCadena)) Then
            Mensaje("Ingrese la fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        Else
            If TextBox3.Text = "AUC" Then
                ' Looks up FECHAVALIDEZ for the active range whose RANGO1..RANGO2 contains the
                ' voucher number in TextBox4, for the voucher code in TextBox3.Tag. Val turns text
                ' that is not a number into 0, and a result of "0" is treated as no matching
                ' range.
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
                If Not validez = "0" Then
                    FechaValidez = CDate(validez)
                    hoy = Fecha1.Text
                    ' The comparison is strict, so a stamp whose validity date equals the invoice
                    ' date still passes; only a date before it is rejected.
                    If FechaValidez < hoy Then
                        textoMensaje2 = "El timbrado del comprobante ya vencio"
                        Mensaje(textoMensaje2, WinPopup1)
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    textoMensaje2 = "El comprobante no tiene fecha de validez"
                    Mensaje(textoMensaje2, WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
            ' "0" in either PERIODO1 or PERIODO2 means no period is configured, and any date is
            ' then refused. Both limits are inclusive, and an out-of-range date is replaced with
            ' today's date.
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = PERIODO1
                FechaPeriodo2 = PERIODO2
                FECHAVAL = Fecha1.Text
                If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                    textoMensaje = "La Fecha no se encuentra dentro del periodo establecido"
                    Mensaje(textoMensaje, WinPopup1)
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                textoMensaje = "No se cuenta con el periodo de validez de comprobantes"
                Mensaje(textoMensaje, WinPopup1)
                Exit Sub
            End If
            ' A nonzero result from the EXENTO lookup for the supplier in TextBox2 zeroes both
            ' withholding boxes; a zero result calls VerificaRetencion instead.
            If Not funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo) = 0 Then
                TxtMoneda32.Text = 0
                TxtMoneda33.Text = 0
            Else
                VerificaRetencion()
            End If
        End If

        Dim ValorBd As String
        ' AUC, EX, REVER and TIC vouchers skip the supplier stamp check. Any other voucher type is
        ' checked only when its CONTROLTIMBRADO value is 1.
        If Not (TextBox3.Text = "AUC" Or TextBox3.Text = "EX" Or TextBox3.Text = "REVER" Or TextBox3.Text = "TIC") Then
            ValorBd = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag,
                                                                                    EmpCodigo)
            If ValorBd = 1 Then

                ' Matches the stamp number typed in TextBox24 against the stamps registered for
                ' the supplier code in TextBox2.Tag. As above, "0" means no row was found.
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO",
                                                    "CODPROVEEDOR= " & TextBox2.Tag & " AND NUMTIMBRADO ",
                                                    TextBox24.Text, EmpCodigo)
                If validez = "0" Then
                    MsgBox("El numero de timbrado no corresponde a ese Proveedor o no se encuentra en PROVEEDOR TIMBRADO. Favor verificar!",
                           MsgBoxStyle.OkOnly, Nothing)
                    ' Unlike the earlier checks there is no Exit Sub here: limpiar2 clears data
                    ' and focus returns to the stamp box, and the sub simply ends.
                    Call limpiar2()
                    TextBox24.Focus()

                Else
                    Dim Fecha As String
                    Fecha = Fecha1.Text
                    ' An expired stamp also resets Fecha1 to today, so the invoice date has to be
                    ' entered and validated again.
                    If CDate(validez) < CDate(Fecha) Then
                        Mensaje("El timbrado ingresado ha expirado. Favor verificar!", WinPopup1)
                        Call limpiar2()
                        TextBox24.Focus()
                        Fecha1.Text = Now.ToShortDateString
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fecha2 is the first due date. It is ignored while Fecha1 is empty, must be a valid date no
    ''' earlier than Fecha1, and then GeneraCuotas rebuilds the instalments.
    ''' NumericUpDown1_ValueChanged repeats these checks, so changing either the due date or the
    ''' count regenerates the schedule.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, WinPopup1)
        If Fecha1.FechaCadena = "" Then Exit Sub
        If Not (IsDate(Fecha2.FechaCadena)) Then
            Mensaje("La fecha introducida no es válida", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        End If
        If CDate(Fecha2.FechaCadena) < CDate(Fecha1.FechaCadena) Then
            Mensaje("Esta fecha no puede ser menor que la fecha del comprobante", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        Else
            If NumericUpDown1.Value < 0 Then
                Mensajes("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            GeneraCuotas()
        End If
    End Sub

#Region "Panel de ordenes de compra"
    ''' <summary>
    ''' Setting Panel3.Visible raises Panel3_VisibleChanged, which fills the order grid through
    ''' MostrarDataGrid(1) before AgregarNuevaOrden runs.
    ''' </summary>
    Private Sub cmdCargarOrdenesCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarOrdenesCompra.Click
        DeshabilitarPaneles()
        Panel3.Visible = True
        AgregarNuevaOrden()
    End Sub

#End Region

#Region "Panel con detalle de gastos"
    ''' <summary>
    ''' Opens ComprasTipoGasto with the current expense table dtTipoGasto and the invoice totals so
    ''' the dialog can build its debit and credit sides.
    ''' </summary>
    Private Sub cmdCargarGastosCompras_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCargarGastosCompras.Click
        Dim frm As New ComprasTipoGasto
        frm.canDecimales = candecimales
        frm.Codigo = Val(TextBox1.Text)
        frm.DtDatos = dtTipoGasto

        ' The exempt debit and credit totals both take TxtMoneda7.
        If Not TxtMoneda7.Text = "" Then
            frm.TotalExentaDebe = CDec(TxtMoneda7.Text)
            frm.TotalExentaHaber = CDec(TxtMoneda7.Text)
        Else
            frm.TotalExentaDebe = CDec(0)
            frm.TotalExentaHaber = CDec(0)
        End If

        ' The taxed debit is read from TxtMoneda8.Tag, not from its Text; Text is only checked for
        ' emptiness.
        If Not TxtMoneda8.Text = "" Then
            frm.TotalGravadaDebe = CDec(TxtMoneda8.Tag)
        Else
            frm.TotalGravadaDebe = CDec(0)
        End If

        ' The taxed credit is the Tag value plus TxtMoneda11, for example 1000 + 100 = 1100. It
        ' falls to 0 if either box is empty.
        If Not TxtMoneda8.Text = "" And Not TxtMoneda11.Text = "" Then
            frm.TotalGravadaHaber = CDec(TxtMoneda8.Tag) + CDec(TxtMoneda11.Text)
        Else
            frm.TotalGravadaHaber = CDec(0)
        End If
        If Not TextBox8.Text = "" Then
            frm.TextBox17.Text = TextBox8.Text
        End If

        If Not TextBox11.Text = "" Then
            frm.TextBox2.Text = TextBox12.Text  ' la carga del numero de la transaccion es al reves, los codigos estan al reves
        End If

        If Not TextBox12.Text = "" Then
            frm.TextBox1.Text = TextBox11.Text
        End If
        frm.codProveedor = CLng(TextBox2.Tag)
        ' In edit mode the dialog is editable, and dtTipoGasto is replaced by frm.dtDetalle only
        ' when the dialog returns OK, so Cancel keeps the previous detail. In view mode the dialog
        ' is read-only and its result is discarded.
        If cmdGrabar.Enabled = True Then
            frm.modificar = 1
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dtTipoGasto = frm.dtDetalle
            End If
            frm.Dispose()
            cmdGrabar.Focus()
        Else
            frm.modificar = 0
            frm.ShowDialog()
            frm.Dispose()
            cmdNuevo.Focus()
        End If


    End Sub

#End Region

#Region "Panel de Presupuesto"

    ''' <summary>
    ''' Same pattern as the order panel: Panel5_VisibleChanged fills its grid through
    ''' MostrarDataGrid(3), then AgregarNuevoPorcentaje runs.
    ''' </summary>
    Private Sub cmdCargarPorcentajePrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarPorcentajePrecio.Click
        DeshabilitarPaneles()
        Panel5.Visible = True
        AgregarNuevoPorcentaje()
    End Sub

#End Region

#Region "Panel Orden de Compra"

    ''' <summary>
    ''' CargaDetalle(1) runs before Panel3 is hidden. The hide then raises Panel3_VisibleChanged,
    ''' which locks GroupBox2 if any order rows were loaded.
    ''' </summary>
    Private Sub cmdAceptarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarOrden.Click
        CargaDetalle(1)
        HabilitarPaneles()
        Panel3.Visible = False
    End Sub
    ''' <summary>
    ''' Clearing detOrdenCompra leaves the row count at 0, so Panel3_VisibleChanged re-enables
    ''' GroupBox2 when the panel hides.
    ''' </summary>
    Private Sub cmdCancelarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarOrden.Click
        If Not cmdGrabar.Text = "" Then
            LimpiarOrdenCompra()
        End If
        If detOrdenCompra.Rows.Count > 0 Then
            detOrdenCompra.Rows.Clear()
            dgOrdenCompra.DataSource = Nothing
        Else
            TextBox9.Focus()
        End If
        HabilitarPaneles()
        Panel3.Visible = False
    End Sub
#End Region

#Region "Pañel Gasto Compra"

    ''' <summary>
    ''' Accepting only closes the panel; rows are added or removed through pbActualizarGasto and
    ''' pbEliminarGasto.
    ''' </summary>
    Private Sub cmdAceptarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarGasto.Click
        HabilitarPaneles()
        Panel4.Visible = False
    End Sub
    Private Sub cmdCancelarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarGasto.Click
        If Not cmdGrabar.Text = "" Then
            LimpiarGastoCompra()
        End If

        HabilitarPaneles()
        Panel4.Visible = False
    End Sub

#End Region

#Region "Panel de precio y porcentajes"

    ''' <summary>
    ''' Cargarprecio runs after the panel is hidden and the other panels are re-enabled.
    ''' </summary>
    Private Sub cmdAceptarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPorcentaje.Click
        HabilitarPaneles()
        Panel5.Visible = False
        Cargarprecio()
    End Sub
    Private Sub cmdCancelarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPorcentaje.Click
        If Not cmdGrabar.Text = "" Then
            LimpiarPorcentajePrecio()
        End If

        HabilitarPaneles()
        Panel5.Visible = False
    End Sub

#End Region

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
#Region "Panel de Forma de Pago"

    ''' <summary>
    ''' When instalment rows exist, the Decimal sum in TxtMoneda14 must equal the invoice total in
    ''' TxtMoneda12 exactly. For example, a total of 1600 against instalments summing 1500 shows the
    ''' message and sets CargarFormaPago to 2, which keeps Panel1 open. With no rows the panel
    ''' closes without any check.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim cantFilas As Integer
        Dim SumadopaganzaTotal As Decimal
        Dim TOTAL As Decimal
        If Not detPaganza.Rows.Count = 0 Then
            cantFilas = detPaganza.Rows.Count
            SumadopaganzaTotal = CDec(TxtMoneda14.Text)
            TOTAL = CDec(TxtMoneda12.Text)
            If Not SumadopaganzaTotal = TOTAL Then
                Mensaje("La suma de los importes no coinciden con el total de la factura", WinPopup1)
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If
            ' The panel closes only when CargarFormaPago is 3, the value btCancelar sets; a
            ' mismatch above has already moved it to 2.
            If CargarFormaPago = 3 Then
                Panel1.Visible = False
                HabilitarPaneles()
                cmdGrabar.Focus()
            End If
        Else
            Panel1.Visible = False
            HabilitarPaneles()
        End If
    End Sub

    ''' <summary>
    ''' Resets every piece of payment-terms state: the flag goes to 3, the instalment rows, grid
    ''' styles and binding are dropped, and both cuentacuota and EstadoDetalle2 go to 0.
    ''' RadioButton1 is selected again.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        limpiaFormaPago()
        limpiardetallepago()
        RadioButton1.Checked = True
        detPaganza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        cuentacuota = 0
        EstadoDetalle2 = 0
    End Sub

    ''' <summary>
    ''' In edit mode, choosing this option discards any instalments already generated.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If cmdGrabar.Enabled = True Then
            detPaganza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Proposes a first due date 30 days after the invoice date. If Fecha1 does not parse, the
    ''' exception is swallowed and Fecha2 keeps its old value.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked Then
            DeshabilitarPaneles()
            Try
                Fecha2.Text = CDate(Fecha1.FechaCadena).AddDays(30)
            Catch ex As Exception

            End Try
            ' When instalments already exist, the totals are recalculated and the spinner shows
            ' the count, except that a single instalment is shown as 0. Assigning a new Value
            ' raises NumericUpDown1_ValueChanged, which regenerates the instalments through
            ' GeneraCuotas.
            If cuentacuota > 0 Then
                MakeTotalesPaganzas()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If
            ' Showing Panel1 raises Panel1_VisibleChanged, which fills the instalment grid through
            ' MostrarDataGrid(0) and moves focus to NumericUpDown1.
            Panel1.Visible = True
        End If
    End Sub

#End Region
#Region "DatagridOrdenCompra"
    ''' <summary>
    ''' The GotFocus handlers below call the same AgregarOrdenCompra, so moving focus onto this
    ''' button also runs it.
    ''' </summary>
    Private Sub pbActualizarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarOrdenCompra.Click
        AgregarOrdenCompra()
    End Sub
    Private Sub pbEliminarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarOrdenCompra.Click
        EliminarOrdenCompra()
    End Sub
#End Region
#Region "DatagridGastoCompra"
    ''' <summary>
    ''' AgregarGastoCompra also runs from pbActualizarGasto_GotFocus.
    ''' </summary>
    Private Sub pbActualizarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarGasto.Click
        AgregarGastoCompra()
    End Sub

    Private Sub pbEliminarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarGasto.Click
        EliminarGastoCompra()
    End Sub
#End Region
#Region "DatagridPorcentajePrecio"
    ''' <summary>
    ''' AgregarPorcentaje also runs from pbActualizarPorcentaje_GotFocus.
    ''' </summary>
    Private Sub pbActualizarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.Click
        AgregarPorcentaje()
    End Sub

    Private Sub pbEliminarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPorcentaje.Click
        EliminarPorcentajePrecio()
    End Sub
#End Region
    Private Sub cmdConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click

        VerConsulta()

    End Sub

    ''' <summary>
    ''' Outside edit mode a click only moves focus to cmdNuevo. In edit mode, a click on a data row
    ''' (hit.Row &gt; -1; headers and empty space give -1) stores column 0 of that row in Linea,
    ''' selects the row and loads it through CargarLinea. Any exception is caught and ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        Else
            Try
                Dim dg As DataGrid = CType(sender, DataGrid)
                Dim hit As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                If hit.Row > -1 Then
                    Linea = dgDetalle.Item(hit.Row, 0)
                    dgDetalle.Select(hit.Row)
                    CargarLinea()
                End If
            Catch
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Unlike dgDetalle there is no edit-mode check and no hit.Row check here. Any exception raised
    ''' while reading the cell is caught and ignored, so CargarLinea2 does not run in that case.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(hit.Row, 0)
            DgCuotas.Select(hit.Row)
            CargarLinea2()
        Catch

        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Same click pattern for the order grid, storing the first cell in Linea_3 for
    ''' CargarLineaOrdenCompra.
    ''' </summary>
    Private Sub dgOrdenCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOrdenCompra.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_3 = dgOrdenCompra.Item(hit.Row, 0)
            dgOrdenCompra.Select(hit.Row)
            CargarLineaOrdenCompra()
        Catch
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Same click pattern for the expense grid, using Linea_4 and CargarLineaGastoCompra.
    ''' </summary>
    Private Sub dgGastoCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgGastoCompra.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_4 = dgGastoCompra.Item(hit.Row, 0)
            dgGastoCompra.Select(hit.Row)
            CargarLineaGastoCompra()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same click pattern for the percentage grid, using Linea_5 and CargarLineaPorcentajePrecio.
    ''' </summary>
    Private Sub dgPorcentajePrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPorcentajePrecio.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hit As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_5 = dgPorcentajePrecio.Item(hit.Row, 0)
            dgPorcentajePrecio.Select(hit.Row)
            CargarLineaPorcentajePrecio()
        Catch
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' In edit mode, copies the rate stored in the button's Tag into TxtMoneda1. The handler does
    ''' not test Checked, so it also runs when the button becomes unchecked; the next three handlers
    ''' do the same for their buttons, the second pair writing to TxtMoneda2.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub


    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub


    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck. In edit mode, when RadioButton2 is not
    ''' checked the payment form is cleared and cmdFormaPago is disabled; otherwise cmdFormaPago is
    ''' enabled.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled = True Then

            If RadioButton2.Checked = False Then
                limpiaFormaPago()
                cmdFormaPago.Enabled = False
                NumericUpDown1.Focus()
            Else
                cmdFormaPago.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the show transition fills the instalment grid through MostrarDataGrid(0); hiding the
    ''' panel does nothing here.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            Call MostrarDataGrid(0)
            NumericUpDown1.Focus()

        End If


    End Sub

    ''' <summary>
    ''' Mirrors Fecha2_Validated, so changing the instalment count regenerates the schedule. An
    ''' empty Fecha2 only shows a warning before the remaining checks run.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown1.ValueChanged
        If Fecha2.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco", WinPopup1)
            Fecha2.Focus()
        End If

        If Fecha1.FechaCadena = "" Then Exit Sub
        If Not (IsDate(Fecha2.FechaCadena)) Then
            Mensaje("La fecha introducida no es válida", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        End If
        If CDate(Fecha2.FechaCadena) < CDate(Fecha1.FechaCadena) Then
            Mensaje("Esta fecha no puede ser menor que la fecha del comprobante", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        Else
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas", WinPopup1)
                NumericUpDown1.Focus()
            End If
            GeneraCuotas()
        End If
    End Sub

    ''' <summary>
    ''' On hide in edit mode, GroupBox2 is disabled while order rows exist and re-enabled when there
    ''' are none. On show, the order grid is filled through MostrarDataGrid(1).
    ''' </summary>
    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel3.VisibleChanged
        If (Panel3.Visible = False) Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
                If detOrdenCompra.Rows.Count <> 0 Then
                    GroupBox2.Enabled = False

                Else
                    GroupBox2.Enabled = True

                End If
            Else
                cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(1)
        End If
    End Sub

    ''' <summary>
    ''' On hide, focus goes to cmdGrabar in edit mode and to cmdNuevo otherwise. On show, the
    ''' expense grid is filled through MostrarDataGrid(2).
    ''' </summary>
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel4.VisibleChanged
        If (Panel4.Visible = False) Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(2)
        End If
    End Sub

    ''' <summary>
    ''' Same focus handling as Panel4; on show, MostrarDataGrid(3) fills the percentage grid.
    ''' </summary>
    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel5.VisibleChanged
        If (Panel5.Visible = False) Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(3)
        End If
    End Sub

    ''' <summary>
    ''' Focus arriving on any of these three buttons adds the current line, the same as clicking it.
    ''' </summary>
    Private Sub pbActualizarOrdenCompra_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles pbActualizarOrdenCompra.GotFocus
        AgregarOrdenCompra()
    End Sub
    Private Sub pbActualizarGasto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles pbActualizarGasto.GotFocus
        AgregarGastoCompra()
    End Sub
    Private Sub pbActualizarPorcentaje_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles pbActualizarPorcentaje.GotFocus
        AgregarPorcentaje()
    End Sub


    ''' <summary>
    ''' Loads the default currency through funcion.Predeterminado, passing PRIORIDAD as its last
    ''' argument, and binds the description and number to the first row of "Table".
    ''' DecimalCotizacion, decimalmoneda and MonedaCotizacion then run in that order. Any exception
    ''' resets the currency to Tag 0 with blank text.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Clearing first is required because adding a second binding for the same property of
            ' a control raises an exception in WinForms.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' codmoneda is set from the bound Tag before the three calls that follow.
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            decimalmoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub


End Class
End Namespace
