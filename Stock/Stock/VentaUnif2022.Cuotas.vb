Option Compare Text
Imports System
Imports vb = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Imports MetroFramework
Imports sentFuncion
Imports sentAutorizacionPresupuesto
Imports BD

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    Private Sub Cargardetalle2()


        Me.TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        Me.TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        Me.TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Sub
    Private Sub AgregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Sub
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Sub
        End If
        MakeDataSetCobranza()

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")

        MakeTotalesCobranza()
    End Sub
    Private Function GeneraCuotas()
        Dim N As Integer
        Dim Fecha As Date
        Dim Cuotas As Integer
        Dim Importe As Decimal
        Dim Total As Decimal
        Dim TotalControl As Decimal
        Dim Saldo As Decimal
        Dim NumeroDecimales As Integer

        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()
        Cuotas = NumericUpDown1.Value
        Fecha = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        NumeroDecimales = canDecimales
        If MonedaPredeterminada = 0 Then NumeroDecimales = 0
        If Cuotas = 0 Then
            Importe = CDec(TxtTotalFactura.Text) - CDec(TxtTotalAnticipo.Text)
        Else
            TotalControl = CDec(TxtTotalFactura.Text) - CDec(TxtTotalAnticipo.Text)
            Importe = Math.Round(TotalControl / Cuotas, canDecimales, MidpointRounding.AwayFromZero)
        End If
        If MonedaPredeterminada = 0 Then Importe = Math.Round(Importe, 0, MidpointRounding.AwayFromZero)
        Total = 0
        If Cuotas = 0 Then
            For N = 0 To Cuotas
                Me.TxtMoneda16.Text = N
                Me.TxtMoneda13.Text = Importe
                Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                Me.TextBox25.Text = Fecha
                Fecha = Fecha.AddDays(frecuencia)
                Total = Total + Importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next N
            cuentacuota = 1
        Else
            For N = 1 To Cuotas
                Me.TxtMoneda16.Text = N
                Me.TxtMoneda13.Text = Importe
                Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                Me.TextBox25.Text = Fecha
                Fecha = Fecha.AddDays(frecuencia)
                Total = Total + Importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next N
            cuentacuota = Cuotas
        End If
        If Total > 0 Then
            Saldo = CDec(TxtTotalFactura.Text) - CDec(TxtTotalAnticipo.Text)
            If MonedaPredeterminada = 0 Then Saldo = Math.Round(Saldo, 0, MidpointRounding.AwayFromZero)
            If Total <> Saldo Then
                If Total > Saldo Then
                    Importe = detCobranza.Rows(Cuotas - 1).Item("Importe")
                    Me.TxtMoneda13.Text = Importe - (Total - Saldo)
                    Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(Cuotas - 1).Item("Importe") = Me.TxtMoneda13.Text
                Else
                    Importe = detCobranza.Rows(Cuotas - 1).Item("Importe")
                    Me.TxtMoneda13.Text = Importe + (Saldo - Total)
                    Me.TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = Me.TxtMoneda13.Text
                End If
                Total = 0
                For N = 1 To Cuotas
                    Importe = detCobranza.Rows(N - 1).Item("Importe")
                    Total = Total + Importe
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        Me.TxtMoneda14.Text = Total
        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function
    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox11.KeyPress, TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Textfocus2.Text = "linea"
            Textfocus2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress, TextBox13.KeyPress, TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then BtAceptar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress, NumericUpDown3.KeyPress, NumericUpDown2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim valido As Object
        valido = "0123456789" & ControlChars.Cr & ControlChars.Back
        If InStr(valido, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp, DataGrid1.MouseUp, DataGrid2.MouseUp
        Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
        If CmdGrabar.Enabled = False Then
            CmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim grilla As DataGrid = sender
            hti = grilla.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas(hti.Row, 0)
            DgCuotas.Select(hti.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub
    Private Sub CargarLinea2()

        Me.TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1).Item("Cuota")
        Me.TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = detCobranza.Rows(Linea_2 - 1).Item("Vencimiento")
        Me.TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub



    Private Sub Txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress, TxtMoneda16.KeyPress, TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Me.TxtMoneda13.Focus()
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub Txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress, TxtMoneda27.KeyPress, TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox25.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub BtAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAceptar.Click, Button5.Click, Button7.Click
        CargarFormaPago = 3
        Dim somacuota, totalcobranza As Decimal
        Dim Item As Integer = DetCobranza.Rows.Count

        If DetCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TxtNumVenta.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        somacuota = CDec(TxtMoneda14.Text)
        totalcobranza = CDec(TxtTotalFactura.Text) - CDec(TxtTotalAnticipo.Text)
        If somacuota <> totalcobranza Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
        End If
    End Sub


    Private Sub BtCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancelar.Click, Button6.Click, Button4.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        If CmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End If
        EstadoDetalle2 = 0

    End Sub

    Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click
        Dim totalventa, saldoactual, cotizacion As Decimal
        If RadioButton2.Checked Then
            If ControlLimite = 1 Then
                saldoactual = 0
                cotizacion = TxtCotizacion1.Text
                totalventa = TxtTotalFactura.Text
                saldoactual = totalsaldo + (totalventa * cotizacion)
                If saldoactual > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If
            DehabilitarPaneles()
            PrimerVencimiento()
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    NumericUpDown1.Value = 0
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                BtAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)
            End If
            Panel1.Visible = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMonedaPrincipal.Focus()
            Case Keys.Down
                Me.TxtVendedor.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTipoComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtSucursal.Focus()
            Case Keys.Down
                Me.TxtNumVenta.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNumVenta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtTipoComprobante.Focus()
            Case Keys.Down
                Me.TxtFechaVenta.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFechaVenta.Validated
        Dim numventa As Long

        If CmdGrabar.Enabled Then
            If Me.TxtFechaVenta.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                Me.TxtFechaVenta.Focus()
            End If
            If IsDate(Me.TxtFechaVenta.Text) Then
                Me.TxtFechaVenta.Text = CDate(Me.TxtFechaVenta.Text)

                numventa = Validar_Tabla("codventa", "Ventas", "NUMVENTA", Me.TxtNumVenta.Text, CStr(Principal.EmpCodigo) & " AND FECHAVENTA = '" & TxtFechaVenta.Text & "' AND codsucursal = " & Me.TxtSucursal.Tag & " AND ESTADO <> 5 and codcomprobante= " & TxtTipoComprobante.Tag & " ", True)
                If numventa > 0 Then
                    Me.TxtCodventa.Text = numventa
                    If CmdGrabar.Enabled Then
                        Mensaje("Comprobante ya Existe..!!!")
                    End If
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TxtCodventa.Text)
                    CargarDatos = True
                    Saldocliente()
                End If
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMonedaPrincipal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtFechaVenta.Focus()
            Case Keys.Down
                Me.TxtCliente.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCotizacion1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMonedaPrincipal.Focus()
            Case Keys.Down
                TxtCotizacion2.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtCotizacion2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtCotizacion1.Focus()
            Case Keys.Down
                TxtVendedor.Focus()
        End Select
    End Sub
    Private Sub RbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles RbCotizacion1Compra.CheckedChanged

        If CmdGrabar.Enabled Then
            Me.TxtCotizacion1.Text = Me.RbCotizacion1Compra.Tag
            TxtCotizacion1.TextoText(TxtCotizacion1.Text)
        End If
    End Sub

    Private Sub RbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles RbCotizacion1Venta.CheckedChanged
        If CmdGrabar.Enabled Then
            Me.TxtCotizacion1.Text = Me.RbCotizacion1Venta.Tag
            TxtCotizacion1.TextoText(TxtCotizacion1.Text)
        End If
    End Sub
    Private Sub RbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles RbCotizacion2Compra.CheckedChanged
        If CmdGrabar.Enabled Then
            Me.TxtCotizacion2.Text = Me.RbCotizacion2Compra.Tag
            TxtCotizacion2.TextoText(TxtCotizacion2.Text)
        End If
    End Sub


    Private Sub RbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles RbCotizacion2Venta.CheckedChanged
        If CmdGrabar.Enabled Then
            Me.TxtCotizacion2.Text = Me.RbCotizacion2Venta.Tag
            TxtCotizacion2.TextoText(TxtCotizacion2.Text)
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated, TextBox3.Validated, TextBox13.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If IsDate(TextBox22.Text) Then
            If CDate(TextBox22.Text) < CDate(TxtFechaVenta.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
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
    Private Sub MakeTotalesCobranza()


        Dim acumulador As Decimal
        Dim Importe As Decimal
        Dim sumacuota, totalcobranza As Decimal
        Dim z As Integer
        Dim Item As Integer = DetCobranza.Rows.Count
        For z = 1 To Item
            Importe = detCobranza.Rows(z - 1).Item("Importe")
            acumulador = acumulador + Importe
        Next

        Me.TxtMoneda14.Text = acumulador
        Me.TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        ' totaliza
        sumacuota = CDec(TxtMoneda14.Text)
        totalcobranza = CDec(TxtTotalFactura.Text) - CDec(TxtTotalAnticipo.Text)
        If sumacuota <> totalcobranza Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub


    Private Sub MakeTotalesCobranza2()


        Dim acumulador As Decimal
        Dim z As Integer
        Dim Item As Integer = DetCobranza.Rows.Count
        For z = 1 To Item
            acumulador += detCobranza.Rows(z - 1).Item("Importe")
        Next
        Me.TxtMoneda14.Text = acumulador
        Me.TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged, TxtMoneda27.TextChanged, TxtMoneda13.TextChanged

    End Sub
    Private Sub DehabilitarPaneles()
        Me.GroupBox1.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        Me.GroupBox1.Enabled = True
        Me.GroupBox3.Enabled = True
        Me.GroupBox4.Enabled = True
        Me.Panel2.Enabled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVendedor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If VentaAnticipo Then
                TxtCondicionVenta.Focus()
            Else
                TxtDescuento.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not MdBuscador.Campo_clave_tablas = 0 Then
                Me.TxtVendedor.Tag = MdBuscador.Campo_clave_tablas
                Me.TxtVendedor.Text = MdBuscador.Campo_numero_tablas
                Me.LblVendedor.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtCliente.Focus()
            Case Keys.Down
                If Me.TxtDescuento.ReadOnly Then
                    Me.TxtDirEnvio.Focus()
                Else
                    Me.TxtDescuento.Focus()
                End If
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVendedor.Validated

        Dim Estvendedor As Integer = 0
        If TxtVendedor.Text = "70" And TxtTipoComprobante.Text = "CRE" Then
            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
            Nuevo()
        Else
            If CmdGrabar.Enabled Then
                If CmdGrabar.Text = "&Grabar" Then

                    Me.TxtVendedor.Text = Me.TxtVendedor.Text.ToUpper
                    Me.LblVendedor.Text = ""
                    Me.TxtVendedor.Tag = Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TxtVendedor.Text, CStr(Principal.EmpCodigo), True)
                    If Me.TxtVendedor.Tag = 0 Then
                        Mensaje("Codigo no existe...Verifique!!!")
                        Me.TxtVendedor.Focus()
                    Else

                        Estvendedor = Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", CStr(Me.TxtVendedor.Tag), CStr(Principal.EmpCodigo), True)
                        If Estvendedor = 1 Then
                            Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            Nuevo()
                            Exit Sub
                        Else
                            Me.LblVendedor.Text = Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TxtVendedor.Text, Principal.EmpCodigo, True)

                        End If

                    End If
                End If
            End If
        End If

    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Me.TextBox8.Text = 1
            Estado = 1
        Else
            Me.TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(Me.TextBox8.Text.Trim) = 1 Then
            Me.CheckBox1.Checked = True
        Else
            Me.CheckBox1.Checked = False
        End If

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDescuento.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Me.TxtDirEnvio.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDescuento.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtVendedor.Focus()
            Case Keys.Down
                Me.TxtDirEnvio.Focus()
        End Select
    End Sub
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        If CmdGrabar.Enabled And DetVentas.Rows.Count = 0 Then
            If Not RadioButton3.Checked Then
                TxtTipoventa.Text = 0
            Else
                TxtTipoventa.Text = 1
            End If
        Else
            If CmdGrabar.Enabled And (CmdGrabar.Text = "&Grabar" Or CmdGrabar.Text = "&GrabarMod.") Then
                If DetVentas.Rows.Count > 0 Then Mensaje("Solo puede definir antes de cargar el detalle...")
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        If CmdGrabar.Enabled And DetVentas.Rows.Count = 0 Then
            If Not RadioButton4.Checked Then
                TxtTipoventa.Text = 1
            Else
                TxtTipoventa.Text = 0
            End If
        Else
            If CmdGrabar.Enabled And (CmdGrabar.Text = "&Grabar" Or CmdGrabar.Text = "&GrabarMod.") Then
                If DetVentas.Rows.Count > 0 Then Mensaje("Solo puede definir antes de cargar el detalle...")
            End If
        End If

    End Sub
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TxtTipoventa.TextChanged
        If Val(TxtTipoventa.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If


    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.TxtMoneda14.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


End Class
End Namespace
