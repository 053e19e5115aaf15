Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports FacturacionElectronica


Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form


    Private Function GeneraCuotas()

        myDataSet2 = New DataSet

        MakeTableFpago()

        Limpiardetallepago()

        Dim d As Integer

        Dim cantidadCuotas As Integer = CInt(NumericUpDown1.Value)
        Dim fecha As Date = CDate(TextBox22.Text)

        Linea_2 = 0

        EstadoDetalle2 = 0

        Dim importecuota As Decimal

        Dim sumaimporte As Decimal
        Dim sumaimporte2 As Decimal

        If cantidadCuotas = 0 Then
            importecuota = CDec(TxtMoneda12.Text)
        Else
            sumaimporte2 = CDec(TxtMoneda12.Text)
            importecuota = Math.Round(sumaimporte2 / cantidadCuotas, canDecimales)
        End If

        If cantidadCuotas = 0 Then

            Dim a As Integer = cantidadCuotas

            For d = 0 To a Step 1

                TxtMoneda16.Text = CStr(d)
                TxtMoneda13.Text = CStr(importecuota)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(fecha)

                fecha = fecha.AddDays(frecuencia)
                sumaimporte = sumaimporte + importecuota

                MakeDataSetCobranza()
                Limpiardetallepago()
            Next

            cuentacuota = 1
        Else

            Dim a As Integer = cantidadCuotas

            For d = 1 To a Step 1

                TxtMoneda16.Text = CStr(d)
                TxtMoneda13.Text = CStr(importecuota)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(fecha)

                fecha = fecha.AddDays(frecuencia)
                sumaimporte = sumaimporte + importecuota

                MakeDataSetCobranza()
                Limpiardetallepago()
            Next

            cuentacuota = cantidadCuotas
        End If

        If sumaimporte > 0 Then
            Dim importe As Decimal = CDec(TxtMoneda12.Text)

            If sumaimporte <> importe Then

                If sumaimporte > importe Then
                    importecuota = CDec(detCobranza.Rows(cantidadCuotas - 1).Item("Importe"))
                    TxtMoneda13.Text = CStr(importecuota - (sumaimporte - importe))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(cantidadCuotas - 1).Item("Importe") = TxtMoneda13.Text
                Else

                    importecuota = CDec(detCobranza.Rows(cantidadCuotas - 1).Item("Importe"))
                    TxtMoneda13.Text = CStr(importecuota + (importe - sumaimporte))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0).Item("Importe") = TxtMoneda13.Text
                End If


                sumaimporte = 0

                For d = 1 To cantidadCuotas
                    importecuota = CDec(detCobranza.Rows(d - 1).Item("Importe"))
                    sumaimporte = sumaimporte + importecuota
                Next
            End If
        End If

        MakeDataStyleCobranza()

        DgCuotas.DataSource = myDataSet2.tables("detCobranza")

        TxtMoneda14.Text = CStr(sumaimporte)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        Dim strValida As Object = "0123456789" & Chr(13) & Chr(8)

        If InStr(CStr(strValida), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp

        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
        Else
            Try
                Try
                    Dim dg As DataGrid = CType(sender, DataGrid)
                    Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

                    Linea_2 = CInt(DgCuotas.Item(hti.Row, 0))

                    DgCuotas.Select(hti.Row)

                    CargarLinea2()

                Catch
                End Try
            Finally
            End Try
        End If

    End Sub

    Private Sub CargarLinea2()

        TxtMoneda16.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Cuota"))
        TxtMoneda13.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Importe"))
        TextBox25.Text = CStr(detCobranza.Rows(Linea_2 - 1).Item("Vencimiento"))

        TxtMoneda13.Focus()
        EstadoDetalle2 = 2

    End Sub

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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

    End Sub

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
                TextBox17.Focus()

            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox5.Focus()

        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If cmdGrabar.Enabled Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) Then

                If CDate(TextBox5.Text) < CDate(System.DateTime.Now.ToShortDateString) Then
                    Mensaje("La fecha no puede ser menor a la de hoy")
                    TextBox5.Text = ""
                    TextBox5.Focus()
                    Return
                End If

                TextBox5.Text = CStr(CDate(TextBox5.Text))
            Else
                Mensaje("La fecha introducida no es válida")
            End If

            Dim w_codcomprobante As Long
            Dim w_codventa As Long

            If TextBox4.Text.Length > 0 Then

                w_codcomprobante = CLng(TextBox3.Tag)
                w_codventa = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, CStr(Principal.EmpCodigo) & " AND FECHAVENTA <> '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & CStr(w_codcomprobante) & " ")

                If w_codventa <> 0 Then
                    Dim fechaventa As String = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", CStr(w_codventa), Principal.EmpCodigo)

                    If MessageBox.Show("Ya existe el número de Comprobante " & TextBox4.Text.Trim & " en fecha " & fechaventa.Trim & ", desea continuar?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        TextBox5.Text = funFecha()
                        TextBox3.Focus()
                        Return
                    End If
                End If

                w_codventa = 0

                w_codventa = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text.Trim, CStr(Principal.EmpCodigo) & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & CStr(w_codcomprobante) & " ")

                If w_codventa = 0 Then
                    Mensaje("Codigo nuevo")
                Else
                    TextBox1.Text = CStr(w_codventa)
                    If cmdGrabar.Enabled = True Then
                        Mensaje("Comprobante ya Existe..!!!")
                    End If

                    HabilitarBotones()
                    AsignarDataBindsBuscar(CLng(TextBox1.Text))
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If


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

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged

        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = CStr(rbCotizacion1Compra.Tag)
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged

        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = CStr(rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged

        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = CStr(rbCotizacion2Compra.Tag)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged

        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = CStr(rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        If TextBox22.Text = "" Then
            Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        If IsDate(TextBox22.Text) Then
            If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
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

        Dim totaltodo As Decimal

        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            Dim totales As Decimal = CDec(detCobranza.Rows(i - 1).Item("Importe"))
            totaltodo = totaltodo + totales

        Next

        TxtMoneda14.Text = CStr(totaltodo)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        Dim Importedocumento As Decimal = CDec(TxtMoneda14.Text)
        Dim ImporteFactura As Decimal = CDec(TxtMoneda12.Text)

        If Importedocumento <> ImporteFactura Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If

    End Sub

    Private Sub MakeTotalesCobranza2()

        Dim totaltodo As Decimal

        Dim i As Integer
        For i = 1 To detCobranza.Rows.Count
            totaltodo += detCobranza.Rows(i - 1).Item("Importe")
        Next

        TxtMoneda14.Text = CStr(totaltodo)
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

    Private Sub TxtMoneda13_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda13.TextChanged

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


    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda17.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TxtMoneda17.Focus()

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

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            TextBox8.Text = CStr(1)
            Estado = 1
        Else
            TextBox8.Text = CStr(0)
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox18.Focus()

        End Select
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If Not RadioButton3.Checked Then
                TextBox11.Text = CStr(0)
            Else
                TextBox11.Text = CStr(1)
            End If
        Else
            If cmdGrabar.Enabled And RadioButton3.Checked And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If Not RadioButton4.Checked Then
                TextBox11.Text = CStr(1)
            Else
                TextBox11.Text = CStr(0)
            End If
        Else
            If cmdGrabar.Enabled And RadioButton4.Checked And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If cmdGrabar.Enabled Then
            If Not RadioButton1.Checked Then
                TextBox13.Text = CStr(1)
            Else
                TextBox13.Text = CStr(0)
            End If
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled Then
            If Not RadioButton2.Checked Then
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
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda14.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr.Read

                    VencimientoFactura = CInt(dr("VencimientoFactura"))
                    PorcientoDescuento = CDec(dr("PorcientoDescuento"))
                    ControlLimite = CInt(dr("ControlLimite"))
                    ModificaPrecio = CInt(dr("ModificaPrecio"))
                    StockNegativo = CInt(dr("StockNegativo"))

                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try

    End Sub


    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = CStr(0)
        End If

        dr = sentVentas.Producto_Sucursal(CLng(Val(TextBox9.Tag)), CLng(TextBox17.Tag))
        Dim cantidad As Decimal
        Dim cantidadventa As Decimal
        cantidadventa = CDec(TxtMoneda3.Text)

        While dr.Read
            cantidad = CDec(dr("cantidad"))

            If StockNegativo = 0 Then

                If cantidad <= 0 Then
                    Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                Else
                    If CDbl(TxtMoneda3.Text) > cantidad Then
                        Mensaje("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                    End If
                End If
            Else

                If CDbl(TxtMoneda3.Text) > cantidad Then
                    confirmarVentaMercaderiaSinStock()
                    If sino = "NO" Or sino = "" Then TextBox9.Focus()
                End If
            End If
        End While

        dr.Close()

    End Sub

End Class
End Namespace
