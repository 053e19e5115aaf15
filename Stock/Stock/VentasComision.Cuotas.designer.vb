Namespace Stock
Partial Class VentasComision
    Inherits System.Windows.Forms.Form

    Private Function MakeDataSetCobranza()

        If Me.myDataSet2.Tables.Contains("detCobranza") = False Then
            Me.myDataSet2.Tables.Add(detCobranza)
        End If

        If EstadoDetalle2 = 2 Then
            detCobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0
        Else
            Dim mRow As DataRow
            Dim mNumerolinea As Integer = detCobranza.Rows.Count + 1
            mRow = detCobranza.NewRow
            mRow("Lin") = mNumerolinea
            detCobranza.Rows.Add(mRow)

            detCobranza.Rows(mNumerolinea - 1)("Cuota") = TxtMoneda16.Text
            detCobranza.Rows(mNumerolinea - 1)("Importe") = TxtMoneda13.Text
            detCobranza.Rows(mNumerolinea - 1)("Vencimiento") = TextBox25.Text
        End If

    End Function

    Private Function MakeDataStyleCobranza()
        Dim mTablestyle As New DataGridTableStyle
        mTablestyle.MappingName = "detCobranza"
        mTablestyle.AlternatingBackColor = Color.LightGray

        Dim mColumstyleNumerolinea As New DataGridTextBoxColumn
        With mColumstyleNumerolinea
            .MappingName = "Lin"
            .HeaderText = "Lin"
            .Width = 0
        End With
        mTablestyle.GridColumnStyles.Add(mColumstyleNumerolinea)

        Dim mColumstyleCodigoproducto As New DataGridTextBoxColumn
        With mColumstyleCodigoproducto
            .MappingName = "Cuota"
            .HeaderText = "Cuota"
            .Width = 50
        End With
        mTablestyle.GridColumnStyles.Add(mColumstyleCodigoproducto)

        Dim mColumstyleImporte As New DataGridTextBoxColumn
        With mColumstyleImporte
            .MappingName = "Importe"
            .HeaderText = "Importe"
            .Width = 100
        End With
        mTablestyle.GridColumnStyles.Add(mColumstyleImporte)

        Dim mColumstyleVencimiento As New DataGridTextBoxColumn
        With mColumstyleVencimiento
            .MappingName = "Vencimiento"
            .HeaderText = "Vencimiento"
            .Width = 100
        End With

        mTablestyle.GridColumnStyles.Add(mColumstyleVencimiento)

        mTablestyle.SelectionBackColor = Color.PaleGreen
        DgCuotas.ReadOnly = True
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(mTablestyle)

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
        Else
            If TextBox25.Text.Length = 0 Then
                Mensaje("Ingrese Fecha de Vencimiento")
                TextBox25.Focus()
            Else
                MakeDataSetCobranza()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                MakeTotalesCobranza()
            End If
        End If
    End Function

    Private Function GeneraCuotas()
        Dim mLin, mCuotas, i As Integer
        Dim mVencimiento As Date

        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        mCuotas = CInt(NumericUpDown1.Value)
        mVencimiento = CDate(TextBox22.Text)
        Linea_2 = 0
        EstadoDetalle2 = 0

        frecuencia = CDec(TextBox26.Text)

        Dim mImporteCuota As Decimal
        If mCuotas = 0 Then
            mImporteCuota = CDec(TxtMoneda12.Text)
        Else
            Dim mCantidadCuotas As Decimal
            mCantidadCuotas = CDec(TxtMoneda12.Text)
            mImporteCuota = Math.Round(mCantidadCuotas / mCuotas, canDecimales)
        End If

        Dim mTotaldistribuirEnCuotas As Decimal

        If mCuotas = 0 Then
            For mLin = 0 To mCuotas
                TxtMoneda16.Text = mLin
                TxtMoneda13.Text = mImporteCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(mVencimiento)
                mVencimiento = mVencimiento.AddDays(CDbl(frecuencia))
                mTotaldistribuirEnCuotas = mTotaldistribuirEnCuotas + mImporteCuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else

            For mLin = 1 To mCuotas
                TxtMoneda16.Text = mLin
                TxtMoneda13.Text = mImporteCuota
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = CStr(mVencimiento)
                mVencimiento = mVencimiento.AddDays(CDbl(frecuencia))
                mTotaldistribuirEnCuotas = mTotaldistribuirEnCuotas + mImporteCuota
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = mCuotas
        End If


        If mTotaldistribuirEnCuotas > 0 Then
            Dim mTotalFactura As Decimal
            mTotalFactura = CDec(TxtMoneda12.Text)
            If mTotaldistribuirEnCuotas <> mTotalFactura Then
                Dim mCuotasDistribuidas As Decimal
                If mTotaldistribuirEnCuotas > mTotalFactura Then
                    mCuotasDistribuidas = CDec(detCobranza.Rows(mCuotas - 1)("Importe"))
                    TxtMoneda13.Text = mCuotasDistribuidas - (mTotaldistribuirEnCuotas - mTotalFactura)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(mCuotas - 1)("Importe") = TxtMoneda13.Text
                Else
                    mCuotasDistribuidas = CDec(detCobranza.Rows(mCuotas - 1)("Importe"))
                    TxtMoneda13.Text = mCuotasDistribuidas + (mTotalFactura - mTotaldistribuirEnCuotas)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(0)("Importe") = TxtMoneda13.Text
                End If
                mTotaldistribuirEnCuotas = 0
                For i = 1 To mCuotas
                    mCuotasDistribuidas = CDec(detCobranza.Rows(i - 1)("Importe"))
                    mTotaldistribuirEnCuotas = mTotaldistribuirEnCuotas + mCuotasDistribuidas
                Next
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detCobranza")


        TxtMoneda14.Text = mTotaldistribuirEnCuotas
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Function

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            btAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim mStrLine2 As String = "0123456789" & vbCr & Chr(8)

        If InStr(mStrLine2, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox26.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea_2 = CInt(DgCuotas.Item(hti.Row, 0))
            DgCuotas.Select(hti.Row)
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

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox25.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mCuotas As Integer
        mCuotas = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")

            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        Dim mSumadeComponentesCuota As Decimal
        Dim mIvaTotal As Decimal

        mSumadeComponentesCuota = CDec(TxtMoneda14.Text)
        mIvaTotal = CDec(TxtMoneda12.Text)

        If detCobranza.Rows.Count > 0 And mSumadeComponentesCuota = mIvaTotal Then
            CargarFormaPago = 3
        End If

        If mSumadeComponentesCuota <> mIvaTotal Then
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


    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()

        If Not cmdGrabar.Text = "&Grabar" Then
        Else
            MakeDataStyleCobranza()
            myDataSet2 = New DataSet("detCobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
        End If

        EstadoDetalle2 = 0

    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        cuotas()
    End Sub
    Private Sub cuotas()
        If RadioButton2.Checked = True Then
            If ControlLimite = 1 Then
                Dim mTotaldistribuirEnCuotas As Decimal
                mTotaldistribuirEnCuotas = 0
                Dim mcot As Decimal
                Dim mimp As Decimal
                mcot = CDec(TxtMoneda1.Text)
                mimp = CDec(TxtMoneda12.Text)
                mTotaldistribuirEnCuotas = totalsaldo + (mimp * mcot)
                If mTotaldistribuirEnCuotas > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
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
                btAceptar.Focus()
            Else
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 1)
            End If

            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
            Panel1.Visible = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not cmdGrabar.Enabled = True Then
        Else
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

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

        Dim mSumadeComponentesCuota As Decimal
        Dim mLin, mCantidadCuotas As Integer

        Dim mIvaTotal As Decimal
        Dim mCuota As Decimal
        mCantidadCuotas = detCobranza.Rows.Count
        For mLin = 1 To mCantidadCuotas
            mCuota = CDec(detCobranza.Rows(mLin - 1)("Importe"))
            mSumadeComponentesCuota = mSumadeComponentesCuota + mCuota

        Next
        TxtMoneda14.Text = mSumadeComponentesCuota
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

        mSumadeComponentesCuota = CDec(TxtMoneda14.Text)
        mIvaTotal = CDec(TxtMoneda12.Text)

        If mSumadeComponentesCuota <> mIvaTotal Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If

    End Sub

    Private Sub MakeTotalesCobranza2()
        Dim mSumadeComponentesCuota As Decimal
        Dim mLin, mCantidadCuotas As Integer

        mCantidadCuotas = detCobranza.Rows.Count
        For mLin = 1 To mCantidadCuotas
            mSumadeComponentesCuota = mSumadeComponentesCuota + detCobranza.Rows(mLin - 1)("Importe")
        Next
        TxtMoneda14.Text = mSumadeComponentesCuota
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub


    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        Panel2.Enabled = False
        Panel3.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True
        Panel2.Enabled = True
        Panel3.Enabled = True
    End Sub

    'vendedor
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = CStr(MdBuscador.Campo_numero_tablas)
                Label29.Text = CStr(MdBuscador.Campo_descripcion_tablas)
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not cmdGrabar.Enabled = True Then
        Else

            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, CStr(EmpCodigo))
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, CStr(EmpCodigo))
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, CStr(EmpCodigo))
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
            TextBox8.Text = "1"
            Estado = 1
        Else
            TextBox8.Text = "0"
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If Not RadioButton3.Checked = True Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub
End Class
End Namespace
