Imports Funcion.sentFuncion
Imports BD.Datos
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports WinPopup.WinPopup
Imports System.Windows.Forms.DataGridView
Imports System.Math

Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

    Private Sub TxtMoneda7_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case 38 'ArribaA
                TxtMoneda8.Focus()
            Case 40 'ABAJO
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda9_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case 38 'ArribaA
                TxtMoneda6.Focus()
            Case 40 'ABAJO
                NumericUpDown1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda8_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case 38 'ArribaA
                TxtMoneda3.Focus()
            Case 40 'ABAJO
                TxtMoneda7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda13_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda13.KeyDown
        Select Case e.KeyCode
            Case 38 'ArribaA
                TxtMoneda16.Focus()
            Case 40 'ABAJO
                TextBox25.Focus()
        End Select

    End Sub
    Private Sub TxtMoneda16_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda16.KeyDown
        Select Case e.KeyCode
            Case 38 'ArribaA
                TextBox22.Focus()
            Case 40 'ABAJO
                TxtMoneda13.Focus()
        End Select
    End Sub
    Private Sub TextBox25_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case 38 'ArribaA
                TxtMoneda13.Focus()
            Case 40 'ABAJO
                TxtMoneda16.Focus()
        End Select

    End Sub


    Private Sub txtconta1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta1.KeyDown
        If e.KeyCode = 38 Then
            TextBox12.Focus()
        ElseIf e.KeyCode = 40 Then
            TxtConta2.Focus()
        End If
    End Sub


    Private Sub txtconta2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtConta2.KeyDown
        If e.KeyCode = 38 Then
            TxtConta1.Focus()
        ElseIf e.KeyCode = 40 Then
            TextBox4.Focus()
        End If

    End Sub

    Private Sub textfocus2_GotFocus(sender As Object, e As EventArgs) Handles textfocus2.GotFocus


        If textfocus2.Text = "linea" Then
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

    Private Sub TextBox22_Validated(sender As Object, e As EventArgs) Handles TextBox22.Validated
        If cmdGrabar.Enabled Then
            If Val(TxtMoneda7.Text) = 0 Then
                Mensaje("Ingrese Importe del Comprobante", WinPopup1)
                TxtMoneda6.Focus()
                Exit Sub
            End If
            If Not TextBox22.Text.Length = 0 Then
                If Not IsDate(TextBox22.Text) Then
                    Mensaje("No ha ingresado una fecha correcta", WinPopup1)
                    TextBox22.Focus()
                    Exit Sub
                End If
                If cmdGrabar.Enabled Then
                    GeneraCuotas()
                End If

            End If
        End If
    End Sub
    Private Sub TxtConta1_Validated(sender As Object, e As EventArgs) Handles TxtConta1.Validated
        Dim val As Long
        If TxtConta1.Cuenta <> "0" Then
            val = Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If val Then
                TxtConta1.Tag = val
                Label32.Text = Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", val.ToString, Principal.EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra", WinPopup1)
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
        End If
    End Sub
    Private Sub TxtConta2_Validated(sender As Object, e As EventArgs) Handles TxtConta2.Validated
        Dim val As Long
        If TxtConta2.Cuenta <> "0" Then
            val = Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If val Then
                TxtConta2.Tag = val
                Label34.Text = Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", val.ToString, Principal.EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra", WinPopup1)
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
        End If
    End Sub

    Private Sub SeleccionaTexto(ByRef NumericUpDown As NumericUpDown)
    End Sub
    Private Sub TextBox25_Validated(sender As Object, e As EventArgs) Handles TextBox25.Validated
        If Not TextBox25.Text.Length = 0 Then
            If Not IsDate(TextBox25.Text) Then
                Mensaje("No ha ingresado una fecha correcta", WinPopup1)
                TextBox25.Focus()
            End If
        End If
    End Sub
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Fecha1.FechaCadena = "" Then
            Fecha1.Text = Today.ToShortDateString
        End If
    End Sub
    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, WinPopup1)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Today.ToShortDateString
        End If
    End Sub
    Private Sub TxtMoneda1_Validated(sender As Object, e As EventArgs) Handles TxtMoneda1.Validated

        If TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese la Cotización", WinPopup1)
            TxtMoneda1.Focus()
        End If

    End Sub

    Private Sub TxtMoneda2_Validated(sender As Object, e As EventArgs) Handles TxtMoneda2.Validated

        If TxtMoneda2.Text.Length = 0 Then
            Mensaje("Ingrese la Cotización de la Moneda Secundaria", WinPopup1)
            TxtMoneda2.Focus()
        End If

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If cmdGrabar.Enabled Then
            If Val(TxtMoneda7.Text) = 0 Then
                Mensaje("Ingrese Importe del Comprobante", WinPopup1)
                e = EventArgs.Empty
                TxtMoneda6.Focus()
                Exit Sub
            End If
            If (TextBox22.Text.Length > 0) AndAlso IsDate(TextBox22.Text) Then
                If cmdGrabar.Enabled Then
                    GeneraCuotas()
                End If
            End If
        End If
    End Sub

    Private Sub NumericUpDown1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.GotFocus
        If Not IsDate(TextBox22.Text) Then
            If Not Fecha1.Text.Length = 0 Then
                TextBox22.Text = CDate(Fecha1.Text).AddMonths(1)
            End If
            Exit Sub
        End If
    End Sub
    Private Sub ImprimirOrdenPago()
        Dim Sis As New Funcion.Sistema
        Dim Inf As New SentInformes.Informes
        Dim vVerInforme As New VerInformes
        Dim vFiltro As String = " AND O.CODCOMPRA = '" & TextBox8.Text.Trim & "' "
        Dim Princ As String
        Princ = Sis.AppPath(False)
        Try
            Dim ext As String = Princ.Substring(Princ.Length - 3, 3)
            If ext = "bin" Then
                Princ = Princ.Substring(0, Princ.Length - 4)
            End If
        Finally
        End Try

        Princ = Princ & "\DsBalance.xsd"
        Dim vrpt As New VerInformes

    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.cmdGrabar.Enabled Then
            TextBox1.Text = TextBox1.Text.ToUpper
            Label21.Text = ""
            TextBox1.Tag = Validar_Tabla("CODTIPOGASTODET", "TIPOGASTODET", "NUMTIPOGASTODET", TextBox1.Text, Principal.EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
                TextBox1.Focus()
                Exit Sub
            End If
            Label21.Text = Descripcion_Tabla("DESTIPOGASTODET", "TIPOGASTODET", "NUMTIPOGASTODET", TextBox1.Text, Principal.EmpCodigo)
            TxtConta1.Tag = Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), Principal.EmpCodigo)
            TxtConta1.Text = Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            Label32.Text = Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, Principal.EmpCodigo)
            TxtConta1.SetText(TxtConta1.Text)
            If Label32.Text.Trim = "0" Then Label32.Text = ""
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            Dim d_set As New DataSet
            Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipo de Gasto", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox1.DataBindings.Clear()
            d_set.Dispose()
            d_set.Clear()
            d_set = DsRecorrerTabla("NUMTIPOGASTODET", "TIPOGASTODET", "CODTIPOGASTODET", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", d_set, "Table.NUMCODIGO"))
            TextBox1.Text = TextBox1.Text.Trim
            e.Handled = True
        End If
        If tecla = 13 Then
            TextBox12.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode

            Case 38 'ArribaA
                TextBox5.Focus()

            Case 40 'ABAJO
                TextBox12.Focus()

        End Select
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If Not RadioButton1.Checked Then
                TextBox11.Text = 1
                LinkLabel2.Enabled = False
            Else
                TextBox11.Text = 0
                LinkLabel2.Enabled = True
            End If
        End If
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Me.cmdGrabar.Enabled Then
            If Not RadioButton2.Checked Then
                TextBox11.Text = 0
                LinkLabel2.Enabled = True
            Else
                TextBox11.Text = 1
                LinkLabel2.Enabled = False
            End If
        End If
    End Sub
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox4.Focus()
        End If

    End Sub
    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TextBox4.Focus()
        End If

    End Sub
    Private Sub RadioButton1_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles RadioButton1.KeyDown

        Select Case e.KeyCode

            Case 38 'ArribaA
                TextBox12.Focus()

            Case 40 'ABAJO
                TextBox4.Focus()

        End Select
    End Sub
    Private Sub RadioButton2_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles RadioButton2.KeyDown

        Select Case e.KeyCode

            Case 38 'ArribaA
                TextBox12.Focus()

            Case 40 'ABAJO
                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode

            Case 38 'ArribaA
                TextBox1.Focus()

            Case 40 'ABAJO
                RadioButton1.Focus()

        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox13.KeyDown

        Select Case e.KeyCode

            Case 38 'ArribaA
                TextBox6.Focus()

            Case 40 'ABAJO
                Fecha1.Focus()

        End Select
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress


        If Asc(e.KeyChar) = 13 Then
            TxtConta1.Focus()
        End If
        If Asc(e.KeyChar) = 42 Then
            Dim d_set As New DataSet
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox12.DataBindings.Clear()
            d_set.Dispose()
            d_set.Clear()
            d_set = DsRecorrerTabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Val(Campo_clave_tablas), Principal.EmpCodigo)

            TextBox12.Tag = Campo_clave_tablas
            TextBox12.DataBindings.Add(New Binding("Text", d_set, "Table.NUMCODIGO"))
            Label29.Text = Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", TextBox12.Tag, Principal.EmpCodigo)
            If Label29.Text = "0" Then Label29.Text = ""
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress

        If Asc(e.KeyChar) = 13 Then
            Fecha1.Focus()
        End If
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("ORDENPAGO", "ISNULL(CONCEPTO,'')", "NROORDEN", "NROORDEN", "Buscar Orden Pago", "CODCOMPRA IS NULL AND CODPROVEEDOR = " & TextBox2.Tag & " AND CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECORDEN,103)", "Fecha Orden", "ISNULL(LTRIM(STR(IMPORTE,18,2)),0)", "Importe", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox13.Tag = 0
                TextBox13.Text = ""
                TxtMoneda29.Text = 0
            Else
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_clave_tablas
                TxtMoneda29.TextoSQL(Campo2_clave)
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If cmdGrabar.Enabled Then
            Label29.Text = ""
            TextBox12.Tag = Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox12.Text, Principal.EmpCodigo)
            If TextBox12.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
                TextBox12.Tag = 0
                TextBox12.Text = ""
                TextBox12.Focus()
                Exit Sub
            End If
            Label29.Text = Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox12.Text, Principal.EmpCodigo)
            If Label29.Text = "0" Then Label29.Text = ""
        End If
    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles FlatCheckBox1.CheckedChanged
        If FlatCheckBox1.Checked = True Then
            candecimales = Principal.CANDECIMALESCANTIDAD
        Else
            candecimales = 0
        End If
        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda7.TxtMonedaDecimales = candecimales
        TxtMoneda3.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda13.TxtMonedaDecimales = candecimales
        TxtMoneda14.TxtMonedaDecimales = candecimales
        TxtMoneda25.TxtMonedaBase = candecimales
    End Sub

    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        If cmdGrabar.Enabled Then
            If TextBox13.Text.Trim.Length Then
                TextBox13.Text = Descripcion_Tabla("NROORDEN", "ORDENPAGO", "NROORDEN = " & Val(TextBox13.Text) & " AND CODEMPRESA = " & Principal.EmpCodigo & " AND CODPROVEEDOR = " & TextBox2.Tag & " AND CODCOMPRA IS NULL ----", "", Principal.EmpCodigo)
                If TextBox13.Text = "0" Then
                    Mensaje("Número Orden Pago no Existe...", WinPopup1)
                    TextBox13.Text = ""
                    TxtMoneda29.Text = 0
                    TextBox13.Focus()
                Else
                    TxtMoneda29.Text = Descripcion_Tabla("''), LTRIM(STR(IMPORTE,18,2)", "ORDENPAGO", "NROORDEN", TextBox13.Text, Principal.EmpCodigo)
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                End If
            Else
                TxtMoneda29.Text = 0
            End If
        End If
    End Sub

    Private Sub LinkLabel2_Click(sender As Object, e As EventArgs) Handles LinkLabel2.Click
        If TxtMoneda7.Text = "" Then
            TxtMoneda6.Focus()
            Exit Sub
        Else
            If CDec(TxtMoneda7.Text) = 0 Then
                TxtMoneda6.Focus()
                Exit Sub
            End If
        End If
        Dim fPago As New ComprasFormaPago
        fPago.canDecimales = candecimales
        fPago.CodigoCompra = Val(TextBox8.Text)
        fPago.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
        fPago.importeTotal = CDec(TxtMoneda7.Text)
        fPago.NumMoneda = TextBox4.Text.Trim
        fPago.detFormaPagoDatos = detFormaPago
        fPago.detChequeDatos = dtCheque
        fPago.detNotaCreditoDatos = dtNotaCredito
        fPago.detTarjetaDatos = dtTarjeta
        fPago.Label75.Text = TxtMoneda7.Text
        fPago.Fecha1.Text = Fecha1.FechaCadena
        fPago.DesProveedor = Label10.Text.Trim
        fPago.CodProveedor = Val(TextBox2.Tag)
        If cmdGrabar.Enabled = True Then
            fPago.modificar = 1

            If fPago.ShowDialog() = Windows.Forms.DialogResult.OK Then
                detFormaPago = fPago.detFormaPago
                dtCheque = fPago.dtCheque
                dtTarjeta = fPago.dtTarjeta
                dtNotaCredito = fPago.dtNotaCredito
                modificaPagos = 1
            Else
                modificaPagos = 0
            End If
            fPago.Dispose()
            cmdGrabar.Focus()
        Else
            modificaPagos = 0
            fPago.modificar = 0
            fPago.ShowDialog()
            fPago.Dispose()
            cmdNuevo.Focus()
        End If

    End Sub
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")
        Dim keys(1) As DataColumn

        Dim detFpLine As New DataColumn("LIN", GetType(Long))
        detFormaPago.Columns.Add(detFpLine)
        keys(0) = detFpLine
        detFormaPago.PrimaryKey = keys

        Dim detFpCodTipoPago As New DataColumn("CODTIPOPAGO", GetType(Long))
        detFormaPago.Columns.Add(detFpCodTipoPago)

        Dim detFpNomTipoPago As New DataColumn("NUMTIPOPAGO", GetType(String))
        detFormaPago.Columns.Add(detFpNomTipoPago)

        Dim detFpCodMoneda As New DataColumn("CODMONEDA", GetType(Long))
        detFormaPago.Columns.Add(detFpCodMoneda)

        Dim detFpNumMoneda As New DataColumn("NUMMONEDA", GetType(String))
        detFormaPago.Columns.Add(detFpNumMoneda)

        Dim detFpCotiza1 As New DataColumn("COTIZACION1", GetType(String))
        detFormaPago.Columns.Add(detFpCotiza1)

        Dim detFpCotiza2 As New DataColumn("COTIZACION2", GetType(String))
        detFormaPago.Columns.Add(detFpCotiza2)

        Dim detFpImporte As New DataColumn("IMPORTE", GetType(String))
        detFormaPago.Columns.Add(detFpImporte)

        Dim detFpNumCaja As New DataColumn("NUMCAJA", GetType(String))
        detFormaPago.Columns.Add(detFpNumCaja)

        Dim detFpNumeroCaja As New DataColumn("NUMEROCAJA", GetType(String))
        detFormaPago.Columns.Add(detFpNumeroCaja)

        Dim detFpCodConcepto As New DataColumn("CODCONCEPTO", GetType(Long))
        detFormaPago.Columns.Add(detFpCodConcepto)

        Dim detFplNumConcepto As New DataColumn("NUMCONCEPTO", GetType(String))
        detFormaPago.Columns.Add(detFplNumConcepto)

        Dim detFpDesConcepto As New DataColumn("DESCONCEPTO", GetType(String))
        detFormaPago.Columns.Add(detFpDesConcepto)

        Dim detFpNumEgreso As New DataColumn("NUMEROEGRESO", GetType(String))
        detFormaPago.Columns.Add(detFpNumEgreso)
    End Sub


End Class

End Namespace
