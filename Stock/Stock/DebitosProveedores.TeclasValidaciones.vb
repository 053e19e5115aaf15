Imports iTalk.iTalk_TextBox_Small2
Imports WinPopup
Imports sentFuncion
Imports sentConsultas
Imports System.Data
Imports BD


Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then
            Dim dataSetx As New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
            TextBox3.DataBindings.Clear()
            dataSetx.Dispose() : dataSetx.Clear()
            dataSetx = DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dataSetx, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then
            Dim dataSetx As New DataSet
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            TextBox4.DataBindings.Clear()
            dataSetx.Dispose() : dataSetx.Clear()
            dataSetx = DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dataSetx, "Table.NUMCODIGO"))
            TextBox4.Text = TextBox4.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox1.Focus()
        If KeyAscii = 42 Then
            Dim dataSetx As New DataSet
            Buscar_Tabla(" RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Buscar Responsable")
            TextBox5.DataBindings.Clear()
            dataSetx.Dispose() : dataSetx.Clear()
            dataSetx = DsRecorrerTabla("NUMRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", Campo_clave_tablas, Principal.EmpCodigo)

            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dataSetx, "Table.NUMCODIGO"))
            TextBox5.Text = TextBox5.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Buscar_valor As Object : Buscar_valor = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + vbBack + vbCr + " "
        If InStr(Buscar_valor, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 Then
            Fecha1.Text = Today.ToShortDateString
            Mensaje("Fecha de hoy como Fecha de Comprobante")
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 42 Then
            Fecha2.Text = Today.ToShortDateString
            Mensaje("Fecha de hoy como Fecha de Proceso")
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda8.Focus()
        totales()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then TxtMoneda9.Focus()
        totales()

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If RadioButton1.Checked Then
                cmdGrabar.Focus()
            ElseIf RadioButton2.Checked Then
                NumericUpDown1.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda7.Focus()
        totales()

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If RadioButton1.Checked Then
                cmdGrabar.Focus()
            Else
                NumericUpDown1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Dim fa As New frmmagicIVA
            fa.mIva = mIVA

            fa.Tag = candecimales
            fa.ShowDialog()
            If fa.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim vv As parametros
                vv = fa.ImporteTotal
                If vv.TotalGrabada <> 0 Then
                    TxtMoneda8.Text = CType(vv.TotalImpuesto, String)
                    Dim bas As Decimal = TxtMoneda8.Text
                    bas = Math.Round(bas, candecimales)
                    TxtMoneda8.TextoText(bas)
                Else
                    TxtMoneda8.TextoSQL(0)
                End If
                If vv.TotalGrabada <> 0 Then
                    TxtMoneda9.Text = CType(vv.TotalGrabada, String)
                    Dim bas As Decimal = TxtMoneda9.Text
                    bas = Math.Round(bas, candecimales)
                    TxtMoneda9.TextoText(bas)
                    mIVA = vv.MagicIVATable
                Else
                    TxtMoneda9.TextoSQL(0)
                End If
            End If
            fa.Dispose()
        End If
        totales()

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textfocus2.Text = "linea" : textfocus2.Focus()

        End If
        If KeyAscii = 42 Then
            TextBox25.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta", WinPopup1)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If Me.TextBox22.Text.Length = 2 Or Me.TextBox22.Text.Length = 5 Then
                Me.TextBox22.AppendText("/")
            End If
        End If
        If KeyAscii = 42 Then

            TextBox22.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta", WinPopup1)
            e.Handled = True

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            NumericUpDown1.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox22.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Buscar_valor As Object : Buscar_valor = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + vbBack + vbCr + " *"
        If InStr(Buscar_valor, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                If Campo_clave_tablas = 0 Then
                    TextBox17.Tag = 0 : TextBox17.Text = "" : Label9.Text = ""
                Else
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                    Label9.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtConta1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else


            If KeyAscii = 13 Then TxtConta2.Focus()

            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")
                If Campo_clave_tablas <> 0 Then
                    Me.TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Me.Label32.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TxtConta2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else


            If KeyAscii = 13 Then TextBox4.Focus()

            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")
                If Campo_clave_tablas <> 0 Then
                    Me.TxtConta2.Tag = Campo_clave_tablas
                    TxtConta2.SetText(Campo_numero_tablas)
                    Me.Label34.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentDebitosProveedores.drfaccob(Val(TextBox8.Text))
        MakeTableFpago()
        limpiaFormaPago()

        Try
            While dr.Read
                TxtMoneda16.Text = CType(dr("cuota"), String)
                TxtMoneda16.TextoText(TxtMoneda16.Text)
                TxtMoneda13.Text = CType(dr("importe"), String)
                TxtMoneda13.TextoText(TxtMoneda13.Text)
                TextBox25.Text = CType(dr("vencimiento"), String)
                If cuentacuota = 0 Then
                    NumericUpDown1.Value = 1
                    fechaPV = TextBox25.Text
                Else
                    NumericUpDown1.Value = cuentacuota
                End If
                cuentacuota = cuentacuota + 1
                MakeDataSetCobranza()
                limpiaFormaPago()
            End While
        Finally
            dr.Close()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End Try
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If cmdGrabar.Text = "&Grabar" Then
            Label10.Text = ""

            TextBox2.Tag = Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Principal.EmpCodigo)
            If TextBox2.Tag = 0 Then
                TextBox2.Focus()
                Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            Else
                Label10.Text = Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        Label11.Text = ""
        TextBox3.Tag = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
        If TextBox3.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            TextBox3.Focus()
        Else
            Label11.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        TextBox4.Text = TextBox4.Text.ToUpper

        TextBox4.Text = TextBox4.Text.ToUpper
        Label16.Text = ""
        TextBox4.Tag = Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
        If TextBox4.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            TextBox4.Focus()
        Else
            Dim xxx As String
            xxx = Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
            Label16.Text = xxx
            DecimalMoneda() : MonedaCotizacion()
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If cmdGrabar.Enabled = False Then Exit Sub
        If cmdGrabar.Text <> "&Grabar" And cmdGrabar.Text <> "&GrabarMod." Then Exit Sub
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese el Tipo de Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Numero de Comprobante", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        Dim cod As Long
        Dim cdcomp As Long
        Dim codpro As Long
        cdcomp = (CType(TextBox3.Tag, Long))
        codpro = (CType(TextBox2.Tag, Long))

        cod = Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox6.Text.Trim, Principal.EmpCodigo.ToString & " AND CODCOMPROBANTE = " & cdcomp & " AND CODPROVEEDOR = " & codpro)
        If cod > 0 Then
            Mensaje("Comprobante de Compras ya Existe", WinPopup1)
            TextBox6.Focus()
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim xxx As String
        If cmdGrabar.Enabled = False Then Exit Sub
        TextBox5.Text = TextBox5.Text.ToUpper

        Label17.Text = ""
        xxx = Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox5.Text.Trim, Principal.EmpCodigo)
        If xxx = "0" Then
            Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            TextBox5.Text = ""
            TextBox5.Focus() : Label17.Text = "" : Exit Sub
        Else
            Label17.Text = xxx
        End If
    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox17.Text.Length = 0 Then Exit Sub
        Label9.Text = ""
        TextBox17.Tag = Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            TextBox17.Focus()
        Else
            Label9.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = False Then Exit Sub
        If TxtMoneda3.Text = "" Then
            Mensaje("Debe ingresar un monto de descuento", WinPopup1)
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = False Then Exit Sub
        If TxtMoneda6.Text = "" Then
            Mensaje("Debe cargar un monto para Total Exenta", WinPopup1)
            TxtMoneda6.Focus()
        End If
    End Sub

    Private Sub TxtMoneda9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = False Then Exit Sub
        If TxtMoneda9.Text = "" Then
            Mensaje("Debe ingresar un Total Gravada", WinPopup1)
            TxtMoneda9.Focus()
        End If
    End Sub

    Private Sub TxtMoneda8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        totales()

    End Sub
    Private Sub totales()

        Dim TotGra As Decimal
        Dim TotExe As Decimal
        Dim TotDesc As Decimal
        Dim TotIva As Decimal
        Dim TotTot As Decimal

        If TxtMoneda6.Text.Length = 0 Then TxtMoneda6.TxtMonedaBase = 0
        If TxtMoneda9.Text.Length = 0 Then TxtMoneda9.TxtMonedaBase = 0
        If TxtMoneda6.Text <> "" Then
            TotExe = CType(TxtMoneda6.Text, Decimal)
        End If
        If TxtMoneda9.Text <> "" Then
            TotGra = CType(TxtMoneda9.Text, Decimal)
        End If
        If TxtMoneda3.Text.Trim <> "" Then
            TotDesc = CType(TxtMoneda3.Text, Decimal)
        Else
            TotDesc = 0
        End If
        If TxtMoneda8.Text.Trim <> "" Then
            TotIva = CType(TxtMoneda8.Text, Decimal)
        Else
            TotIva = 0
        End If
        TotTot = (TotExe + TotGra + TotIva) - TotDesc
        TxtMoneda7.Text = CType(TotTot, String)
        TxtMoneda7.TextoText(TxtMoneda7.Text)
        If detcobranza.Rows.Count <> 0 Then
            If TextBox22.Text.Trim <> "" Then
                GeneraCuotas()
            End If
        End If
    End Sub

End Class
End Namespace
