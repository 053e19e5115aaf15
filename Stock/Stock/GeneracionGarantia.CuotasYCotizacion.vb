' Works out the totals of a sale from the detail table detVentas and shows them in the TxtMoneda
' boxes. It also builds helper tables for discount percentages and instalments, handles arrow-key
' and Enter focus moves between fields, keeps flag text boxes and their check boxes or radio
' buttons in step, and prints through Crystal Reports. Values are shared through form-level state.
' detVentas feeds MakeTotales and creaTablaDescuento, and TablaIva holds per-rate taxed amounts.
' TextBox11 is the VAT-included flag that MakeTotales reads. TxtMoneda12, the grand total written
' by MakeTotales, is what GeneraCuotas splits into instalments, so MakeTotales must run first.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class GeneracionGarantia
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds up every detVentas row into exempt, taxed, VAT, quantity and discount totals. It also
    ''' adds each line's Gravada to the TablaIva row whose PORCENTAJEIVA equals the line's Poriva,
    ''' then works out VAT per rate from those amounts. The results go to TxtMoneda7 to TxtMoneda12,
    ''' and to the Tags of TxtMoneda7, TxtMoneda8 and TxtMoneda11.
    ''' </summary>
    Private Sub MakeTotales()
        ' descuentogra and descuentoexe are form-level, so they are reset here to keep a second
        ' call from adding onto the first call's sums.
        descuentogra = 0
        descuentoexe = 0
        Dim exenta, gravada, iva, total, importe, coheficiente, cohef, descuento, cantidad, ivatotal As Decimal
        ' TablaIva is reloaded on every call, so the IMPORTE sums below start from freshly loaded
        ' rows rather than from a previous run.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim exen, grava, ivatot As Decimal
        Dim fil, ivfila As Integer
        Dim ImporteIva As Decimal
        Dim canreg, canrowiva As Integer
        Dim dato, ditel As String
        ' The loop counts from 1, so every row access uses fil - 1.
        canreg = detVentas.Rows.Count
        exen = 0
        grava = 0
        ivatot = 0
        exenta = 0
        gravada = 0
        iva = 0
        For fil = 1 To canreg

            exen = CDec(detVentas.Rows(fil - 1).Item("Exenta"))
            exenta += exen
            grava = CDec(detVentas.Rows(fil - 1).Item("Gravada"))
            gravada += grava
            ivatot = CDec(detVentas.Rows(fil - 1).Item("Iva"))
            iva += ivatot

            'sumar por porcentaje
            If detVentas.Rows(fil - 1).Item("Iva") > 0 And detVentas.Rows(fil - 1).Item("Descuentolinea") <> 100 Then
                ' Discount from a line with Iva above 0 goes to the taxed discount, and from a
                ' line with Iva of 0 to the exempt discount. A line with Descuentolinea of 100 is
                ' left out of both.
                descuentogra = descuentogra + detVentas.Rows(fil - 1).Item("Descuento")
            End If
            If detVentas.Rows(fil - 1).Item("Iva") = 0 And detVentas.Rows(fil - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(fil - 1).Item("Descuento")
            End If

            ' The overall discount also skips lines whose Descuentolinea is 100, matching the two
            ' split sums above.
            If detVentas.Rows(fil - 1).Item("descuentolinea") <> 100 Then
                ivatot = CDec((detVentas.Rows(fil - 1).Item("Descuento")))
                descuento += ivatot
            End If
            ivatot = CDec((detVentas.Rows(fil - 1).Item("cantidad")))
            cantidad += ivatot
            'Calculamos el iva
            canrowiva = TablaIva.Rows.Count
            ivfila = 1
            Do While ivfila <= canrowiva
                ' Example: a line with Gravada 1000 and Poriva 10 adds 1000 to the IMPORTE of the
                ' 10 percent row. A Poriva that matches no row adds to none, and every row with
                ' that percentage is increased.
                If detVentas.Rows(fil - 1).Item("Poriva") = TablaIva.Rows(ivfila - 1).Item("PORCENTAJEIVA") Then
                    ivatot = CDec(TablaIva.Rows(ivfila - 1).Item("IMPORTE"))
                    TablaIva.Rows(ivfila - 1).Item("IMPORTE") = ivatot + detVentas.Rows(fil - 1).Item("Gravada")
                End If
                ivfila += 1
            Loop
            ' ivatot is only a scratch variable here, reused for each conversion inside the loop.
            ivatot = 0
        Next



        TxtMoneda7.Text = exenta
        TxtMoneda8.Text = gravada
        TxtMoneda26.Text = cantidad
        Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        'total de iva
        total = 0
        ' The discount is rounded to canDecimales before it is shown and before it is added into
        ' the subtotal and the net taxed amount below.
        descuento = Math.Round(descuento, canDecimales)
        TxtMoneda10.Text = CStr(descuento)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        importe = 0
        ' The subtotal adds the discount back onto the line amounts. Example: exempt 200, taxed
        ' 800 and discount 50 give 1050.
        TxtMoneda9.Text = CStr(exenta + gravada + descuento)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)


        'Iva totales

        total = 0
        canrowiva = TablaIva.Rows.Count
        ivfila = 1
        Do While ivfila <= canrowiva
            ' Rates of 0 add no VAT, so only rows with a positive PORCENTAJEIVA and a positive
            ' IMPORTE are used.
            If TablaIva.Rows(ivfila - 1).Item("PORCENTAJEIVA") > 0 Then
                coheficiente = CDec(TablaIva.Rows(ivfila - 1).Item("COHEFICIENTE"))
                cohef = CDec(TablaIva.Rows(ivfila - 1).Item("PORCENTAJEIVA"))
                ImporteIva = CDec(TablaIva.Rows(ivfila - 1).Item("IMPORTE"))

                If ImporteIva > 0 Then
                    ' When TextBox11 is 1 the amounts already include VAT, so the base is IMPORTE
                    ' / COHEFICIENTE. Example: 1100 / 1.1 = 1000, and at 10 percent that gives
                    ' 100. Each rate is rounded before it is summed, so the total can differ
                    ' slightly from rounding the sum once.
                    If TextBox11.Text = 1 Then
                        ImporteIva = ImporteIva / coheficiente
                    End If
                    total = total + System.Math.Round(ImporteIva * cohef / 100, canDecimales)
                End If
            End If
            ivfila += 1
        Loop
        iva = total

        ' With TextBox11 at 0 the computed VAT is shown and added into the grand total. With 1 the
        ' shown VAT and ivatotal are 0, but iva keeps the computed value for the Tag and the net
        ' taxed amount below.
        If Me.TextBox11.Text = 0 Then
            iva = Math.Round(iva, canDecimales)
            TxtMoneda11.Text = CStr(iva)
            ivatotal = iva
        Else
            iva = Math.Round(iva, canDecimales)
            TxtMoneda11.Text = 0
            ivatotal = 0
        End If
        TxtMoneda11.Text = CStr(ivatotal)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        ' The Tag takes a comma-decimal text, drops the '.' group marks and turns ',' into '.'.
        ' Example: "1.234,50" becomes "1234.50". This relies on the current culture writing
        ' numbers in that style.
        ditel = CStr(iva)
        ditel = ditel.Replace(".", "")
        ditel = ditel.Replace(",", ".")
        Me.TxtMoneda11.Tag = ditel

        'importe Total
        importe = (CDec(TxtMoneda8.Text) - iva) + descuento
        'total sin iva 
        ditel = CStr(importe)
        ' The net taxed amount is the taxed text minus VAT plus the discount, rounded and then
        ' given the same dot/comma change for TxtMoneda8.Tag. Example: 1100 - 100 + 0 gives
        ' "1000".
        ditel = System.Math.Round(CDec(ditel), canDecimales)
        ditel = ditel.Replace(".", "")
        ditel = ditel.Replace(",", ".")
        Me.TxtMoneda8.Tag = ditel


        ' The exempt amount is read back from TxtMoneda7's text, rounded and given the same change
        ' for its Tag.
        dato = CStr(CDec(TxtMoneda7.Text))
        dato = System.Math.Round(CDec(dato), canDecimales)
        dato = dato.Replace(".", "")
        dato = dato.Replace(",", ".")
        Me.TxtMoneda7.Tag = dato

        ' The grand total uses ivatotal, so with TextBox11 at 1 it is just exempt plus taxed.
        ' Example with TextBox11 at 0: 200 + 800 + 80 = 1080. GeneraCuotas reads this value from
        ' TxtMoneda12.
        total = exenta + gravada + ivatotal
        TxtMoneda12.Text = CStr(total)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        ' The texts of TxtMoneda8 and TxtMoneda7 are read with CDec above before TextoSQL is
        ' called on them here, so keep that order if those reads are moved.
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)

    End Sub
    ''' <summary>
    ''' Rebuilds TablaDescuento with one row per distinct PorDesc value in detVentas, numbered by
    ''' Lin from 1, with IMPORTE set to 0. Example: PorDesc values 5, 10, 5 give the rows (1, "5",
    ''' 0) and (2, "10", 0).
    ''' </summary>
    Private Sub creaTablaDescuento()
        'ESTO ES PARA GUARDAR EL IVA POR PORCENTAJE EN LA TABLA DEL DETALLE DEL INFORME
        TablaDescuento = New DataTable("TablaDescuento")
        'Creamos las variables de tipo columna
        Dim columLin As DataColumn = New DataColumn("Lin", GetType(Long))
        ' The percentage column is typed String, so PorDesc is stored as text, and the check below
        ' compares it with the detail value by late binding.
        Dim columPorcentajeDescuento As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim columTotalDescuentoGravado As DataColumn = New DataColumn("Importe", GetType(String))
        'Las agregamos a la tabla 
        TablaDescuento.Columns.Add(columLin)
        TablaDescuento.Columns.Add(columPorcentajeDescuento)
        TablaDescuento.Columns.Add(columTotalDescuentoGravado)


        Dim canrow, canrowg, i, g As Integer
        Dim form As DataRow
        'Recorremos todos los detalles del detalle 
        Dim color As Boolean = False
        canrow = detVentas.Rows.Count

        For i = 1 To canrow
            'insertar porcentaje de descuentos
            color = False
            ' Every existing row is scanned, and color just records whether the percentage has
            ' already been seen.
            If TablaDescuento.Rows.Count > 0 Then
                canrowg = TablaDescuento.Rows.Count - 1
                For g = 1 To canrowg + 1
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(g - 1).Item("PORCENTAJEDESCUENTO") Then
                        color = True
                    End If
                Next

            End If
            If color = False Then
                ' Lin is the count plus 1, so after Add it is also the new row's 1-based position,
                ' which the two lines below index with newlinea - 1.
                Dim newlinea As Integer = TablaDescuento.Rows.Count + 1
                form = TablaDescuento.NewRow
                form.Item("Lin") = newlinea
                TablaDescuento.Rows.Add(form)
                TablaDescuento.Rows(newlinea - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                ' The column was created as "Importe". The lookup by "IMPORTE" still finds it,
                ' because DataTable column names match case-insensitively when there is no exact
                ' match.
                TablaDescuento.Rows(newlinea - 1).Item("IMPORTE") = 0
            End If

            'fin descuentos
        Next
    End Sub

    ''' <summary>
    ''' Enter moves to TxtMoneda11, and a key code of 0 is swallowed.
    ''' </summary>
    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda11.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces detCobranza with a new, empty instalment table (Lin, Cuota, Importe and
    ''' Vencimiento, the last two as strings). GeneraCuotas calls this first, so every instalment
    ''' run starts from no rows.
    ''' </summary>
    Private Function MakeTableFpago()
        'Este es el detalle de las cuotas
        detCobranza = New DataTable("detCobranza")
        'Creamos las variables de tipo columna
        Dim columLin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim columcuota As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim columimporte As DataColumn = New DataColumn("Importe", GetType(String))
        Dim columvencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))

        ''Las agregamos a la tabla 

        detCobranza.Columns.Add(columLin)
        detCobranza.Columns.Add(columcuota)
        detCobranza.Columns.Add(columimporte)
        detCobranza.Columns.Add(columvencimiento)

    End Function

    ''' <summary>
    ''' Splits the grand total in TxtMoneda12 into instalments of porcuota each, moving the date hoy
    ''' on by frecuencia days per instalment. It sets cuentacuota to the number of instalments and
    ''' then compares the sum with the total.
    ''' </summary>
    Private Function GeneraCuotas()
        Dim cantcuota, i As Integer
        Dim porcuota As Decimal
        Dim hoy As Date
        myDataSet2 = New DataSet
        MakeTableFpago()
        Dim importe, total, duo As Decimal
        Linea_2 = 0
        EstadoDetalle2 = 0

        'Aqui tiene que chequear si es a plazo o contado para hacer el ajsute de cuotas 

        If cantcuota = 0 Then
            porcuota = CDec(TxtMoneda12.Text)
        Else
            ' Example with 2 decimals: 1000 over 3 instalments gives 333.33 each, which adds up to
            ' 999.99, one cent short of the total.
            duo = CDec(TxtMoneda12.Text)
            porcuota = duo / CDec(cantcuota)
            porcuota = System.Math.Round(porcuota, canDecimales)
        End If

        ' With no instalment count the loop runs once (0 To 0), so there is a single instalment
        ' equal to the whole total and cuentacuota is 1.
        If cantcuota = 0 Then
            For i = 0 To cantcuota
                hoy = hoy.AddDays(CDbl(frecuencia))
                total = total + porcuota

            Next i
            cuentacuota = 1
        Else
            For i = 1 To cantcuota
                hoy = hoy.AddDays(CDbl(frecuencia))
                total = total + porcuota

            Next i
            cuentacuota = cantcuota
        End If

        If total > 0 Then
            importe = CDec(TxtMoneda12.Text)
            ' A difference here comes from the rounding of porcuota, as in the 999.99 example
            ' above.
            If total <> importe Then
                If total > importe Then
                    duo = CDec(detCobranza.Rows(cantcuota - 1).Item("Importe"))
                Else
                    duo = CDec(detCobranza.Rows(cantcuota - 1).Item("Importe"))
                End If
                total = 0

                For i = 1 To cantcuota
                    duo = CDec(detCobranza.Rows(i - 1).Item("Importe"))
                    total = total + duo
                Next i
            End If
        End If
        GeneraCuotas = Nothing
    End Function


    ''' <summary>
    ''' Up and Down arrows move focus along fixed chains: TextBox6, TxtMoneda1, TxtMoneda2,
    ''' TextBox2, TextBox7, TextBox21, and txtNumSucursal, TextBox3, TextBox4, TextBox5, TextBox24.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox7.Focus()
            Case Keys.Up
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()
            Case Keys.Up
                txtNumSucursal.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
            Case Keys.Up
                TextBox3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up goes to TextBox5, but Down from TextBox5 goes to TextBox24, so this link works in one
    ''' direction only.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Keys.Up
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda2.Focus()
            Case Keys.Up
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox2.Focus()
            Case Keys.Up
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Copies the exchange rate kept in the radio button's Tag into TxtMoneda1, but only while
    ''' cmdGrabar is enabled, so a shown document's rate is not overwritten. The three handlers
    ''' below do the same for the other buttons and TxtMoneda2.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If

    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If Me.cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If

    End Sub

    ''' <summary>
    ''' Adds up the Importe of every detCobranza row into a local total. The column is String, so
    ''' each value is converted implicitly.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim i As Integer
        Dim total As Decimal
        For i = 1 To detCobranza.Rows.Count
            total = total + detCobranza.Rows(i - 1).Item("Importe")
        Next
    End Sub

    ''' <summary>
    ''' Disables the same seven containers that HabilitarPaneles enables, so the two lists must be
    ''' changed together.
    ''' </summary>
    Private Sub DehabilitarPaneles()
        Me.GroupBox1.Enabled = False
        Me.GroupBox3.Enabled = False
        Me.GroupBox4.Enabled = False
        Me.GroupBox8.Enabled = False
        Me.GroupBox9.Enabled = False
        Me.Panel2.Enabled = False
        Me.Panel3.Enabled = False
    End Sub


    Private Sub HabilitarPaneles()
        Me.GroupBox1.Enabled = True
        Me.GroupBox3.Enabled = True
        Me.GroupBox4.Enabled = True
        Me.GroupBox8.Enabled = True
        Me.GroupBox9.Enabled = True
        Me.Panel2.Enabled = True
        Me.Panel3.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox21. Typing '*' in an editable box opens the VENDEDOR search, and a
    ''' non-zero key is taken as the choice: the key goes to Tag, the number to Text and the
    ''' description to Label29. The '*' is marked handled so it is not typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If

        If KeyAscii = 42 And TextBox7.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Me.Label29.Text = MdBuscador.Campo_descripcion_tablas

            End If

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox21.Focus()
            Case Keys.Up
                TextBox2.Focus()
        End Select
    End Sub


    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other. Checking the box writes 1 to TextBox8 and to
    ''' Estado, and unchecking writes 0.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        ' Val gives 0 for empty or non-numeric text, so anything other than 1 unchecks the box.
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
            Case Keys.Down
                TextBox18.Focus()
            Case Keys.Up
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The VAT-included flag TextBox11 can only change while cmdGrabar is enabled and detVentas
        ' is empty, because MakeTotales reads it for every line. RadioButton3 checked gives 1, and
        ' otherwise 0.
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
            End If
        Else
            ' Once detail lines exist in Grabar or GrabarMod mode, the user gets a message and
            ' TextBox11 is left unchanged.
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Works the other way round from RadioButton3: checked gives 0 and unchecked gives 1,
        ' under the same conditions.
        If Me.cmdGrabar.Enabled = True And detVentas.Rows.Count = 0 Then
            If RadioButton4.Checked = False Then
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
            End If
        Else
            If cmdGrabar.Enabled = True And (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod.") Then
                If detVentas.Rows.Count > 0 Then
                    Mensaje("Solo puede definir antes de cargar el detalle...")
                End If
            End If
        End If

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Setting TextBox11 from code, for example when loading a document, checks the matching
        ' radio button: 1 checks RadioButton3, anything else RadioButton4.
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' TextBox13 at 1 checks RadioButton2, and any other value, including empty, checks
        ' RadioButton1.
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
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the sales settings for EmpCodigo into form fields. If several rows come back the last
    ''' one wins. Any read error is swallowed, leaving the earlier values, and the reader is closed
    ''' in Finally.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read()
                    VencimientoFactura = dr.Item("VencimientoFactura")
                    PorcientoDescuento = dr.Item("PorcientoDescuento")
                    ControlLimite = dr.Item("ControlLimite")
                    ModificaPrecio = dr.Item("ModificaPrecio")
                    StockNegativo = dr.Item("StockNegativo")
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
            Case Keys.Down
                TxtMoneda6.Focus()
            Case Keys.Up
                TxtMoneda4.Focus()
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox24.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Asks whether to print. On Yes, if no printer is known yet it looks one up for this machine
    ''' and company, with the last row read winning. nomImpresora is kept, so later prints skip the
    ''' lookup. Lookup errors are swallowed, which leads to the no-printer message.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim sperguntar As New frmMensaje()
        sperguntar.lblMensaje.Text = "Desea imprimir este Comprobante"
        sperguntar.ShowDialog()
        If sperguntar.DialogResult = DialogResult.Yes Then
            sino = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While (dr.Read())
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impfactura(nomImpresora)
            End If
        End If
        ' The dialog is disposed on every path, whatever the answer.
        sperguntar.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the report named by nombrereport from the program folder and fills it from the
    ''' DsInforme.xsd schema plus the document number in TextBox1. It then sends one copy to the
    ''' given printer.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)

        Dim sistem As New Funcion.Sistema
        Dim ds As New SentInformes.Informes
        Dim path As String = sistem.AppPath(False)
        Dim ultimo As String
        Try
            ' When the folder ends in "bin", the last four characters (the separator and "bin")
            ' are removed, so "C:\App\bin" becomes "C:\App". A path shorter than three characters
            ' makes Substring throw, and with no Catch the exception goes to the caller.
            ultimo = path.Substring(path.Length - 3, 3)
            If ultimo = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try

        Dim strpath As String = path
        strpath = strpath + "\" + nombrereport + ".rpt"

        Dim rDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rDoc.Load(strpath)



        path = path + "\DsInforme.xsd"
        ' A form Tag of 1 selects the impFacturaNuevoFormato layout, and anything else the
        ' continuous one.
        If Me.Tag = 1 Then
            rDoc.SetDataSource(ds.impFacturaNuevoFormato(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            rDoc.SetDataSource(ds.impFacturaNuevoFormatoContinuo(path, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        End If


        rDoc.PrintOptions.PrinterName = nomImpresora
        ' One copy, not collated, and start and end pages of 0, which prints all pages.
        rDoc.PrintToPrinter(1, False, 0, 0)


    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Lets the user pick a product, then binds TextBox9 to the NUMCODIGO of the row found for the
    ''' chosen key.
    ''' </summary>
    Sub buscar()
        Dim ds1 As New DataSet
        buscar_producto()
        ' The old binding is cleared first, because adding a second Text binding to the same
        ' control raises an error.
        Me.TextBox9.DataBindings.Clear()
        ds1.Dispose()
        ds1.Clear()
        ds1 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
        Me.TextBox9.DataBindings.Add(New Binding("Text", ds1, "Table.NUMCODIGO"))
    End Sub

    ''' <summary>
    ''' Fills the shared search settings for products joined to their line, then shows BuscarCodigo.
    ''' </summary>
    Sub buscar_producto()
        Dim frmbuscarProducto As New BuscarCodigo
        Dim x As New Funcion.Funcion

        ' Campo_clave_tablas is reset first, so a cancelled search leaves 0 rather than the last
        ' key.
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        frmbuscarProducto.sentencia_where = "P.CODEMPRESA = "
        frmbuscarProducto.Text = "Producto"
        frmbuscarProducto.ShowDialog()
        If frmbuscarProducto.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = frmbuscarProducto.ResultadoBusqueda
            ' Only an OK result copies the chosen code, and the search form is disposed either
            ' way.
            Campo_clave_tablas = res.CodBuscar

        End If
        frmbuscarProducto.Dispose()
    End Sub


End Class
End Namespace
