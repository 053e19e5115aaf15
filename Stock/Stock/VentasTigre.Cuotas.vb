Option Compare Text
Imports System.Net.Mail
Imports vb = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports FacturacionElectronica
Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If cmdGrabar.Enabled = True Then
            If (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If
                Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                Dim precio As Decimal = CDec(TxtMoneda4.Text)
                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                preciofinal = TxtMoneda4.Text - (TxtMoneda4.Text * TxtMoneda17.Text / 100)
                preciofinal = Math.Round(preciofinal, canDecimales)
                If preciofinal < ultimocostociva Then
                    mensajecosto()
                    If sino = "NO" Or sino = "" Then
                        Linea = 1
                        EliminarDetalle2()
                    Else
                    End If
                End If
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(cantidad * precio)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidad * precio)
                End If
                cotizacionMP = TxtMoneda1.Text
                If (precio * cotizacionMP) <= 100 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    Private Sub LimpiaFormaPago()
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        NumericUpDown1.Focus()
    End Sub
    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub
    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If
    End Sub
    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Clmlinea As New DataColumn("Lin", GetType(System.Int64))
        Dim ClmCuota As New DataColumn("Cuota", GetType(System.Int64))
        Dim ClmImporte As New DataColumn("Importe", GetType(System.String))
        Dim ClmFecha As New DataColumn("Vencimiento", GetType(System.String))

        '==Se agregan las columnas al temporal
        detCobranza.Columns.Add(Clmlinea)
        detCobranza.Columns.Add(ClmCuota)
        detCobranza.Columns.Add(ClmImporte)
        detCobranza.Columns.Add(ClmFecha)
    End Function
    Private Function MakeDataSetCobranza()
        If myDataSet2.Tables.Contains("detCobranza") = False Then
            myDataSet2.Tables.Add(detCobranza)
        End If

        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text
            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim nuevalinea As Integer
            Dim drNewRow As DataRow
            nuevalinea = detCobranza.Rows.Count + 1
            drNewRow = detCobranza.NewRow
            drNewRow.Item("Lin") = nuevalinea
            detCobranza.Rows.Add(drNewRow)
            detCobranza.Rows(nuevalinea - 1)("Cuota") = IIf(TxtMoneda16.Text = "", nuevalinea, TxtMoneda16.Text)
            detCobranza.Rows(nuevalinea - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(nuevalinea - 1)("Vencimiento") = TextBox25.Text
        End If
    End Function
    Private Function MakeDataStyleCobranza()
        '------------- CUOTAS------------------------------------------------------------

        Dim StCobranza As New DataGridTableStyle
        StCobranza.MappingName = "detCobranza"
        StCobranza.AlternatingBackColor = Color.LightGray
        'Creación de la columna id
        Dim cod As New DataGridTextBoxColumn
        cod.MappingName = "Lin"
        cod.HeaderText = "Lin"
        cod.Width = 0
        StCobranza.GridColumnStyles.Add(cod)

        'Creación de la columna cuota
        cod = New DataGridTextBoxColumn
        cod.MappingName = "Cuota"
        cod.HeaderText = "Cuota"
        cod.Width = 50
        StCobranza.GridColumnStyles.Add(cod)
        'Creación de la columna importe
        cod = New DataGridTextBoxColumn
        cod.MappingName = "Importe"
        cod.HeaderText = "Importe"
        cod.Width = 100
        StCobranza.GridColumnStyles.Add(cod)

        cod = New DataGridTextBoxColumn
        cod.MappingName = "Vencimiento"
        cod.HeaderText = "Vencimiento"
        cod.Width = 100
        StCobranza.GridColumnStyles.Add(cod)
        StCobranza.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(StCobranza)
    End Function
    Private Function agregarcuotas()
        Limpiardetallepago()
        TxtMoneda16.Focus()
    End Function
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
            Exit Function
        End If
        If TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
            Exit Function
        End If
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        MakeTotalesCobranza()
    End Function
    Private Function GeneraCuotas()
        myDataSet2 = New DataSet
        Dim fecha As Date
        MakeTableFpago()
        Limpiardetallepago()

        Dim i As Integer
        Dim j As Integer
        Dim canti As Integer
        canti = NumericUpDown1.Value
        fecha = TextBox22.Text
        Linea_2 = 0
        EstadoDetalle2 = 0
        Dim importecuota As Decimal
        Dim sumaimporte As Decimal
        Dim Impcuota As Decimal
        If canti = 0 Then
            importecuota = TxtMoneda12.Text
        Else
            Impcuota = TxtMoneda12.Text
            importecuota = Math.Round(CDec(Impcuota / CDec(canti)), canDecimales)
        End If
        If canti = 0 Then
            i = canti
            For j = 0 To i
                TxtMoneda16.Text = j
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fecha
                fecha = fecha.AddDays(frecuencia)
                sumaimporte = sumaimporte + importecuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            i = canti
            For j = 1 To i
                TxtMoneda16.Text = j
                TxtMoneda13.Text = importecuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = fecha
                fecha = fecha.AddDays(frecuencia)
                sumaimporte = sumaimporte + importecuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = canti
        End If

        Dim resto As Decimal

        If sumaimporte > 0 Then
            resto = TxtMoneda12.Text
            If sumaimporte <> resto Then
                If sumaimporte > resto Then
                    Impcuota = detCobranza.Rows(canti - 1)("Importe")
                    TxtMoneda13.Text = Impcuota - (sumaimporte - resto)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(canti - 1)("Importe") = TxtMoneda13.Text
                Else
                    Impcuota = detCobranza.Rows(canti - 1)("Importe")
                    TxtMoneda13.Text = Impcuota + (resto - sumaimporte)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                sumaimporte = 0
                i = canti
                For j = 1 To i
                    Impcuota = detCobranza.Rows(j - 1)("Importe")
                    sumaimporte = sumaimporte + Impcuota
                Next
            End If
        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = sumaimporte
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '-----------------NumericUpDown1----------------------
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim TextoExtra As Object
        TextoExtra = "0123456789" + vbCr + vbBack
        If InStr(CStr(TextoExtra), Chr(KeyAscii), CompareMethod.Text) = 0 Then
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
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = myGrid.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas(myHitTest.Row, 0)
            DgCuotas.Select(myHitTest.Row)
            CargarLinea2()
        Catch
        Finally

        End Try
    End Sub

    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub
    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim cantid As Integer
        cantid = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        Dim sumimportes As Decimal
        Dim importefact As Decimal
        sumimportes = TxtMoneda14.Text
        importefact = TxtMoneda12.Text
        If sumimportes <> importefact Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()
        If cmdGrabar.Text = "&Grabar" Then
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox26.Focus()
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
        If cmdGrabar.Enabled = True Then
            Dim gnumcomprobante As Long

            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
                Dim codsucursal As Long = TextBox3.Tag
                Dim codCompro As Long
                Dim FacCRE As Long
                codCompro = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CON", Principal.EmpCodigo, True)
                FacCRE = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CRE", Principal.EmpCodigo, True)
                numcompro = "CON"
                If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Then
                    gnumcomprobante = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text & "' AND ESTADO <> 5 and (codcomprobante= " & codCompro & " or codcomprobante= " & FacCRE & ")", True)
                Else
                    gnumcomprobante = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text & "' AND codsucursal = " & TextBox17.Tag & " AND ESTADO <> 5 and codcomprobante= " & TextBox3.Tag & " ", True)
                End If

                If gnumcomprobante > 0 Then
                    TextBox1.Text = gnumcomprobante
                    If cmdGrabar.Enabled = True Then Mensaje("Comprobante ya Existe..!!!")
                    HabilitarBotones()
                    Call AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()
                End If
            Else
                Mensaje("La fecha introducida no es válida")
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

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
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

End Class
End Namespace
