Option Strict Off
Namespace Stock
Partial Public Class CompraCOPIAFennobex

    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated
        Dim Total, Iva5, Iva10, totaliva As Decimal
        Total = CType(TxtMoneda10.Text, Decimal)
        Iva5 = CType(TxtMoneda7.Text, Decimal)
        Iva10 = CType(TxtMoneda8.Text, Decimal)
        totaliva = CType(TxtMoneda11.Text, Decimal)
        TxtMoneda12.TextoText(CStr(Iva5 + Iva10 + totaliva - Total))
    End Sub


    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Not (IsDate(Fecha1.FechaCadena)) Then
            Mensaje("Ingrese la fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        Else
            ''Valida el fecha de validez del comprobante
            If TextBox3.Text = "AUC" Then
                ''Si es Comprobante tipo AUC solicitar fechas de validez y periodo
                'Carga las fechas de validez
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND " & Val(TextBox4.Text) & " BETWEEN RANGO1 AND RANGO2 AND ACTIVO ", "1", EmpCodigo)
                If validez <> "0" Then
                    'Cargar la fecha de validez
                    FechaValidez = CType(validez, Date)
                    HOY = CType(Fecha1.Text, Date)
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

            'Valida fechas de comprobante y periodo de validez (si lo hubiere)
            If PERIODO1 <> "0" And PERIODO2 <> "0" Then
                FechaPeriodo1 = CType(PERIODO1, Date)
                FechaPeriodo2 = CType(PERIODO2, Date)
                'Fecha del comprobante
                FECHAVAL = CType(Fecha1.Text, Date)
                'Si la fecha del comprobante es menor al inicio del periodo o mayor al fin del periodo
                If FECHAVAL < FechaPeriodo1 Or FECHAVAL > FechaPeriodo2 Then
                    Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                    Fecha1.Text = Now.ToShortDateString()
                    Fecha1.Focus()
                    Exit Sub
                End If
            Else
                Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
                Exit Sub
            End If

            'verificar si el proveedor es exento de iva para no hacer calculo de renta
            If funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo) = 0 Then
                VerificaRetencion()
            Else
                TxtMoneda32.Text = 0
                TxtMoneda33.Text = 0
            End If

        End If

        If TextBox3.Text = "AUC" Or TextBox3.Text = "EX" Or TextBox3.Text = "REVER" Or TextBox3.Text = "TIC" Then

        Else
            'Valida el timbrado del proveedor
            Dim valor As String
            valor = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
            If valor = 1 Then
                validez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "CODPROVEEDOR= " & TextBox2.Tag & " AND NUMTIMBRADO ", TextBox24.Text, EmpCodigo)
                If validez = "0" Then
                    MsgBox("El numero de timbrado no corresponde a ese Proveedor o no se encuentra en PROVEEDOR TIMBRADO. Favor verificar!")
                    limpiar2()
                    TextBox24.Focus()
                    Exit Sub
                Else
                    Dim FC As String
                    FC = Fecha1.Text
                    If CDate(validez) < CDate(FC) Then
                        Mensaje("El timbrado ingresado ha expirado. Favor verificar!", WinPopup1)
                        limpiar2()
                        TextBox24.Focus()
                        Fecha1.Text = Now.ToShortDateString()
                        Exit Sub
                    Else
                    End If
                End If
            Else

            End If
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
                ElseIf NumericUpDown1.Value < 0 Then
                    Mensajes("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                GeneraCuotas()
            Else
                Mensaje("La fecha introducida no es válida", WinPopup1)
                Fecha2.Focus()
            End If
        End If
    End Sub

    Private Sub cmdCargarOrdenesCompra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarOrdenesCompra.Click
        DeshabilitarPaneles()
        Me.Panel3.Visible = True
        AgregarNuevaOrden()
    End Sub

    Private Sub cmdCargarGastosCompras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarGastosCompras.Click
        Dim gasto As New ComprasTipoGasto
        gasto.canDecimales = candecimales
        gasto.Codigo = Val(TextBox1.Text)
        gasto.DtDatos = dtTipoGasto
        If TxtMoneda7.Text <> "" Then
            gasto.TotalExentaDebe = CType(TxtMoneda7.Text, Decimal)
            gasto.TotalExentaHaber = CType(TxtMoneda7.Text, Decimal)
        Else
            gasto.TotalExentaDebe = 0
            gasto.TotalExentaHaber = 0
        End If

        If TxtMoneda8.Text <> "" Then
            gasto.TotalGravadaDebe = CType(TxtMoneda8.Tag, Decimal)
        Else
            gasto.TotalGravadaDebe = 0
        End If

        If TxtMoneda8.Text <> "" And TxtMoneda11.Text <> "" Then
            gasto.TotalGravadaHaber = CType(TxtMoneda8.Tag, Decimal) + CType(TxtMoneda11.Text, Decimal)
        Else
            gasto.TotalGravadaHaber = 0
        End If

        If TextBox8.Text <> "" Then gasto.TextBox17.Text = TextBox8.Text
        If TextBox11.Text <> "" Then gasto.TextBox2.Text = TextBox11.Text
        If TextBox12.Text <> "" Then gasto.TextBox1.Text = TextBox12.Text

        gasto.codProveedor = TextBox2.Tag


        If cmdGrabar.Enabled = True Then
            gasto.modificar = 1
            If gasto.ShowDialog() = Windows.Forms.DialogResult.OK Then
                dtTipoGasto = gasto.dtDetalle
            End If
            gasto.Dispose()
            cmdGrabar.Focus()
        Else
            gasto.modificar = 0
            gasto.ShowDialog()
            gasto.Dispose()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub cmdCargarPorcentajePrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarPorcentajePrecio.Click
        DeshabilitarPaneles()
        Panel5.Visible = True
        AgregarNuevoPorcentaje()
    End Sub

    Private Sub cmdAceptarOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarOrden.Click
        CargaDetalle(1)
        HabilitarPaneles()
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

        HabilitarPaneles()
        Panel3.Visible = False
    End Sub

    Private Sub cmdAceptarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarGasto.Click
        HabilitarPaneles()
        Panel4.Visible = False
    End Sub

    Private Sub cmdCancelarGasto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarGasto.Click
        If cmdGrabar.Text <> "" Then
            LimpiarGastoCompra()
        End If

        HabilitarPaneles()
        Panel4.Visible = False
    End Sub

    Private Sub cmdAceptarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPorcentaje.Click
        HabilitarPaneles()
        Panel5.Visible = False
        Cargarprecio()
    End Sub

    Private Sub cmdCancelarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPorcentaje.Click
        If cmdGrabar.Text <> "" Then
            LimpiarPorcentajePrecio()
        End If
        HabilitarPaneles()
        Panel5.Visible = False
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim cancuotas As Integer
        Dim suma As Decimal

        If detPaganza.Rows.Count <> 0 Then
            cancuotas = detPaganza.Rows.Count
            suma = CType(TxtMoneda14.Text, Decimal)
            If suma <> CType(TxtMoneda12.Text, Decimal) Then
                Mensaje("La suma de los importes no coinciden con el total de la factura", WinPopup1)
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If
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

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If cmdGrabar.Enabled = True Then
            detPaganza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked Then
            DeshabilitarPaneles()
            Try
                Fecha2.Text = CStr(CType(Fecha1.FechaCadena, Date).AddDays(30))
            Catch EX As Exception
                'No mostrar nada
            End Try

            If (cuentacuota > 0) Then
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
        VerConsulta()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            Try
                Dim dg As DataGrid = DirectCast(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()
            Catch
            Finally
            End Try

        End If

    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas.Item(hti.Row, 0)
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgOrdenCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOrdenCompra.MouseUp
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_3 = dgOrdenCompra.Item(hti.Row, 0)
            dgOrdenCompra.Select(hti.Row)
            CargarLineaOrdenCompra()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgGastoCompra_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgGastoCompra.MouseUp
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_4 = dgGastoCompra.Item(hti.Row, 0)
            dgGastoCompra.Select(hti.Row)
            CargarLineaGastoCompra()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgPorcentajePrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgPorcentajePrecio.MouseUp
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_5 = dgPorcentajePrecio.Item(hti.Row, 0)
            dgPorcentajePrecio.Select(hti.Row)
            CargarLineaPorcentajePrecio()
        Catch
        Finally
        End Try
    End Sub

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

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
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

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            MostrarDataGrid(0)
            NumericUpDown1.Focus()
        End If
    End Sub


    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown1.ValueChanged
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
                ElseIf NumericUpDown1.Value < 0 Then
                    Mensaje("No ha definido la cantidad de cuotas", WinPopup1)
                    NumericUpDown1.Focus()
                End If
                GeneraCuotas()
            Else
                Mensaje("La fecha introducida no es válida", WinPopup1)
                Fecha2.Focus()
            End If
        End If
    End Sub

    Private Sub Panel3_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel3.VisibleChanged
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
            MostrarDataGrid(1)
        End If
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible = False Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(2)
        End If
    End Sub

    Private Sub Panel5_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel5.VisibleChanged
        If Panel5.Visible = False Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        Else
            MostrarDataGrid(3)
        End If
    End Sub

    Private Sub pbActualizarOrdenCompra_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles pbActualizarOrdenCompra.GotFocus
        AgregarOrdenCompra()
    End Sub

    Private Sub pbActualizarGasto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles pbActualizarGasto.GotFocus
        AgregarGastoCompra()
    End Sub

    Private Sub pbActualizarPorcentaje_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles pbActualizarPorcentaje.GotFocus
        AgregarPorcentaje()
    End Sub


    Private Sub MonedaPredeterminada()
        Try
            Dim rsEmp As New DataSet

            rsEmp = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", rsEmp, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", rsEmp, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", rsEmp, "Table.CODMONEDA"))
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
