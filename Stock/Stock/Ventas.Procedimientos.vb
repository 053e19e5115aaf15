Namespace Stock
''' <summary>
''' What the sales screen (Ventas) calls and its own files do not hold. Its line, customer and header
''' clearing, its detail table, its buttons' two states, today's date, its opening and the decimals of
''' the price entry are written here; the rest stands in its copies and is taken from them: the
''' instalments (credit) panel, the vendor, branch, carrier and driver boxes, the date and rate boxes
''' and the count of product families from VentasConsignacion (the same screen for consignment
''' sales), the order, draft and account statement buttons from VentasCobro, the currency's decimals
''' from VentasCuotas.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The screen opens browsing the saved sales, with the buttons as the menu's permissions left
    ''' them; Nuevo starts a sale.
    ''' </summary>
    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The branch's description that the code writes in Label31 is the designer's lblDescripSuc.
        Label31 = lblDescripSuc
        Principal.AsignarEventos(Me)
        Configuraciones()
        MakeTable()
        MakeTableFpago()
        limpiar()
        limpiarDetalle()
        txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        MoverLinea(TextBox9, False)
        Panel1.Visible = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        CargarDatos = True
    End Sub

    ''' <summary>The sale's lines: what MakeDataSet writes and SentVentas.Ventas.insertar reads.</summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        detVentas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "precioventabruto", "precioventaneto", "precioventalista", "Exenta", "Gravada",
                                       "Iva", "PorIva", "PorDesc", "Descuento", "UltimoCosto", "Costopromedio", "Porcencomi"}
            detVentas.Columns.Add(columna, GetType(String))
        Next
        detVentas.Columns.Add("Eliminado", GetType(Short))
        detVentas.Columns.Add("CodProducto", GetType(Long))
        detVentas.Columns.Add("CodMoneda", GetType(Long))
    End Sub

    ''' <summary>The line being entered: the product, its amounts and the costs, VAT and discount it brought.</summary>
    Private Sub limpiarDetalle()
        TextBox9.Text = "" : TextBox9.Tag = 0
        TextBox10.Text = "" : TextBox10.Tag = 0
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda18, TxtMoneda19, TxtMoneda20, TxtMoneda21, TxtMoneda27}
            caja.DataBindings.Clear()
            caja.Text = ""
        Next
        TxtMoneda19.Text = "0" ' no product's VAT rate yet, which the price box's Validated compares with 0
        TxtMoneda4.ReadOnly = (ModificaPrecio = 0)
        EstadoDetalle = 0
        Linea = 0
    End Sub

    ''' <summary>The header, the totals and the lines of the sale on screen.</summary>
    Private Sub limpiar()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox17, TextBox18, TextBox19, TextBox20,
                                     TextBox21, TextBox22, TextBox23, TextBox24, TextBox29, Label19, Label20, Label21, Label29, Label31, Label34, Label37,
                                     TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda14,
                                     TxtMoneda17, TxtMoneda25, TxtMoneda26, TxtMoneda35}
            caja.DataBindings.Clear()
            caja.Text = ""
        Next
        For Each caja As TextBox In {TextBox2, TextBox3, TextBox6, TextBox7, TextBox17, TextBox18, TextBox19}
            caja.Tag = 0
        Next
        TextBox11.Text = 0
        TextBox13.Text = 0
        If detVentas IsNot Nothing Then detVentas.Rows.Clear()
        If detcobranza IsNot Nothing Then detcobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
    End Sub

    ''' <summary>Browsing: the buttons that move, search, start, change, void and print; saving and cancelling off.</summary>
    Private Sub HabilitarBotones()
        Botones(True)
    End Sub

    ''' <summary>Entering a sale: only saving and cancelling.</summary>
    Private Sub DeshabilitarBotones()
        Botones(False)
    End Sub

    Private Sub Botones(ByVal navegar As Boolean)
        For Each boton As Control In {cmdNuevo, cmdModificar, cmdEliminar, cmdAnular, cmdBuscar, cmdImprimir, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    ''' <summary>Today as dd/MM/yyyy.</summary>
    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    ''' <summary>The decimals a price is entered with: those of the sale's currency.</summary>
    Private Function EntradaGUI(ByVal decimales As Integer) As Integer
        Return decimales
    End Function

    ' ---- from VentasConsignacion.TotalesYFormaPago.vb ----
    Private Function MakeDataSetCobranza()


        ' Converting text to numbers throws on empty or non-numeric input, before the table is
        ' touched.
        Dim VCUOTA As Long = TxtMoneda16.Text
        Dim VIMPORTE As Decimal = TxtMoneda13.Text

        ' The table can belong to only one DataSet, and adding it twice throws, so it is added
        ' once.
        If CBool(myDataSet2.Tables.Contains("detcobranza") = False) Then
            myDataSet2.Tables.Add(detcobranza)
        End If
        TxtMoneda13.TextoText(TxtMoneda13.Text)
        ' EstadoDetalle2 2 comes from cargardetalle2 and overwrites row Linea_2, which is 1-based.
        ' The state is then reset so the next save appends.
        If EstadoDetalle2 = 2 Then
            detcobranza.Rows(Linea_2 - 1)("Cuota") = TxtMoneda16.Text
            detcobranza.Rows(Linea_2 - 1)("Importe") = TxtMoneda13.Text
            detcobranza.Rows(Linea_2 - 1)("Vencimiento") = TextBox25.Text

            Linea_2 = 0
            EstadoDetalle2 = 0

        Else
            ' Lin is 1-based and equals the row position only while rows are only appended.
            Dim nLin As Integer = detcobranza.Rows.Count + 1
            Dim myNewRow2 As DataRow

            myNewRow2 = detcobranza.NewRow()
            myNewRow2("Lin") = nLin
            detcobranza.Rows.Add(myNewRow2)
            detcobranza.Rows(nLin - 1)("Cuota") = TxtMoneda16.Text
            detcobranza.Rows(nLin - 1)("Importe") = TxtMoneda13.Text
            detcobranza.Rows(nLin - 1)("Vencimiento") = TextBox25.Text

        End If
    End Function

    Private Function MakeDataStyleCobranza()

        Dim TableStyle As New DataGridTableStyle()
        ' choose the cursor corresponding to the table
        TableStyle.MappingName = "detcobranza"
        ' set its alternate color
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        '========================AQUI SOLO SE AGREGAN LAS COLUMNAS QUE DESEAMOS MOSTRAR
        '===============================================================================

        Dim ColumnStyle1 As New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Lin"
        ColumnStyle1.HeaderText = "Lin"
        ColumnStyle1.Width = 20
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ColumnStyle1 = New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Cuota"
        ColumnStyle1.HeaderText = "Cuota"
        ColumnStyle1.Width = 40
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ColumnStyle1 = New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Importe"
        ColumnStyle1.HeaderText = "Importe"
        ColumnStyle1.Width = 105
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ColumnStyle1 = New DataGridTextBoxColumn()
        ColumnStyle1.MappingName = "Vencimiento"
        ColumnStyle1.HeaderText = "Vencimiento"
        ColumnStyle1.Width = 95
        TableStyle.GridColumnStyles.Add(ColumnStyle1)

        ' color of back graund de la linea seleccionada
        ' misma lina despues de salir y regresar
        TableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        DgCuotas.ReadOnly = True
        ' Cleared first, since a second style with the same MappingName throws.
        DgCuotas.TableStyles.Clear()
        DgCuotas.TableStyles.Add(TableStyle)


    End Function

    Private Function agregarcuotas()
        limpiardetallepago()
        TxtMoneda16.Focus()
    End Function

    Private Function agregarNuevaCuota()
        ' Amount and due date are required. The instalment number is checked only by the
        ' conversion in MakeDataSetCobranza.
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


        ' The order is row first, then style, then binding, then totals, so the totals see the new
        ' row.
        MakeDataSetCobranza()
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detcobranza")
        MakeTotalesCobranza()
    End Function

    ' ---- from VentasConsignacion.Cuotas.vb ----
     Private Function GeneraCuotas()

        ' The dataset and table are rebuilt on every call, so regenerating replaces any
        ' instalments entered before instead of appending to them.
        myDataSet2 = New DataSet()
        MakeTableFpago()
        limpiardetallepago()



        Dim i As Integer
        Dim nrocuotas As Integer = System.Convert.ToInt32(Me.NumericUpDown1.Value)
        Dim primervencimiento As Date = Me.TextBox22.Text

        Dim importe As Decimal
        ' Zero instalments means a single payment of the whole total, with no division. The loop
        ' below then runs once, for i = 0.
        If nrocuotas = 0 Then
            importe = Me.TxtMoneda12.Text
        Else
            importe = System.Math.Round(Me.TxtMoneda12.Text / nrocuotas, candecimales)
        End If


        Dim acumulado As Decimal


        ' In the zero case the single row carries cuota number 0 while cuentacuota is set to 1.
        ' RadioButton2_Click maps cuentacuota 1 back to a spinner value of 0.
        If nrocuotas = 0 Then
            For i = 0 To nrocuotas
                Me.TxtMoneda16.Text = i
                Me.TxtMoneda13.Text = importe
                Me.TextBox25.Text = primervencimiento
                ' Each due date is the previous one plus frecuencia days. With a first due date of
                ' 1 January and frecuencia 30, the second falls on 31 January and the third on 2
                ' March in a non-leap year.
                primervencimiento = primervencimiento.AddDays(System.Convert.ToDouble(frecuencia))
                acumulado = acumulado + importe
                MakeDataSetCobranza()
                limpiardetallepago()

            Next
            cuentacuota = 1
        Else
            For i = 1 To nrocuotas
                Me.TxtMoneda16.Text = i
                Me.TxtMoneda13.Text = importe
                Me.TextBox25.Text = primervencimiento
                primervencimiento = primervencimiento.AddDays(System.Convert.ToDouble(frecuencia))
                acumulado = acumulado + importe
                MakeDataSetCobranza()
                limpiardetallepago()

            Next
            cuentacuota = nrocuotas
        End If

        If acumulado > 0 Then
            Dim totalfactura As Decimal
            totalfactura = Me.TxtMoneda12.Text
            If acumulado <> totalfactura Then
                If acumulado > totalfactura Then
                    ' Rounding each instalment to candecimales can leave the sum off by a few
                    ' units of the last decimal. An excess is taken off the last instalment and a
                    ' shortfall is added to the first, so the rows always add up to the invoice
                    ' total. With 2 decimals, 100 / 3 gives 33.33 three times (99.99), so the
                    ' first becomes 33.34. 200 / 3 gives 66.67 three times (200.01), so the last
                    ' becomes 66.66.
                    Me.TxtMoneda13.Text = detcobranza.Rows(nrocuotas - 1).Item("Importe") - (acumulado - totalfactura)
                    Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                    detcobranza.Rows(nrocuotas - 1).Item("Importe") = Me.TxtMoneda13.Text
                Else
                    Me.TxtMoneda13.Text = detcobranza.Rows(0).Item("Importe") + (totalfactura - acumulado)
                    Me.TxtMoneda13.TextoText(Me.TxtMoneda13.Text)
                    detcobranza.Rows(0).Item("Importe") = Me.TxtMoneda13.Text
                End If
                acumulado = 0
                ' Re-add the stored rows after the adjustment so TxtMoneda14 shows the corrected
                ' sum and not the pre-adjustment one.
                For i = 1 To nrocuotas
                    acumulado = acumulado + detcobranza.Rows(i - 1).Item("Importe")
                Next
            End If
        End If

        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.Tables("detcobranza")

        Me.TxtMoneda14.Text = acumulado
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)

    End Function

    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.textfocus2.Text = "linea"
            Me.textfocus2.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.btAceptar.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.keypress
        Dim ch As Short = Asc(e.KeyChar)
        Dim textoValidoKey As Object
        ' Only digits, Enter (13) and backspace (8) are accepted. Any other key is set to 0 and
        ' swallowed.
        textoValidoKey = "0123456789" & vbCr & Chr(8)
        If InStr(textoValidoKey, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                Me.TextBox22.Focus()
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
        ' Validated runs on every keystroke, including rejected ones.
        NumericUpDown1_Validated(sender, e)
      
    End Sub

    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try

            Dim my_grid As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = my_grid.HitTest(e.X, e.Y)
            ' Linea_2 is read from the first grid column and used in CargarLinea2 as a 1-based row
            ' index. The cuota numbers must therefore match the row positions. A click outside any
            ' row gives a negative row, and the empty Catch swallows the resulting error.
            Linea_2 = CInt(DgCuotas.Item(ht.Row, 0))
            DgCuotas.Select(ht.Row)


            Call CargarLinea2()
        Catch
        Finally

        End Try



    End Sub

    Private Sub CargarLinea2()
        Me.TxtMoneda16.Text = detcobranza.Rows(Linea_2 - 1).Item("Cuota")
        Me.TxtMoneda13.Text = detcobranza.Rows(Linea_2 - 1).Item("Importe")
        Me.TextBox25.Text = detcobranza.Rows(Linea_2 - 1).Item("Vencimiento")

        Me.TxtMoneda13.Focus()
        ' btCancelar resets EstadoDetalle2 to 0.
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TxtMoneda13.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves through the instalment editor in the order cuota, importe, vencimiento, then
    ''' textfocus2.
    ''' </summary>
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TextBox25.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        CargarFormaPago = 3
        Dim contador As Integer
        contador = detcobranza.Rows.Count
        ' An empty plan and a sum mismatch are checked independently, so both messages can appear.
        If detcobranza.Rows.Count = 0 Then
            Call Mensaje("El comprobante número " & Me.TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If

        Dim importe As Decimal
        Dim total As Decimal
        importe = Me.TxtMoneda14.Text
        total = Me.TxtMoneda12.Text
        If importe <> total Then
            Call Mensaje("la suma de los importes no coinciden con el total de la factura")
            CargarFormaPago = 2
            NumericUpDown1.Focus()

        End If
        ' The panel closes only if neither check above set CargarFormaPago to 2.
        If CargarFormaPago = 3 Then
            Panel1.Visible = False
            HabilitarPaneles()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        CargarFormaPago = 3
        Panel1.Visible = False
        HabilitarPaneles()

        ' The plan is reset only for a new document. When modifying, the loaded instalments are
        ' kept.
        If cmdGrabar.Text = "&Grabar" Then
            MakeTableFpago()

            MakeDataStyleCobranza()

            myDataSet2 = New DataSet("detcobranza")
            DgCuotas.DataSource = myDataSet2.Tables("detcobranza")
        End If
        EstadoDetalle2 = 0
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then
            If ControlLimite = 1 Then
                Dim saldocliente As Decimal
                saldocliente = 0
                Dim CotizacionFactura As Decimal
                Dim ImporteFactura As Decimal
                CotizacionFactura = Me.TxtMoneda1.Text
                ImporteFactura = Me.TxtMoneda12.Text
                ' The invoice amount is converted at the rate in TxtMoneda1 before it is added to
                ' the existing balance. With a balance of 5000, an invoice of 100 and a rate of
                ' 40, the new balance is 9000. Going over LimiteCredito only warns and sets Estado
                ' to 9, and the payment panel still opens.
                saldocliente = totalsaldo + (ImporteFactura * CotizacionFactura)
                If saldocliente > LimiteCredito Then
                    Call Mensaje("Este cliente supera su límite de crédito definido")
                    Estado = 9
                End If
            End If
            DehabilitarPaneles()
            Panel1.Visible = True
            ' If instalments already exist, the panel shows them and their total instead of
            ' generating a new first due date.
            If cuentacuota > 0 Then
               
                MakeTotalesCobranza()
                If cuentacuota = 1 Then
                    Me.NumericUpDown1.Value = 0
                Else
                    Me.NumericUpDown1.Value = cuentacuota
                End If
                Me.TextBox22.Text = fechaPV

                Me.btAceptar.Focus()
            Else
                PrimerVencimiento()
                NumericUpDown1.Focus()
                NumericUpDown1.Select(0, 3)


            End If
        Else

            ' Unchecking credit discards the instalment plan only while a new document is being
            ' entered.
            If cmdGrabar.Text = "&Grabar" Then
                MakeTableFpago()
                MakeTotalesCobranza()

                myDataSet2 = New DataSet("detCobranza")
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                limpiaFormaPago()
                Panel1.Visible = False
            End If

        End If


    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox2.Focus()
            Case e.KeyCode.Down
                Me.TextBox3.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox2.Focus()
            Case e.KeyCode.Down
                Me.TextBox4.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox3.Focus()
            Case e.KeyCode.Down
                Me.TextBox5.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
       
        If cmdGrabar.Enabled = True Then

            If TextBox5.Text = "" Then
                Call Mensaje("La fecha del comprobante no puede quedar en blanco")
                Me.TextBox5.Focus()

            End If
            If IsDate(TextBox5.Text) Then
                ' Writing the parsed date back normalises the text to the current culture's date
                ' format.
                Me.TextBox5.Text = CDate(TextBox5.Text)
            Else
                Call Mensaje("La fecha introducida no es válida")

            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox5.Focus()
            Case e.KeyCode.Down
                Me.TxtMoneda1.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmoneda1.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TextBox6.Focus()
            Case e.KeyCode.Down
                Me.txtmoneda2.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmoneda2.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TxtMoneda1.Focus()
            Case e.KeyCode.Down
                Me.TextBox7.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda1.Text = Me.rbCotizacion1Compra.Tag
            Me.txtmoneda1.TextoText(Me.txtmoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda1.Text = Me.rbCotizacion1Venta.Tag
            Me.txtmoneda1.TextoText(Me.txtmoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda2.Text = Me.rbCotizacion2Compra.Tag
            Me.txtmoneda2.TextoText(Me.txtmoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            Me.txtmoneda2.Text = Me.rbCotizacion2Venta.Tag
            Me.txtmoneda2.TextoText(Me.txtmoneda2.Text)
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
       
            ' The mode is read from the caption of cmdGrabar, so renaming "&Grabar" or
            ' "&GrabarMod." changes which path runs.
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then

                ' A blank date also fails IsDate below, so both messages are shown.
                If TextBox22.Text = "" Then
                    Call Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
                    Me.TextBox22.Focus()

                End If
                If IsDate(TextBox22.Text) Then
                    Me.TextBox22.Text = CDate(TextBox22.Text)

                    ' A date earlier than the document date stops here; GeneraCuotas still runs after
                    ' an undefined instalment count.
                    If CDate(Me.TextBox22.Text) < CDate(Me.TextBox5.Text) Then
                        Call Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                        Me.TextBox22.Focus()
                        Exit Sub
                    End If
                    If Me.NumericUpDown1.Value < 0 Then
                        Call Mensaje("No ha definido la cantidad de cuotas")
                        Me.NumericUpDown1.Focus()
                    End If
                    GeneraCuotas()
                Else
                    Call Mensaje("La fecha introducida no es válida")

                End If
            End If
        
    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza2, but it also warns and moves focus back to the instalment
    ''' count when the sum differs from the invoice total.
    ''' </summary>
    Private Sub MakeTotalesCobranza()

        Dim acumulado As Decimal
        Dim i As Integer
        For i = 1 To detcobranza.Rows.Count
            acumulado = acumulado + detcobranza.Rows(i - 1).Item("Importe")
        Next
        Me.TxtMoneda14.Text = acumulado
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
        Dim importe As Decimal
        Dim total As Decimal
        importe = Me.TxtMoneda14.Text
        total = Me.TxtMoneda12.Text
        If importe <> total Then
            Call Mensaje("la suma de los importes no coinciden con el total de la factura")
            Me.NumericUpDown1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Recalculates the displayed total without checking it against the invoice.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()

        Dim acumulado As Decimal
        Dim i As Integer
        For i = 1 To detcobranza.Rows.Count
            acumulado = acumulado + detcobranza.Rows(i - 1).Item("Importe")
        Next
        Me.TxtMoneda14.Text = acumulado
        Me.TxtMoneda14.TextoText(Me.TxtMoneda14.Text)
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

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        ' The instalment group is enabled only for a positive total. An empty text leaves its
        ' state unchanged.
        If Me.TxtMoneda12.Text.Length <> 0 Then
            If Val(Me.TxtMoneda12.Text) > 0 Then
                GroupBox4.Enabled = True
            Else
                GroupBox4.Enabled = False
            End If
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.keypress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.TextBox18.Focus()
        End If
        ' Typing '*' (42) opens the salesperson lookup and rebinds TextBox7 to the record chosen
        ' through Campo_clave_tablas. The key itself is not inserted.
        If ch = 42 Then
            Dim ds As DataSet = New DataSet
            Call buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            Me.TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Val(Campo_clave_tablas), EmpCodigo)
            Me.TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Me.TextBox7.Text = Me.TextBox7.Text.Trim
            e.Handled = True
        End If

        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case e.KeyCode.Up
                Me.TxtMoneda17.Focus()
            Case e.KeyCode.Down
                Me.TextBox18.Focus()
            Case e.KeyCode.Enter
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                Me.TextBox7.Text = Me.TextBox7.Text.ToUpper
                Me.Label29.Text = ""
                Me.TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                ' A Tag of 0 means the code was not found in VENDEDOR for this company.
                If Me.TextBox7.Tag = 0 Then
                    Call Mensaje("Codigo no existe...Verifique!!!")
                    Me.TextBox7.Focus()
                Else
                    Me.Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Me.TextBox7.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress

        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Me.cmdGrabar.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1/0. The echo stops because assigning Checked
    ''' its current value raises no CheckedChanged.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            ' This overwrites Estado, including the 9 set by the credit-limit check.
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    ' ---- from VentasConsignacion.ImpresionYBusquedas.vb ----
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim Texto As Object

        ' Only these characters are accepted. Backspace, Enter, space and "*" are added to the
        ' letters and digits.
        Texto = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & Chr(42)

        If InStr(Texto, Chr(key)) = 0 Then key = 0
        ' Enter moves on to the customer field.
        If key = 13 Then TextBox2.Focus()
        ' "*" is swallowed and opens the branch search. It then fills both the branch number and
        ' the branch name.
        If key = 42 Then key = 0 : buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL") : TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo) : Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)

        ' Any rejected character reaches here as 0 and is discarded.
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda17.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated

        If cmdGrabar.Enabled Then
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            Label31.Text = ""


            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)


            ' 0 from the lookup means no branch has that number.
            If TextBox17.Tag = 0 Then
                'codigo no existe
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()

            Else
                'aqui mostramos la descripcion del item seleccionado
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, EmpCodigo)


            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs the skip rule on every key release and click, not only when focus leaves.
    ''' </summary>
    Private Sub NumericUpDown1_KeyUp(sender As Object, e As KeyEventArgs) Handles NumericUpDown1.KeyUp
        NumericUpDown1_Validated(sender, e)
    End Sub

    Private Sub NumericUpDown1_MouseDown(sender As Object, e As MouseEventArgs) Handles NumericUpDown1.MouseDown
        NumericUpDown1_Validated(sender, e)
    End Sub

    ''' <summary>
    ''' Value 1 is skipped. Stepping up from 0 lands on 2, and stepping down from 2 lands on 0.
    ''' NumeroAnterior keeps the last accepted value so the direction can be told.
    ''' </summary>
    Private Sub NumericUpDown1_Validated(sender As Object, e As EventArgs) Handles NumericUpDown1.Validated
        If NumericUpDown1.Value = 1 Then
            If NumeroAnterior = 0 Then
                NumericUpDown1.Value = 2
            Else
                NumericUpDown1.Value = 0
            End If
        End If

        NumeroAnterior = Convert.ToInt32(NumericUpDown1.Value)
    End Sub

    ' ---- from VentasConsignacion.CantidadMadre.vb ----
    Public Sub verificarCantidadMadre()
        con = 0
        ban = 0
        numtalle = ""
        ' The parent code comes from the product's CODIGOORIGINAL, suffixed with NUMTALLE unless
        ' that is "0". For example, "A12345" with NUMTALLE "3" gives "A12345-3". A barcode without
        ' CODIGOORIGINAL is used as typed.
        madre = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        If madre <> "" Then
            numtalle = sentFuncion.Descripcion_Tabla("NUMTALLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If numtalle <> "0" Then
                madre = madre & "-" & numtalle
            End If
        Else
            madre = TextBox9.Text
        End If
        If detVentas.Rows.Count = 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim col As New DataColumn("Codigo", GetType(System.String))
            detVentas2.Columns.Add(col)
        End If
        ' When detVentas has rows, detVentas2 must already exist from RecargarCantidadMadre or an
        ' earlier call. Only the empty case builds a new table.
        If detVentas.Rows.Count > 0 Then
            For m = 1 To detVentas2.Rows.Count
                madretabla = detVentas2.Rows(m - 1).Item("Codigo")
                If madretabla = madre Then
                    ban = 1
                    Exit For
                End If
            Next
            If ban = 0 Then
                ' The check runs before adding, so with cantidadLineas = 10 a new code is still
                ' added while 10 are listed, and the table can reach 11 codes. A code already
                ' listed is never added twice.
                If detVentas2.Rows.Count <= cantidadLineas Then


                    Dim pos As Integer = detVentas2.Rows.Count + 1
                    Dim row As DataRow

                    row = detVentas2.NewRow
                    detVentas2.Rows.Add(row)
                    detVentas2.Rows(pos - 1).Item("Codigo") = madre

                End If
            End If
        Else

            Dim pos As Integer = detVentas2.Rows.Count + 1
            Dim row As DataRow
            row = detVentas2.NewRow
            detVentas2.Rows.Add(row)
            detVentas2.Rows(pos - 1).Item("Codigo") = madre

        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox18.Text = TextBox18.Text.ToUpper()
                Label34.Text = ""
                TextBox18.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo)
                ' Tag holds the result of Validar_Tabla, and 0 means the supplier number was not
                ' found.
                If TextBox18.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label34.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox18.Text, Principal.EmpCodigo)
                    ' E-mail and web are filled only from the supplier in TextBox19, so they stay
                    ' empty until that box is validated again.
                    TextBox20.Text = ""
                    TextBox21.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim xConKey As Short
        xConKey = Asc(e.KeyChar)
        ' Enter here jumps straight to the product barcode, past the e-mail and web boxes.
        If xConKey = 13 Then
            TextBox9.Focus()
        End If
        If xConKey = 42 Then
            Dim Dts_Ventas As New DataSet
            buscar_tabla("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR")
            TextBox19.DataBindings.Clear()
            Dts_Ventas.Dispose()
            Dts_Ventas.Clear()
            Dts_Ventas = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", Dts_Ventas, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
        End If
        If xConKey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox19.Text = TextBox19.Text.ToUpper()
                Label37.Text = ""
                TextBox19.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                If TextBox19.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label37.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                    ' Also fills the e-mail and web boxes from this supplier's row.
                    TextBox20.Text = sentFuncion.Descripcion_Tabla("RTRIM(EMAIL)", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                    TextBox21.Text = sentFuncion.Descripcion_Tabla("RTRIM(WEB)", "PROVEEDOR", "NUMPROVEEDOR", TextBox19.Text, Principal.EmpCodigo)
                End If
            End If
        End If
    End Sub

    ' ---- from VentasCobro.DescuentosYConsultas.vb ----
    Private Sub cmdPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
        ' Same saved-first rule as the other print buttons: TextBox1 must hold the saved voucher.
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            ImprimirPedido()
        End If
    End Sub

    ''' <summary>
    ''' Asks before printing. The voucher type PED must exist, and the printer is taken from this
    ''' machine's DETPC entry.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim formSelec As New frmMensaje
        formSelec.lblMensaje.Text = "Desea imprimir el Pedido"
        formSelec.ShowDialog()
        If formSelec.DialogResult = Windows.Forms.DialogResult.Yes Then

            Dim codCompRemito As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", Principal.EmpCodigo)
            If codCompRemito = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else

                Try


                    dr = sentdetpc.Ultimo(codCompRemito, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        ' If several rows match, the printer from the last row read is used.
                        While dr.Read()
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try


            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")

            Else
                ImpPedido(nomImpresora)
            End If

        End If
        formSelec.Dispose()
    End Sub

    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso")
            Exit Sub

        Else
            Mensaje("Imprimiendo comprobante")
            reporte = New impPedido
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy; page numbers 0 and 0 print every page.
            reporte.PrintToPrinter(1, False, 0, 0)

        End If
    End Sub

    Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
        'Siempre hay que grabar antes, ya que en los procesos de impresion de tickets se guarda su numerocomprobante para que no pueda 
        'imprimirse de nuevo
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            imprimirBorrador()
        End If
    End Sub

    ''' <summary>
    ''' Opens a maximized, non-modal viewer instead of printing. TextBox1 is passed as the key of
    ''' the report data.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim extracto As New RangoExtractoCuentaParaClientes
        ' Both ends of the range get the same client, so the extract covers only that client.
        extracto.TextBox1.Text = TextBox2.Text
        extracto.TextBox2.Text = TextBox2.Text
        ' Setting Text does not raise Validated, so the handlers are called directly before the
        ' dialog opens.
        extracto.TextBox1_Validated(extracto, Nothing)
        extracto.TextBoX2_Validated(extracto, Nothing)
        extracto.ShowDialog()
        extracto.Dispose()
    End Sub

    ' ---- from VentasCuotas.MonedasYTotales.vb ----
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        ' conjunto de datos Moneda
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = canDecimales

        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        ' These four fields always keep 2 decimals whatever the currency.
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = True Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

End Class
End Namespace
