Imports Funcion.Fecha
Imports System.Data.SqlClient
Imports Funcion.sentFuncion
Imports BD.Datos
Imports FacturacionElectronica.EnviosPc
Imports Funcion

Imports stock.FacturacionElectronica.InfoWs

Namespace stock
Partial Public Class VentasMayorista
    Inherits System.Windows.Forms.Form

    Private Function GeneraCuotas()

        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()
        Dim Linea_1 As Integer
        Dim c As Integer = CInt(NumericUpDown1.Value)
        Dim a As Date = CDate(TextBox22.Text)
        Linea_2 = 0
        EstadoDetalle2 = 0

        Dim a2, Suma, b2, b As Decimal

        If c = 0 Then
            a2 = CDec(CType(TxtMoneda12, TextBox).Text)
        Else
            b = CDec(CType(TxtMoneda12, TextBox).Text)
            a2 = Math.Round((b / c), canDecimales)
        End If

        If c = 0 Then
            For Linea_1 = 0 To c
                CType(TxtMoneda16, TextBox).Text = CStr(Linea_1)
                Dim v As TxtMoneda.TxtMoneda = TxtMoneda13
                CType(v, TextBox).Text = CStr(a2)
                TxtMoneda13.TextoSQL(CType(v, TextBox).Text)

                TextBox25.Text = CStr(a)
                a = a.AddDays(frecuencia)

                Suma = Suma + a2
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else

            For Linea_1 = 1 To c
                CType(TxtMoneda16, TextBox).Text = CStr(Linea_1)
                Dim v As TxtMoneda.TxtMoneda = TxtMoneda13
                CType(v, TextBox).Text = CStr(a2)
                TxtMoneda13.TextoSQL(CType(v, TextBox).Text)
                TextBox25.Text = CStr(a)
                a = a.AddDays(frecuencia)

                Suma = Suma + a2
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = c
        End If

        If Suma <= 0 Then
        Else
            b2 = CDec((CType(TxtMoneda12, TextBox).Text))
            If Suma = b2 Then
            Else
                If Suma > b2 Then
                    b = CDec(detCobranza.Rows(c - 1)("Importe"))
                    Dim v As TxtMoneda.TxtMoneda = TxtMoneda13
                    CType(v, TextBox).Text = CStr(b - (Suma - b2))
                    TxtMoneda13.TextoSQL(CType(v, TextBox).Text)
                    detCobranza.Rows(c - 1)("Importe") = CType(v, TextBox).Text

                Else
                    b = CDec(detCobranza.Rows(c - 1)("Importe"))
                    Dim v As TxtMoneda.TxtMoneda = TxtMoneda13
                    CType(v, TextBox).Text = CStr(b + (b2 - Suma))
                    TxtMoneda13.TextoSQL(CType(v, TextBox).Text)
                    detCobranza.Rows(0)("Importe") = CType(v, TextBox).Text
                End If
                Suma = 0
                For Linea_1 = 1 To c
                    b = CDec(detCobranza.Rows(Linea_1 - 1)("Importe"))
                    Suma = Suma + b
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        Dim VV As TxtMoneda.TxtMoneda = TxtMoneda14
        CType(VV, TextBox).Text = CStr(Suma)
        TxtMoneda14.TextoSQL(CType(VV, TextBox).Text)


    End Function

    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            btAceptar.Focus()
        End If

        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim car As Object
        car = "0123456789" & vbCr & Chr(Keys.Back)
        If InStr(car, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            'Compara si la tecla pulsada es un enter
            If keyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()

        Else

            Try
                Dim ts As DataGrid = CType(sender, DataGrid)
                Dim t As DataGrid.HitTestInfo
                t = ts.HitTest(e.X, e.Y)

                Linea_2 = CInt(DgCuotas.Item(t.Row, 0))
                DgCuotas.Select(t.Row)
                CargarLinea2()
            Catch
            Finally
            End Try
        End If
    End Sub
    Private Sub CargarLinea2()
        CType(TxtMoneda16, TextBox).Text = CStr(detCobranza.Rows(Linea_2 - 1)("Cuota"))
        CType(TxtMoneda13, TextBox).Text = CStr(detCobranza.Rows(Linea_2 - 1)("Importe"))
        TextBox25.Text = CStr(detCobranza.Rows(Linea_2 - 1)("Vencimiento"))

        TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub
    Private Sub txtmoneda16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TxtMoneda13.Focus()
        End If

        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TextBox25.Focus()
        End If

        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim t As Integer
        Dim total_cobranza, total_factura As Decimal
        t = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        total_cobranza = CDec(CType(TxtMoneda14, TextBox).Text)
        total_factura = CDec(CType(TxtMoneda12, TextBox).Text)
        If total_cobranza <> total_factura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub
    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        If detCobranza.Rows.Count > 0 Then
            Dim a As Integer
            a = MsgBox("¿Desea eliminar las cuotas que fueron generadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta")
            If a = MsgBoxResult.Yes Then
                TextBox22.Text = ""
                Panel1.Visible = False
                HabilitarPaneles()
                LimpiaFormaPago()
                Limpiardetallepago()
                RadioButton1.Checked = True
                EstadoDetalle2 = 0

            Else
                TextBox22.Focus()
                Exit Sub
            End If
        Else
            RadioButton1.Checked = True
            Panel1.Visible = False
            HabilitarPaneles()
        End If
        TextBox9.Focus()
    End Sub
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
            Case Else

        End Select
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
                Exit Sub
            End If
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CStr(CDate(TextBox5.Text))
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox5.Focus()
                Exit Sub
            End If
            If TextBox4.Text.Length > 0 Then
                Dim Codigo As Long
                Dim comp As Long = CLng(TextBox3.Tag)
                Codigo = CLng(sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, CStr(Principal.EmpCodigo) & " AND FECHAVENTA <> '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & comp & " "))
                If Codigo <> 0 Then
                    Dim Fecha_repetida As String
                    Fecha_repetida = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", CStr(Codigo), Principal.EmpCodigo)
                    If MessageBox.Show("Ya existe el número de Comprobante " & TextBox4.Text.Trim & " en fecha " & Fecha_repetida.Trim & ", desea continuar?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        TextBox5.Text = funFecha()
                        TextBox3.Focus()
                        Exit Sub
                    End If
                End If
                Codigo = 0
                Codigo = CLng(sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, CStr(Principal.EmpCodigo) & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & comp & " "))
                If Codigo = 0 Then
                    Mensaje("Codigo nuevo")
                Else
                    TextBox1.Text = CStr(Codigo)
                    If cmdGrabar.Enabled Then
                        Mensaje("Comprobante ya Existe..!!!")
                    End If
                    HabilitarBotones()

                    AsignarDataBindsBuscar(CType(TextBox1.Text, Long))

                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Else

        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
            Case Else

        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
            Case Else
        End Select
    End Sub

    'RADIO BUTTON
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            CType(TxtMoneda1, TextBox).Text = CStr(rbCotizacion1Compra.Tag)
            TxtMoneda1.TextoText(CType(TxtMoneda1, TextBox).Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            CType(TxtMoneda1, TextBox).Text = CStr(rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoText(CType(TxtMoneda1, TextBox).Text)

        End If

    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            CType(TxtMoneda2, TextBox).Text = CStr(rbCotizacion2Compra.Tag)
            TxtMoneda2.TextoText(CType(TxtMoneda2, TextBox).Text)
        End If
    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            CType(TxtMoneda2, TextBox).Text = CStr(rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoText(CType(TxtMoneda2, TextBox).Text)
        End If
    End Sub
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated

        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If
        If (IsDate(TextBox22.Text)) Then
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If CDec(NumericUpDown1.Value) < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
                Exit Sub
            End If
            Call GeneraCuotas()

        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub

    Private Sub MakeTotalesCobranza()
        Dim Suma_Totales, Importe As Decimal
        Dim I As Integer
        Dim t As Integer
        Dim Total_Cobranza, Total_Factura As Decimal
        t = detCobranza.Rows.Count
        For I = 1 To t
            Importe = CDec(detCobranza.Rows(I - 1)("Importe"))
            Suma_Totales = Suma_Totales + Importe
        Next
        Dim VV As TxtMoneda.TxtMoneda = TxtMoneda14
        CType(VV, TextBox).Text = CStr(Suma_Totales)
        TxtMoneda14.TextoSQL(CType(VV, TextBox).Text)

        Total_Cobranza = CDec(CType(TxtMoneda14, TextBox).Text)
        Total_Factura = CDec(CType(TxtMoneda12, TextBox).Text)
        If Total_Cobranza <> Total_Factura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If
    End Sub
    Private Sub MakeTotalesCobranza2()
        Dim Suma_Totales As Decimal
        Dim I As Integer
        Dim t As Integer
        t = detCobranza.Rows.Count
        For I = 1 To t
            Suma_Totales += detCobranza.Rows(I - 1)("Importe")
        Next
        CType(TxtMoneda14, TextBox).Text = CStr(Suma_Totales)
        TxtMoneda14.TextoText(CType(TxtMoneda14, TextBox).Text)
    End Sub
    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        Panel2.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        Panel2.Enabled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        'Compara si la tecla pulsada es un enter
        If keyAscii = 13 Then
            TxtMoneda17.Focus()
        End If

        If keyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
            Case Else

        End Select
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, CStr(Principal.EmpCodigo))
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox7.Focus()
                Else
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        'Compara si la tecla pulsada es un enter
        If keyAscii = 13 Then
            cmdGrabar.Focus()
        End If

        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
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
    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TextBox18.Focus()
        End If

        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
            Case Else

        End Select
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = CStr(0)
            Else
                TextBox11.Text = CStr(1)
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = CStr(1)
            Else
                TextBox11.Text = CStr(0)
            End If
        Else
            If cmdGrabar.Enabled And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = CStr(1)
            Else
                TextBox13.Text = CStr(0)
            End If
        End If

    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                LimpiaFormaPago()
            Else

                TextBox13.Text = "1"
            End If
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If

    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        'Compara si la tecla pulsada es un enter
        If keyAscii = 13 Then
            TxtMoneda14.Focus()
        End If
        'Compara si se pulsó la tecla "Nulo"
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                Do While dr.Read
                    VencimientoFactura = CInt(dr("VencimientoFactura"))
                    PorcientoDescuento = CDec(dr("PorcientoDescuento"))
                    ControlLimite = CInt(dr("ControlLimite"))
                    ModificaPrecio = CInt(dr("ModificaPrecio"))
                    StockNegativo = CInt(dr("StockNegativo"))
                Loop
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
            Case Else
        End Select
    End Sub
    Private Sub NumericUpDown1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
            Case Else
        End Select
    End Sub
End Class
End Namespace
