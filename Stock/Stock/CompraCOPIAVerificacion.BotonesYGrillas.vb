Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.Data
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

        Mensaje(Fecha1.Mensaje, WinPopup1)

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese la fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        Else

            If TextBox3.Text = "AUC" Then
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", 1, EmpCodigo)
                If validez <> "0" Then
                    FechaValidez = CDate(validez)
                    HOY = CDate(Fecha1.Text)
                    If FechaValidez < HOY Then
                        Mensaje("El timbrado del comprobante ya vencio", WinPopup1)
                        Fecha1.Focus()
                        Exit Sub
                    End If
                Else
                    Mensaje("El comprobante no tiene fecha de validez", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If

            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CDate(PERIODO1)
                FechaPeriodo2 = CDate(PERIODO2)
                FECHAVAL = CDate(Fecha1.Text)
                If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha1.Text = Now.ToShortDateString
                    Fecha1.Focus()
                    Exit Sub
                End If


            Else
                Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                Exit Sub
            End If
            If funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo) = 0 Then
                VerificaRetencion()
            Else
                TxtMoneda32.Text = 0
                TxtMoneda33.Text = 0
            End If
        End If

        If TextBox3.Text <> "AUC" And TextBox3.Text <> "EX" And TextBox3.Text <> "REVER" And TextBox3.Text <> "TIC" Then
            Dim resultado As String

            resultado = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)

            If resultado = 1 Then

                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "CODPROVEEDOR= " & TextBox2.Tag & " AND NUMTIMBRADO ", TextBox24.Text, EmpCodigo)
                If validez = "0" Then
                    MsgBox("El numero de timbrado no corresponde a ese Proveedor o no se encuentra en PROVEEDOR TIMBRADO. Favor verificar!")
                    limpiar2()
                    TextBox24.Focus()
                    Exit Sub
                Else
                    Dim fveencimiento As String
                    fveencimiento = Fecha1.Text
                    If CDate(validez) < CDate(fveencimiento) Then
                        Mensaje("El timbrado ingresado ha expirado. Favor verificar!", WinPopup1)
                        limpiar2()
                        TextBox24.Focus()
                        Fecha1.Text = Now.ToShortDateString
                        Exit Sub
                    End If

                End If
            Else
            End If
        Else

        End If


    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, WinPopup1)

        If Fecha1.FechaCadena <> "" Then
            If IsDate(Fecha2.FechaCadena) Then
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
            Else
                Mensaje("La fecha introducida no es válida", Me.WinPopup1)
                Fecha2.Focus()
            End If
        End If
    End Sub

#End Region


    Private Sub cmdCargarOrdenesCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarOrdenesCompra.Click
        Call DeshabilitarPaneles()
        Panel3.Visible = True
        AgregarNuevaOrden()
    End Sub

    Private Sub cmdCargarGastosCompras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarGastosCompras.Click

        Dim odFrmTipoGasto As New ComprasTipoGasto

        odFrmTipoGasto.canDecimales = candecimales
        odFrmTipoGasto.Codigo = Val(TextBox1.Text)
        odFrmTipoGasto.DtDatos = dtTipoGasto
        If TxtMoneda7.Text <> "" Then
            odFrmTipoGasto.TotalExentaDebe = CDec(TxtMoneda7.Text)
            odFrmTipoGasto.TotalExentaHaber = CDec(TxtMoneda7.Text)
        Else
            odFrmTipoGasto.TotalExentaDebe = 0
            odFrmTipoGasto.TotalExentaHaber = 0
        End If
        If TxtMoneda8.Text <> "" Then
            odFrmTipoGasto.TotalGravadaDebe = CDec(TxtMoneda8.Tag)
        Else
            odFrmTipoGasto.TotalGravadaDebe = 0
        End If
        If TxtMoneda8.Text <> "" And TxtMoneda11.Text <> "" Then
            odFrmTipoGasto.TotalGravadaHaber = CDec(TxtMoneda8.Tag) + CDec(TxtMoneda11.Text)
        Else
            odFrmTipoGasto.TotalGravadaHaber = 0
        End If

        odFrmTipoGasto.codProveedor = TextBox2.Tag

        If cmdGrabar.Enabled = True Then
            odFrmTipoGasto.modificar = 1
            If odFrmTipoGasto.ShowDialog() = DialogResult.OK Then
                dtTipoGasto = odFrmTipoGasto.dtDetalle
            End If
            odFrmTipoGasto.Dispose()
            cmdGrabar.Focus()
        Else
            odFrmTipoGasto.modificar = 0
            odFrmTipoGasto.ShowDialog()
            odFrmTipoGasto.Dispose()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdCargarPorcentajePrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarPorcentajePrecio.Click
        Call DeshabilitarPaneles()
        Panel5.Visible = True
        AgregarNuevoPorcentaje()
    End Sub

    Private Sub cmdAceptarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarOrden.Click
        Call CargaDetalle(1)
        Call HabilitarPaneles()
        Panel3.Visible = False
    End Sub

    Private Sub cmdCancelarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarOrden.Click
        If cmdGrabar.Text <> "" Then
            LimpiarOrdenCompra()
        End If
        If detOrdenCompra.Rows.Count > 0 Then
            detOrdenCompra.Rows.Clear()
            dgOrdenCompra.DataSource = Nothing
        Else
            TextBox9.Focus()
        End If
        Call HabilitarPaneles()
        Panel3.Visible = False
    End Sub

    Private Sub cmdAceptarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarGasto.Click
        Call HabilitarPaneles()
        Panel4.Visible = False
    End Sub

    Private Sub cmdCancelarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarGasto.Click
        If cmdGrabar.Text <> "" Then
            LimpiarGastoCompra()
        End If
        Call HabilitarPaneles()
        Panel4.Visible = False
    End Sub

    Private Sub cmdAceptarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPorcentaje.Click
        Call HabilitarPaneles()
        Panel5.Visible = False
        Cargarprecio()
    End Sub

    Private Sub cmdCancelarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPorcentaje.Click
        If cmdGrabar.Text <> "" Then
            LimpiarPorcentajePrecio()
        End If
        Call HabilitarPaneles()
        Panel5.Visible = False
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        If detPaganza.Rows.Count <> 0 Then
            Dim iContador As Integer = detPaganza.Rows.Count
            Dim dImporteCauota As Decimal = CDec(TxtMoneda14.Text)
            Dim dImporteFact As Decimal = CDec(TxtMoneda12.Text)
            If dImporteCauota <> dImporteFact Then
                Mensaje("La suma de los importes no coinciden con el total de la factura", WinPopup1)
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If
            If CargarFormaPago = 3 Then
                Panel1.Visible = False
                Call HabilitarPaneles()
                cmdGrabar.Focus()
            End If
        Else
            Panel1.Visible = False
            Call HabilitarPaneles()
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        Call HabilitarPaneles()
        limpiaFormaPago()
        limpiardetallepago()
        RadioButton1.Checked = True
        detPaganza.Rows.Clear()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        cuentacuota = 0
        EstadoDetalle2 = 0

    End Sub

    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If cmdGrabar.Enabled = True Then
            detPaganza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then

            Call DeshabilitarPaneles()

            Try
                Fecha2.Text = CStr(CDate(Fecha1.FechaCadena).AddDays(30))
            Catch ex As Exception

            End Try
            If cuentacuota > 0 Then

                Call MakeTotalesPaganzas()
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
            Panel1.Visible = True

        End If
    End Sub

    Private Sub pbActualizarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarOrdenCompra.Click
        AgregarOrdenCompra()
    End Sub

    Private Sub pbEliminarOrdenCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarOrdenCompra.Click
        EliminarOrdenCompra()
    End Sub

    Private Sub pbActualizarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarGasto.Click
        AgregarGastoCompra()
    End Sub

    Private Sub pbEliminarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarGasto.Click
        EliminarGastoCompra()
    End Sub

    Private Sub pbActualizarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.Click
        AgregarPorcentaje()
    End Sub

    Private Sub pbEliminarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarPorcentaje.Click
        EliminarPorcentajePrecio()
    End Sub

    Private Sub cmdConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        Call VerConsulta()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea = CInt(dgDetalle.Item(myHitTest.Row, 0))
            dgDetalle.Select(myHitTest.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_2 = CInt(DgCuotas.Item(myHitTest.Row, 0))
            DgCuotas.Select(myHitTest.Row)
            CargarLinea2()

        Catch
        Finally
        End Try

    End Sub

    Private Sub dgOrdenCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOrdenCompra.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_3 = CInt(dgOrdenCompra.Item(myHitTest.Row, 0))
            dgOrdenCompra.Select(myHitTest.Row)
            CargarLineaOrdenCompra()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgGastoCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgGastoCompra.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_4 = CInt(dgGastoCompra.Item(myHitTest.Row, 0))
            dgGastoCompra.Select(myHitTest.Row)
            CargarLineaGastoCompra()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgPorcentajePrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPorcentajePrecio.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_5 = CInt(dgPorcentajePrecio.Item(myHitTest.Row, 0))
            dgPorcentajePrecio.Select(myHitTest.Row)
            CargarLineaPorcentajePrecio()
        Catch
        Finally
        End Try
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
            Exit Sub
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
            Exit Sub
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
            Exit Sub
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
            Exit Sub
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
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

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            Call MostrarDataGrid(0)
            NumericUpDown1.Focus()
        End If

    End Sub
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If Fecha2.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco", WinPopup1)
            Fecha2.Focus()
        End If
        If Fecha1.FechaCadena <> "" Then
            If IsDate(Fecha2.FechaCadena) Then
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
            Else
                Mensaje("La fecha introducida no es válida", Me.WinPopup1)
                Fecha2.Focus()
            End If
        End If
    End Sub

    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        If Panel3.Visible = False Then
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
            Call MostrarDataGrid(1)
        End If

    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible = False Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        Else
            Call MostrarDataGrid(2)
        End If
    End Sub

    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel5.VisibleChanged
        If Panel5.Visible = False Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        Else
            Call MostrarDataGrid(3)
        End If
    End Sub

    Private Sub pbActualizarOrdenCompra_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbActualizarOrdenCompra.GotFocus
        AgregarOrdenCompra()
    End Sub

    Private Sub pbActualizarGasto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarGasto.GotFocus
        AgregarGastoCompra()
    End Sub

    Private Sub pbActualizarPorcentaje_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbActualizarPorcentaje.GotFocus
        AgregarPorcentaje()
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim datos As New DataSet
            datos = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", datos, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", datos, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", datos, "Table.CODMONEDA"))
            codmoneda = CLng(TextBox6.Tag)
            Call DecimalCotizacion()
            Call decimalmoneda()
            Call MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub

    Private Sub MonedaCotizacion()
        Dim huboError As Boolean = False
        Try
            Dim datos As New DataSet
            datos = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", datos, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", datos, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", datos, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", datos, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag

            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch ex As Exception
            huboError = True
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            Mensaje("Error al obtener la cotización: " & ex.Message, Me.WinPopup1)
        Finally
            If Not huboError And (TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0) Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim datos As New DataSet
        datos = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", datos, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

End Class
End Namespace
