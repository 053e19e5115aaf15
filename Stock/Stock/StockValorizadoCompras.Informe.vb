' Builds a stock valuation report limited by purchase dates, with filtering by product attribute
' ranges, branch and ledger account. Validated handlers look up the codes typed into the range
' boxes, fill description labels and keep codes in control Tags. Validaciones checks each
' desde/hasta pair, and ArmarCondicion turns the filled boxes into SQL fragments stored in the
' shared fields condicion and condicionSucursal. infStockValorizado passes those fragments, the
' labels' texts and the option controls to the report data method, then shows the result in a
' maximized viewer. It reads the two fields as they stand, so the report reflects whatever the
' last ArmarCondicion call stored.
Namespace Stock
Partial Public Class StockValorizadoCompras
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Looks up the brand "hasta" code and writes its description into Label44, which the report
    ''' later prints. Whatever text descripcion_rango returns is handed to Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Principal.Mensaje(Principal.funcion.descripcion_rango(TextBox18, Label44, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))


    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Validates the currency code against MONEDA and writes its description to Label21. An empty
    ''' box falls back to the default currency. Otherwise the decimals are set before the quotation,
    ''' in that order. The report later reads TextBox19.Tag and canDecimales.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdMostrar, _
        TextBox19, _
        Label21, _
        "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub

    ''' <summary>
    ''' Normalizes the "desde" ledger account, checks it against PLANCUENTAS, and keeps its internal
    ''' code in TxtConta1.Tag and its name in Label26. A Cuenta of "0" or Nothing counts as no
    ''' account, so Tag becomes 0 and the label is cleared.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' Lengths 2 to 12 each drop exactly one character, at position 1, 3, 5, 7 or 9, before the
        ' lookup. For example, "1234567" (length 7) becomes "1234" + "67" = "123467". Any other
        ' length is looked up unchanged.
        If TxtConta1.Cuenta <> "0" And TxtConta1.Cuenta <> Nothing Then
            Dim cuenta As String = TxtConta1.Cuenta
            If TxtConta1.Cuenta.Length = 11 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 8) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 2)
            End If
            If TxtConta1.Cuenta.Length = 12 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 8) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 3)
            End If
            If TxtConta1.Cuenta.Length = 10 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 8) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 1)
            End If
            If TxtConta1.Cuenta.Length = 9 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 6) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 2)
            End If
            If TxtConta1.Cuenta.Length = 8 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 6) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 1)
            End If
            If TxtConta1.Cuenta.Length = 7 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 4) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 2)
            End If
            If TxtConta1.Cuenta.Length = 6 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 4) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 1)
            End If
            If TxtConta1.Cuenta.Length = 5 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 2) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 2)
            End If
            If TxtConta1.Cuenta.Length = 4 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta1.Cuenta, 2) + Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 1)
            End If
            If TxtConta1.Cuenta.Length = 3 Then
                cuenta = Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 2)
            End If
            If TxtConta1.Cuenta.Length = 2 Then
                cuenta = Microsoft.VisualBasic.Right(TxtConta1.Cuenta, 1)
            End If
            ' The extra text is appended to the company filter, so only accounts with asentable =
            ' 1 can match. A result of 0 is treated as not found.
            Dim cod As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", cuenta, EmpCodigo & "  and asentable = 1")
            If cod <> 0 Then
                TxtConta1.Tag = cod
                Label26.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", cod.ToString, EmpCodigo)
            Else
                ' On failure the account is reset to "0" and the text is emptied. ArmarCondicion
                ' then treats this end of the range as open.
                Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
                Label26.Text = ""
            End If
        Else
            TxtConta1.Tag = 0
            Label26.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same normalization and lookup as TxtConta1_Validated, for the "hasta" account, filling
    ''' TxtConta2.Tag and Label28. For example, a length 9 Cuenta "123456789" becomes "123456" +
    ''' "89" = "12345689".
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "0" And TxtConta2.Cuenta <> Nothing Then
            Dim cuenta As String = TxtConta2.Cuenta
            If TxtConta2.Cuenta.Length = 11 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 8) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 2)
            End If
            If TxtConta2.Cuenta.Length = 12 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 8) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 3)
            End If
            If TxtConta2.Cuenta.Length = 10 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 8) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 1)
            End If
            If TxtConta2.Cuenta.Length = 9 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 6) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 2)
            End If
            If TxtConta2.Cuenta.Length = 8 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 6) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 1)
            End If
            If TxtConta2.Cuenta.Length = 7 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 4) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 2)
            End If
            If TxtConta2.Cuenta.Length = 6 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 4) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 1)
            End If
            If TxtConta2.Cuenta.Length = 5 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 2) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 2)
            End If
            If TxtConta2.Cuenta.Length = 4 Then
                cuenta = Microsoft.VisualBasic.Left(TxtConta2.Cuenta, 2) + Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 1)
            End If
            If TxtConta2.Cuenta.Length = 3 Then
                cuenta = Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 2)
            End If
            If TxtConta2.Cuenta.Length = 2 Then
                cuenta = Microsoft.VisualBasic.Right(TxtConta2.Cuenta, 1)
            End If
            Dim cod As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", cuenta, EmpCodigo & "  and asentable = 1")
            If cod <> 0 Then
                TxtConta2.Tag = cod
                Label28.Text = Principal.funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", cod.ToString, EmpCodigo)
            Else
                Principal.Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
                Label28.Text = ""
            End If
        Else
            TxtConta2.Tag = 0
            Label28.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first pair whose hasta sorts below its desde, after showing the message
    ''' and focusing one box of that pair. A pair is checked only when both boxes hold text, so a
    ''' half-open range always passes. The comparisons use the boxes' text as strings, not numeric
    ''' values.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            If TextBox14.Text < TextBox13.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox14.Focus()
                Return False
            End If
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            If TextBox16.Text < TextBox15.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox16.Focus()
                Return False
            End If
        End If
        If TextBox17.Text.Length <> 0 And TextBox18.Text.Length <> 0 Then
            If TextBox18.Text < TextBox17.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox18.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            If TextBox12.Text < TextBox11.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If

        ' The account pair is gated on the visible text but compares the normalized Cuenta values.
        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            If TxtConta2.Cuenta < TxtConta1.Cuenta Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TxtConta2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal. For example,
    ''' "O'NEIL" becomes "O''NEIL".
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both fragments from scratch on each call. Each filled bound adds one "AND ..."
    ''' clause, so empty boxes add nothing and the fragments can be joined onto an existing WHERE.
    ''' Both bounds filled gives a closed range, and one filled bound gives a one-sided comparison.
    ''' </summary>
    Private Sub ArmarCondicion()
        ' Product, family, line, rubro, category, subcategory, brand, unit and account filters go
        ' to condicion. Branch filters are kept apart in condicionSucursal, which is passed to the
        ' report method separately.
        condicion = ""
        condicionSucursal = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SqlTexto(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & SqlTexto(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SqlTexto(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SqlTexto(TextBox2.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text) & "' AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text) & "' AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text) & "' "
        End If

        ' These three pairs are trimmed before both the emptiness test and the literal, so a box
        ' holding only spaces is treated as empty.
        If TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND CP.NUMCATEGORIA >= '" + SqlTexto(TextBox13.Text.Trim) + "' AND CP.NUMCATEGORIA <= '" + SqlTexto(TextBox14.Text.Trim) + "' "
        End If
        If TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length = 0 Then
            condicion = condicion + "AND CP.NUMCATEGORIA >= '" + SqlTexto(TextBox13.Text.Trim) + "' "
        End If
        If TextBox13.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND CP.NUMCATEGORIA <= '" + SqlTexto(TextBox14.Text.Trim) + "' "
        End If

        If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND SC.NUMSUBCATEGORIA >= '" + SqlTexto(TextBox15.Text.Trim) + "' AND SC.NUMSUBCATEGORIA <= '" + SqlTexto(TextBox16.Text.Trim) + "' "
        End If
        If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
            condicion = condicion + "AND SC.NUMSUBCATEGORIA >= '" + SqlTexto(TextBox15.Text.Trim) + "' "
        End If
        If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND SC.NUMSUBCATEGORIA <= '" + SqlTexto(TextBox16.Text.Trim) + "' "
        End If

        If TextBox17.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND MC.NUMMARCA >= '" + SqlTexto(TextBox17.Text.Trim) + "' AND MC.NUMMARCA  <= '" + SqlTexto(TextBox18.Text.Trim) + "' "
        End If
        If TextBox17.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length = 0 Then
            condicion = condicion + "AND MC.NUMMARCA  >= '" + SqlTexto(TextBox17.Text.Trim) + "' "
        End If
        If TextBox17.Text.Trim.Length = 0 And TextBox18.Text.Trim.Length <> 0 Then
            condicion = condicion + "AND MC.NUMMARCA  <= '" + SqlTexto(TextBox18.Text.Trim) + "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND UM.NUMMEDIDA >= '" & SqlTexto(TextBox11.Text) & "' AND UM.NUMMEDIDA <= '" & SqlTexto(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND UM.NUMMEDIDA >= '" & SqlTexto(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND UM.NUMMEDIDA <= '" & SqlTexto(TextBox12.Text) & "' "
        End If
        ' Account bounds are compared numerically through Val and written without quotes. An empty
        ' or "0" Cuenta gives Val 0, which leaves that bound open.
        If Val(TxtConta1.Cuenta) <> "0" And Val(TxtConta2.Cuenta) <> "0" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA >= " & TxtConta1.Cuenta & " AND PL.NUMPLANCUENTA <= " & TxtConta2.Cuenta & " "
        End If
        If Val(TxtConta1.Cuenta) <> "0" And Val(TxtConta2.Cuenta) = "0" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA >= " & TxtConta1.Cuenta & ""
        End If
        If Val(TxtConta1.Cuenta) = "0" And Val(TxtConta2.Cuenta) <> "0" Then
            condicion = condicion & "AND PL.NUMPLANCUENTA <= " & TxtConta2.Cuenta & " "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicionSucursal = condicionSucursal & "AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox10.Text) & "' "
        End If
    End Sub

    ''' <summary>
    ''' Gathers the report options and opens the report. A checked FlatCheckBox1 sends monedaCosto
    ''' 1, and otherwise 0.
    ''' </summary>
    Private Sub infStockValorizado()
        Dim monedaCosto As Byte
        If FlatCheckBox1.Checked = True Then
            monedaCosto = 1
        Else
            monedaCosto = 0
        End If
        Dim asc As Byte
        Dim tipoCostoSel As String

        ' RadioButton1 sends asc 0, and otherwise 1. Code ordering uses CODIGOBARRA in the first
        ' case and CODIGOBARRAORDEN in the second. The leading comma lets orden be appended to an
        ' existing ORDER BY list. If the combo holds neither item, orden keeps its previous value.
        If RadioButton1.Checked Then
            asc = 0
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = ", CODIGOBARRA"
                Case "DESCRIPCION"
                    orden = ", DESPRODUCTO"
            End Select
        Else
            asc = 1
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = ", CODIGOBARRAORDEN"
                Case "DESCRIPCION"
                    orden = ", DESPRODUCTO"
            End Select
        End If
        ' Last cost is the default, and average cost is used only when rbCostoPP is checked.
        tipoCostoSel = "ULTIMOCOSTO"
        If rbCostoPP.Checked Then tipoCostoSel = "COSTOPP"


        Ver = New VerInformes
        reporte = New Reportes.infStockValorizadoCuentaContable
        ' Today's date is passed as a short date string. The label texts supply the descriptions
        ' of the chosen ranges, and the two purchase date boxes supply the date range through
        ' FechaCadena.
        reporte.SetDataSource(informe.InfStockValorizadoConOpcionesPorCompra(Date.Now.ToShortDateString, Label18.Text, Label20.Text, Label6.Text, Label8.Text, Label10.Text, Label12.Text, _
                 Label14.Text, Label16.Text, Label2.Text, Label4.Text, Label22.Text.Trim, Label24.Text.Trim, Label26.Text, Label28.Text, Label36.Text, Label37.Text, Label40.Text, Label42.Text, Label43.Text, Label44.Text, Label21.Text, 1, TextBox19.Tag, canDecimales, FlatCheckBox2.Checked, 1, _
                 PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion, condicionSucursal, orden, FlatCheckBox3.Checked, True, monedaCosto, asc, CODPOLLITO, CODPOLLO, txtFechaCompraDesde.FechaCadena, txtFechaCompraHasta.FechaCadena, tipoCostoSel))
        ' Hides the group tree and shows the report maximized. A new viewer and report are created
        ' on each call.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' F9 opens the product search over PRODUCTOS, with extra columns for the original code and the
    ''' entry date formatted with style 103. Every other key is ignored.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The two items are the exact strings the Select Case blocks in infStockValorizado test for.
    ''' Index 0 makes "CODIGO" the default ordering.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Keeps only characters found in StringCadena and swallows every other key by setting Handled.
    ''' Enter reaches the inner test only if StringCadena contains it. In that case focus stays on
    ''' the same box and the key is swallowed too.
    ''' </summary>
    Private Sub txtFechaCompraDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFechaCompraDesde.KeyPress
        Dim nKey As Int16
        nKey = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nKey)) = 0 Then
            nKey = 0
        Else
            If nKey = 13 Then
                txtFechaCompraDesde.Focus()
                nKey = 0
            End If
        End If
        If nKey = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
