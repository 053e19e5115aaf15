' Builds and checks the installment plan for a credit sale on this form, and handles
' field-to-field keyboard moves, date and seller checks, radio-button and text-box syncing, and
' loading of sales settings. Choosing the installment option runs cuotas(), which warns on the
' credit limit, locks the other panels and opens Panel1. Validating the first due date runs
' GeneraCuotas, which fills detCobranza and binds it to DgCuotas. btAceptar closes the panel only
' when the installment sum equals the invoice total in TxtMoneda12. Linea_2, EstadoDetalle2,
' cuentacuota and CargarFormaPago are form state shared by these methods.
Imports System.Data.SqlClient
Imports MetroFramework
Imports MetroFramework.Forms
Imports MetroFramework.Controls
Imports System.Drawing.Imaging

Imports System.Text.RegularExpressions.Regex

Namespace Stock
Partial Public Class VentasFarmacia
    Inherits Form

#Region "CARGAR CUOTAS"

    ''' <summary>
    ''' Loads the row at Linea_2 into the edit fields and puts the cursor on the installment number.
    ''' Linea_2 is 1-based, so row index Linea_2 - 1 is read. EstadoDetalle2 = 2 marks that a row is
    ''' being edited.
    ''' </summary>
    Private Function cargardetalle2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda16.Focus()
        EstadoDetalle2 = 2
    End Function

    ''' <summary>
    ''' Rejects an empty amount or an empty due date and moves focus to that field. Otherwise it
    ''' calls MakeDataSetCobranza with the current edit fields, rebinds the grid, and checks the new
    ''' sum against the invoice total.
    ''' </summary>
    Private Function agregarNuevaCuota()
        If TxtMoneda13.Text.Length = 0 Then
            Mensaje("Debe cargar importe de Cuota")
            TxtMoneda13.Focus()
        ElseIf TextBox25.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Vencimiento")
            TextBox25.Focus()
        Else
            MakeDataSetCobranza()
            MakeDataStyleCobranza()
            DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            MakeTotalesCobranza()
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the whole plan from scratch, starting with a new DataSet. The count comes from
    ''' NumericUpDown1, the first due date from TextBox22 and the day step from TextBox26. Each
    ''' installment is written to the edit fields, stored by MakeDataSetCobranza and then cleared,
    ''' so all rows share one rounded amount. Rounding drift is then moved onto the last row.
    ''' </summary>
    Private Function GeneraCuotas()

        myDataSet2 = New DataSet
        MakeTableFpago()
        Limpiardetallepago()

        Dim Cantidad_cuotas As Integer = Convert.ToInt32(NumericUpDown1.Value)
        Dim hoy As Date = CType(TextBox22.Text, Date)
        Dim i As Integer
        Dim importe As Decimal
        Dim importetotal As Decimal
        Dim importefijo As Decimal

        Linea_2 = 0
        EstadoDetalle2 = 0

        frecuencia = TextBox26.Text

        ' A count of 0 means a single payment of the full invoice total. Otherwise each
        ' installment is the total divided by the count, rounded to canDecimales places.
        If Cantidad_cuotas = 0 Then
            importe = TxtMoneda12.Text
        Else
            importefijo = TxtMoneda12.Text
            importe = Math.Round((importefijo / Cantidad_cuotas), canDecimales)
        End If

        ' With a count of 0 the loop runs once with i = 0, so the single row is numbered 0 and
        ' cuentacuota is set to 1.
        If Cantidad_cuotas = 0 Then
            For i = 0 To Cantidad_cuotas Step +1
                TxtMoneda16.Text = i
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = hoy
                ' Each due date is the previous one plus frecuencia days. With a step of 30 and a
                ' first date of 1 Mar, the dates are 1 Mar, 31 Mar, 30 Apr.
                hoy = hoy.AddDays(frecuencia)
                importetotal = importetotal + importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = 1
        Else
            For i = 1 To Cantidad_cuotas Step +1
                TxtMoneda16.Text = i
                TxtMoneda13.Text = importe
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TextBox25.Text = hoy
                hoy = hoy.AddDays(frecuencia)
                importetotal = importetotal + importe
                MakeDataSetCobranza()
                Limpiardetallepago()
            Next
            cuentacuota = Cantidad_cuotas
        End If


        ' Worked example: a total of 100.00 in 3 installments at 2 decimals gives 33.33 each and a
        ' sum of 99.99. The last row gets 33.33 + 0.01 = 33.34. For 200.00 in 3, each is 66.67 and
        ' the sum is 200.01, so the last row becomes 66.66. When the sum matches, or is not
        ' positive, no row is touched.
        If importetotal > 0 Then
            'Si cuadra perfecto sales de la funcion
            If importetotal <> CType(TxtMoneda12.Text, Decimal) Then

                If importetotal > CType(TxtMoneda12.Text, Decimal) Then
                    'le quito al ultimo renglon 
                    importefijo = CType(detCobranza.Rows(Cantidad_cuotas - 1)("Importe"), Decimal)
                    TxtMoneda13.Text = importefijo - (importetotal - CType(TxtMoneda12.Text, Decimal))
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(Cantidad_cuotas - 1)("Importe") = TxtMoneda13.Text
                Else
                    'se lo sumo al ultimo renglon
                    importefijo = CType(detCobranza.Rows(Cantidad_cuotas - 1)("Importe"), Decimal)
                    TxtMoneda13.Text = importefijo + (CType(TxtMoneda12.Text, Decimal) - importetotal)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    detCobranza.Rows(Cantidad_cuotas - 1)("Importe") = TxtMoneda13.Text
                End If

                ' Re-adds every row after the adjustment, so TxtMoneda14 shows the stored amounts
                ' and not the pre-adjustment sum.
                importetotal = 0
                For i = 1 To Cantidad_cuotas Step +1
                    importefijo = CType(detCobranza.Rows(i - 1)("Importe"), Decimal)
                    importetotal = importetotal + importefijo
                Next
            End If

        End If
        MakeDataStyleCobranza()
        DgCuotas.DataSource = myDataSet2.tables("detCobranza")
        TxtMoneda14.Text = importetotal
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
    End Function

    ''' <summary>
    ''' Enter on the due-date field puts "linea" into textfocus2 and moves focus there.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            textfocus2.Text = "linea"
            textfocus2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then btAceptar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Only digits, Enter and Backspace reach the count box. Any other key is set to 0 and then
    ''' swallowed. Enter moves on to the day-step field TextBox26.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim InpString As Object = "0123456789" & ControlChars.Cr & ControlChars.Back
        If InStr(CStr(InpString), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox26.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Column 0 of the clicked row is read as a 1-based row number for CargarLinea2. Any exception
    ''' from the hit test or the row load, such as a click outside the rows, is swallowed by the
    ''' empty Catch.
    ''' </summary>
    Private Sub DgCuotas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgCuotas.MouseUp
        Try
            Dim de As DataGrid = CType(sender, DataGrid)
            Dim hi As DataGrid.HitTestInfo = de.HitTest(e.X, e.Y)
            Linea_2 = DgCuotas(hi.Row, 0)
            DgCuotas.Select(hi.Row)
            CargarLinea2()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Same load as cargardetalle2, but focus goes to the amount field so a click lands ready to
    ''' change the installment amount.
    ''' </summary>
    Private Sub CargarLinea2()
        TxtMoneda16.Text = detCobranza.Rows(Linea_2 - 1)("Cuota")
        TxtMoneda13.Text = detCobranza.Rows(Linea_2 - 1)("Importe")
        TextBox25.Text = detCobranza.Rows(Linea_2 - 1)("Vencimiento")
        TxtMoneda13.Focus()
        EstadoDetalle2 = 2
    End Sub

    Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda13.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox25.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' CargarFormaPago starts at 3 (accepted), and either failed check sets it to 2. Both checks
    ''' always run, so an empty plan can show two messages. The panels are unlocked only when the
    ''' value is still 3.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim cantItems As Integer
        CargarFormaPago = 3
        cantItems = detCobranza.Rows.Count
        If detCobranza.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
            CargarFormaPago = 2
            NumericUpDown1.Focus()
        End If
        Dim importe14 As Decimal = CType(TxtMoneda14.Text, Decimal)
        Dim importe12 As Decimal = CType(TxtMoneda12.Text, Decimal)
        If importe14 <> importe12 Then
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
    ''' <summary>
    ''' Cancel always closes the panel and unlocks the form. In "&amp;Grabar" mode it also binds the
    ''' grid to a table looked up in a new, empty DataSet, which leaves the grid showing nothing.
    ''' The rows in detCobranza are not cleared here.
    ''' </summary>
    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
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
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        cuotas()
    End Sub
    ''' <summary>
    ''' Does nothing unless the installment option is checked. When ControlLimite is 1, it compares
    ''' the current balance plus the invoice converted by the rate against LimiteCredito. For
    ''' example, 500 + 100 × 7 = 1200 against a limit of 1000 shows the warning, but the panel still
    ''' opens.
    ''' </summary>
    Private Sub cuotas()
        If RadioButton2.Checked = True Then
            If ControlLimite = 1 Then
                Dim VentaMasSaldo As Decimal = 0
                Dim CotizacionVentas As Decimal
                Dim importefactura As Decimal
                CotizacionVentas = TxtMoneda1.Text
                importefactura = TxtMoneda12.Text
                VentaMasSaldo = totalsaldo + (importefactura * CotizacionVentas)
                If VentaMasSaldo > LimiteCredito Then
                    Mensaje("Este cliente supera su límite de crédito definido")
                End If
            End If
            DehabilitarPaneles()
            PrimerVencimiento()
            ' A cuentacuota above 0 means a plan already exists, so its totals are rechecked and
            ' focus goes to Aceptar. Otherwise focus goes to the count for new input.
            If cuentacuota > 0 Then
                MakeTotalesCobranza()
                ' A cuentacuota of 1 is shown as 0, the single-payment count.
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
            ' Defaults for a first plan: 1 installment with a 30-day step.
            If NumericUpDown1.Value = 0 And cuentacuota = 0 Then
                NumericUpDown1.Value = 1
                TextBox26.Text = 30
            End If
            Panel1.Visible = True
        End If
    End Sub

#End Region

#Region "AUDITAR"
    ''' <summary>
    ''' The Up/Down handlers in this region move focus through a fixed chain of header fields. Up
    ''' and Down must stay mirrored between neighbours.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda2.Focus()
            Case Keys.Down : TextBox23.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNumSucursal.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
        ' F10 and F11 on this field load an order or a quote into the form. Handled stops the key
        ' from going further.
        If e.KeyCode = Keys.F10 Then
            e.Handled = True
            CargarPedido() 'CARGAR PEDIDO
        End If
        If e.KeyCode = Keys.F11 Then
            e.Handled = True
            CargarPresupuesto() 'CARGAR PRESUPUESTO
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checked only while cmdGrabar is enabled. A valid date is written back through CDate, so its
    ''' text takes the standard date format.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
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
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Each exchange-rate radio stores its rate in Tag. While editing, the rate is copied into the
    ''' matching rate box and reformatted with TextoText.
    ''' </summary>
    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub
    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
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
            ' The first due date may not fall before the invoice date in TextBox5. Exit Sub then
            ' leaves the current plan as it is.
            If CType(TextBox22.Text, Date) < CType(TextBox5.Text, Date) Then
                Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                TextBox22.Focus()
                Exit Sub
            End If
            If NumericUpDown1.Value < 0 Then
                Mensaje("No ha definido la cantidad de cuotas")
                NumericUpDown1.Focus()
            End If
            ' GeneraCuotas runs for any valid date not before the invoice date. The count check
            ' above only shows a message and moves focus; it doesn't stop the run.
            GeneraCuotas()
        Else
            Mensaje("La fecha introducida no es válida")
            TextBox22.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds up the Importe column into TxtMoneda14 and formats it with TextoSQL. The comparison
    ''' re-reads that formatted text, so the check uses the displayed value against the invoice
    ''' total in TxtMoneda12.
    ''' </summary>
    Private Sub MakeTotalesCobranza()
        Dim importe14 As Decimal
        Dim importe12 As Decimal
        Dim i As Integer
        Dim cantItems As Integer
        Dim importeItems As Decimal
        Dim imp14 As Decimal

        imp14 = 0
        cantItems = detCobranza.Rows.Count
        For i = 1 To cantItems Step +1
            importeItems = CType(detCobranza.Rows(i - 1)("Importe"), Decimal)
            imp14 = imp14 + importeItems
        Next
        TxtMoneda14.Text = imp14
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        importe14 = CType(TxtMoneda14.Text, Decimal)
        importe12 = CType(TxtMoneda12.Text, Decimal)

        If importe14 <> importe12 Then
            Mensaje("la suma de los importes no coinciden con el total de la factura")
            NumericUpDown1.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same sum as MakeTotalesCobranza, formatted with TextoText instead, and with no comparison or
    ''' message.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()
        Dim i As Integer
        Dim cantItems As Integer
        Dim imp14 As Decimal

        imp14 = 0
        cantItems = detCobranza.Rows.Count
        For i = 1 To cantItems Step +1
            imp14 += detCobranza.Rows(i - 1)("Importe")
        Next
        TxtMoneda14.Text = imp14
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub

    ''' <summary>
    ''' Locks the rest of the form while the installment panel is open. HabilitarPaneles unlocks the
    ''' same seven containers, so the two lists must stay the same.
    ''' </summary>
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

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox27.Focus()
        End If
        ' Pressing "*" (code 42) opens the seller search, limited to this company and to sellers
        ' whose ESTADOVENDEDOR is not 1. A key of 0 from the search means nothing was chosen, so
        ' the fields stay as they were. The asterisk is always swallowed.
        If KeyAscii = 42 And TextBox7.ReadOnly = False Then
            'BUSCADOR DE VENDEDOR
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ESTADOVENDEDOR <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox28.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' While editing, the typed seller number is uppercased and turned into its key through
    ''' Validar_Tabla. A key of 0 means no such seller, and the method stops there.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If cmdGrabar.Enabled Then
            If TextBox7.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Vendedor")
                TextBox7.Focus()
                Exit Sub
            Else
                TextBox7.Text = TextBox7.Text.ToUpper
                Label29.Text = ""
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    Exit Sub
                End If
                Dim BloqueoLote As Long
                BloqueoLote = sentFuncion.Validar_Tabla("ESTADOVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                ' A nonzero ESTADOVENDEDOR only shows a warning. The name and commission rate
                ' PORCENCOMI are still loaded after it.
                If BloqueoLote <> 0 Then
                    Mensaje("Vendedor Inactivo. Favor Verifique")
                    TextBox7.Focus()
                End If

                Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdGrabar.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other as 1/0, and Estado follows the box. The loop
    ''' settles because setting an unchanged Checked or Text raises no further event.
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
        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox18.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox18.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox11 holds this option as 1 for RadioButton3 and 0 for RadioButton4. It is written only
    ''' while editing and before any detVentas line exists. After that, in save modes, only a
    ''' message is shown.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If cmdGrabar.Enabled And detVentas.Rows.Count = 0 Then
            If RadioButton3.Checked = False Then
                TextBox11.Text = 0
            Else
                TextBox11.Text = 1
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
                TextBox11.Text = 1
            Else
                TextBox11.Text = 0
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
                TextBox13.Text = 1
            Else
                TextBox13.Text = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' TextBox13 = "1" stands for the installment option. Leaving that option clears the payment
    ''' details through LimpiaFormaPago.
    ''' </summary>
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
    ''' <summary>
    ''' Goes the other way from the stored 1/0 value to the radio pair, so loading a record sets the
    ''' radios from its data.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        If Val(TextBox11.Text.Trim) = 1 Then
            RadioButton3.Checked = True : RadioButton4.Checked = False
        Else
            RadioButton3.Checked = False : RadioButton4.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' 1 selects RadioButton2 (installments), and any other value selects RadioButton1.
    ''' </summary>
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
        If KeyAscii = 13 Then TxtMoneda14.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

#End Region

#Region "INICIO FORMULARIO"
    ''' <summary>
    ''' Reads the sales settings for EmpCodigo into form fields. ControlLimite is used by cuotas()
    ''' for the credit check. If several rows come back, the last row's values win.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentVentas.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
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

#End Region

End Class

End Namespace
