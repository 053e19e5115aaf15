' Shows the consumption lines recorded against one table's budget and lets the cashier choose
' which lines to invoice before handing them to the sales form. setDetalleMesa must be called
' before the form loads, because both Texto and CargarDetalle read vDetalleMesa on Load.
' CargarDetalle reads each budget line into hidden staging controls, and MakeDataSet reads those
' controls back to work out the exempt amount, taxed amount, IVA and discount. MakeDataSet then
' appends a row to dtDetalle, and MakeTotales sums dtDetalle into the total boxes. The Facturar
' column has three states: True means selected, False means not selected, and DBNull means the
' line already belongs to a sale and cannot be toggled. Grid clicks, the mark and unmark buttons
' and the comanda prompt all edit Facturar and recompute the totals, and facturar passes dtDetalle
' to VentasPresupuesto.
Namespace Stock
Partial Public Class MesaFactura
    ''' <summary>
    ''' Provides the budget's detail rows through DsRecorrerDetalle, keyed by
    ''' vDetalleMesa.Presupuesto.
    ''' </summary>
    Private presupuesto As New SentPresupuesto.Presupuesto
    ''' <summary>
    ''' Created once by MakeTable in the constructor and refilled by CargarDetalle. It is bound to
    ''' dgDetalle and passed by reference to VentasPresupuesto in facturar.
    ''' </summary>
    Private dtDetalle As DataTable
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Set for each line in CargarDetalle. A value of 1 switches that line to the net price, puts
    ''' it in the exempt column and zeroes its IVA.
    ''' </summary>
    Private ClienteExento As Integer
    ''' <summary>
    ''' Carries the list price of the line being loaded from CargarDetalle into the row that
    ''' MakeDataSet writes.
    ''' </summary>
    Private precioventalista As Decimal
    Private PrecioSinIva As Decimal
    ''' <summary>
    ''' Rounding precision that CargarDetalle, MakeDataSet and MakeTotales pass to Math.Round for
    ''' every amount.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Recomputed on every MakeTotales pass: descuentogra sums discounts of lines whose Iva is
    ''' above zero, and descuentoexe sums the discounts of all other lines.
    ''' </summary>
    Private descuentogra As Decimal
    Private descuentoexe As Decimal
    ''' <summary>
    ''' Only its decimal count is set, in DecimalPrecio, where it follows the currency's DECIMALES
    ''' value.
    ''' </summary>
    Private txtPrecio As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
    Private cotizacion1 As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
    Private cotizacion2 As TxtMoneda.TxtMoneda = New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Supplies the table name, the waiter and the budget key that the loading, header and
    ''' invoicing code read.
    ''' </summary>
    Private vDetalleMesa As DetalleMesa
    Private vDetalleMesaRapida As DetalleMesa
    ''' <summary>
    ''' MakeDataSet compares each product's currency code with this value, and converts the line's
    ''' costs with the exchange rate only when the two differ.
    ''' </summary>
    Private codMoneda As Long
    ''' <summary>
    ''' Holds the comanda of the line being loaded so that MakeDataSet can store it. LimpiarDetalle
    ''' resets it so the next line does not inherit it.
    ''' </summary>
    Private comandaNumero As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' MakeTable has to run before Limpiar, because Limpiar clears dtDetalle.Rows and would
        ' fail on a table that does not exist yet.
        MakeTable()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Paints a vertical light-to-dark steel-blue gradient behind the form. Drawing errors are
    ''' swallowed, and the Finally block disposes the brush on every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.LightSteelBlue, Color.SteelBlue, Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The table style is rebuilt on resize because the description column width is Me.Width - 820.
    ''' For example, a form 1200 pixels wide gets a 380-pixel description column.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Texto must run before CargarDetalle so that the quantity fields have their decimal counts
    ''' before any line is staged through them.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Escape closes the dialog with a Cancel result.
    ''' </summary>
    Private Sub MesaFactura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            salir()
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to the general client, then clears the staging fields, the grid and its
    ''' table, and every total.
    ''' </summary>
    Public Sub Limpiar()
        lblMesa.Text = ""
        ' The Tag holds the internal client code, and the Text holds the client number that is
        ' looked up from it.
        TextBox1.Tag = CLIENTESGENERALES
        TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
        LimpiarDetalle()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

        ' The grid is unbound and its style dropped before the rows are cleared, so it is never
        ' left showing a table that is being emptied.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dtDetalle.Rows.Clear()

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""

        TxtMoneda15.Text = ""

        TxtMoneda18.Text = ""
        ' These IVA, coefficient and discount staging fields are set to zero through TextoSQL
        ' instead of being blanked.
        TxtMoneda19.TextoSQL("0")
        TxtMoneda20.TextoSQL("0")
        TxtMoneda21.TextoSQL("0")
        TxtMoneda22.TextoSQL("0")
        TxtMoneda23.TextoSQL("0")

        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
    End Sub

    ''' <summary>
    ''' Only stores the reference. The form reads NombreMesa, Mozo and Presupuesto from it later, on
    ''' Load.
    ''' </summary>
    Public Sub setDetalleMesa(ByRef dm As DetalleMesa)
        vDetalleMesa = dm
    End Sub
    ''' <summary>
    ''' Builds the header from the table name and, when present, the waiter. It also gives the
    ''' quantity-like fields the quantity precision, hides the staging controls and enlarges the
    ''' total fields.
    ''' </summary>
    Private Sub Texto()
        lblMesa.Text = "MESA Nº " + vDetalleMesa.NombreMesa
        If vDetalleMesa.Mozo <> "" Then
            lblMesa.Text += " ATENDIDA POR " + vDetalleMesa.Mozo
        End If
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' These hidden controls only carry one line's values from CargarDetalle into MakeDataSet.
        ' The user never edits them.
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False

        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False

        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
    End Sub
    ''' <summary>
    ''' Fetches today's exchange rate for the staged product's currency, which is held in
    ''' TextBox10.Tag. A binding that is added and then cleared is used to copy the Cotizacion1Venta
    ''' value into TxtMoneda15, and MakeDataSet later multiplies costs by that value.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As DataSet = New DataSet()
        ds = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox10.Tag), Now.ToShortDateString)
        ' cotizacion con moneda
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Both cost fields get five decimals, so costs stay precise before MakeDataSet rounds them
    ''' after any currency conversion.
    ''' </summary>
    Public Sub DecimalProducto()
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda31.TxtMonedaDecimales = 5
    End Sub
    ''' <summary>
    ''' A currency with DECIMALES equal to 0 gets whole-number price fields. Any other currency uses
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Walks every row of dtDetalle and fills the total boxes. Example with two lines: the first
    ''' has Gravada 110, Iva 10 and Facturar True; the second has Exenta 50, Descuento 5 and
    ''' Facturar False. The results are TxtMoneda9 = 160, TxtMoneda12 = 155, a net taxed amount of
    ''' 100, TxtMoneda1 = 155 and TxtMoneda2 = 110.
    ''' </summary>
    Private Sub MakeTotales()
        Dim _calcIva As Integer = 1
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim gravadaneta As Decimal
        Dim iva As Decimal
        Dim totiva As Decimal
        Dim totdesc As Decimal
        Dim tottotdesc As Decimal
        Dim preciosugerido As Decimal
        Dim Monto As Decimal
        Dim montoneto As Decimal

        tottotdesc = 0
        preciosugerido = 0
        descuentogra = 0
        descuentoexe = 0

        ' Amounts are stored as strings in dtDetalle and are converted to Decimal as they are
        ' added up.
        For x As Integer = 1 To dtDetalle.Rows.Count
            Monto = dtDetalle.Rows(x - 1).Item("Exenta")
            exenta += Monto
            Monto = dtDetalle.Rows(x - 1).Item("Gravada")
            gravada += Monto
            Monto = dtDetalle.Rows(x - 1).Item("Iva")
            totiva += Monto
            ' A line's discount counts as a taxed discount only when the line carries IVA.
            ' Otherwise it counts as an exempt discount.
            If (dtDetalle.Rows(x - 1).Item("Iva") > 0) Then
                descuentogra += dtDetalle.Rows(x - 1).Item("Descuento")
            Else
                descuentoexe += dtDetalle.Rows(x - 1).Item("Descuento")
            End If
            Monto = dtDetalle.Rows(x - 1).Item("Descuento")
            totdesc += Monto
            Monto = dtDetalle.Rows(x - 1).Item("cantidad")
            montoneto += Monto
            Monto = 0
            ' Lines already invoiced (DBNull) still count toward the exempt, taxed, IVA and
            ' discount totals above, but are left out of both net figures computed here.
            If Not IsDBNull(dtDetalle.Rows(x - 1).Item("Facturar")) Then
                ' preciosugerido adds only the checked lines, while tottotdesc adds every line
                ' that has not been invoiced, whether checked or not.
                If CBool(dtDetalle.Rows(x - 1).Item("Facturar")) Then preciosugerido += ((CDec(dtDetalle.Rows(x - 1).Item("Exenta")) + CDec(dtDetalle.Rows(x - 1).Item("Gravada"))) - (CDec(dtDetalle.Rows(x - 1).Item("Descuento"))))
                tottotdesc += ((CDec(dtDetalle.Rows(x - 1).Item("Exenta")) + CDec(dtDetalle.Rows(x - 1).Item("Gravada"))) - (CDec(dtDetalle.Rows(x - 1).Item("Descuento"))))
            End If
        Next
        TxtMoneda10.TextoSQL(CStr(totdesc))
        TxtMoneda9.TextoSQL(CStr(exenta + gravada))
        TxtMoneda7.TextoSQL(CStr(exenta))
        TxtMoneda8.TextoSQL(CStr(gravada))
        Dim txtIva, txtGravada As String
        ' IVA is rounded once, on the sum, rather than per line.
        totiva = Math.Round(totiva, canDecimales)
        If _calcIva = 0 Then
            TxtMoneda11.Text = CStr(totiva)
            iva = totiva
        Else
            TxtMoneda11.Text = CStr(totiva)
            iva = totiva
        End If
        TxtMoneda11.TextoSQL(CStr(iva))
        ' Turns the comma-decimal text into a dot-decimal string for the Tag. For example,
        ' "1234,50" becomes "1234.50".
        txtIva = CStr(totiva)
        txtIva = txtIva.Replace(".", "")
        txtIva = txtIva.Replace(",", ".")
        TxtMoneda11.Tag = txtIva

        If _calcIva = 1 Then
            ' _calcIva is fixed at 1, so the net taxed base is the taxed total minus IVA. For
            ' example, 110 - 10 gives 100.
            gravadaneta = gravada - totiva
        Else
            gravadaneta = gravada
        End If
        gravadaneta = Math.Round(gravadaneta, canDecimales)
        txtGravada = CStr(gravadaneta)
        txtGravada = txtGravada.Replace(".", "")
        txtGravada = txtGravada.Replace(",", ".")
        TxtMoneda8.Tag = txtGravada

        ' TxtMoneda12 covers all lines. TxtMoneda1 holds the value still open for invoicing, which
        ' facturar checks for zero. TxtMoneda2 holds only the checked lines.
        TxtMoneda12.TextoSQL(CStr((exenta + gravada) - totdesc))
        TxtMoneda1.TextoSQL(CStr(tottotdesc))
        TxtMoneda2.TextoSQL(CStr(preciosugerido))
    End Sub

    ''' <summary>
    ''' Sets every line that has not been invoiced to the given state. Invoiced lines keep their
    ''' DBNull, so they can never be re-selected this way.
    ''' </summary>
    Private Sub marcar(ByVal estado As Boolean)
        For i = 0 To dtDetalle.Rows.Count - 1
            If Not IsDBNull(dtDetalle.Rows(i).Item("Facturar")) Then
                dtDetalle.Rows(i).Item("Facturar") = estado
            End If
        Next
        MakeTotales()
        Button1.Focus()
    End Sub

    ''' <summary>
    ''' Unchecks everything, then checks only the open lines whose comanda equals the typed text.
    ''' Cancelling the prompt yields an empty string, which matches lines with an empty comanda.
    ''' </summary>
    Private Sub marcarComanda()
        marcar(False)
        Dim comanda As String
        comanda = InputBox("Ingrese Número", "Comanda")
        For i = 0 To dtDetalle.Rows.Count() - 1
            If dtDetalle.Rows(i).Item("ComandaNumero") = comanda Then
                If Not IsDBNull(dtDetalle.Rows(i).Item("Facturar")) Then
                    dtDetalle.Rows(i).Item("Facturar") = True
                End If
            End If
        Next
        MakeTotales()
        Button1.Focus()
    End Sub

    ''' <summary>
    ''' Stops with Cancel when no client is entered or when no open value remains. Otherwise it
    ''' opens the sales form with this table's lines and the chosen client.
    ''' </summary>
    Private Sub facturar()
        If TextBox1.Text = "" Then
            MsgBox("Ingrese un Cliente", MsgBoxStyle.Information, "Facturación de Consumo")
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        If CDec(TxtMoneda1.Text) = 0 Then
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If

        Dim vp As New VentasPresupuesto
        ' The Tag value 2 and the DetalleAFacturar table are what the sales form receives to work
        ' from this table's budget.
        vp.Tag = 2
        vp.DetalleAFacturar = dtDetalle
        vp.DetalleMesa = vDetalleMesa
        vp.ClienteCodigo = TextBox1.Text
        vp.TextBox13.Text = TextBox2.Text
        vp.Label40.Text = NumeroCaja
        vp.Label41.Text = DesCobrador

        ' The waiter's salesperson is read from the budget record and then resolved to its number
        ' and description. The number is also kept in numvendedormesa.
        vp.TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", vDetalleMesa.Presupuesto, EmpCodigo)
        vp.TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", vp.TextBox7.Tag, EmpCodigo)
        numvendedormesa = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", vp.TextBox7.Tag, EmpCodigo)
        vp.Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", vp.TextBox7.Text, EmpCodigo)
        vp.ShowDialog()
        vp.Dispose()
        Me.Refresh()

        ' A budget state of 2 closes this form with OK. Any other state reloads the lines, so
        ' lines invoiced in the sales form now appear as DBNull.
        If funcion.Validar_Tabla("ESTADO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", vDetalleMesa.Presupuesto, EmpCodigo) = 2 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            CargarDetalle()
            TextBox1.Select(0, TextBox1.Text.Length)
            TextBox1.Focus()
        End If
    End Sub

    Private Sub salir()
        Me.DialogResult = DialogResult.Cancel
    End Sub

#Region "Botones para marcar y desmarcar todos los detalles"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        facturar()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        marcar(True)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        marcar(False)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        salir()
    End Sub


    ''' <summary>
    ''' Selects lines by comanda number through the prompt in marcarComanda.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        marcarComanda()
    End Sub

#End Region
#Region "Grilla detalle"
    ''' <summary>
    ''' Focus is moved straight to the invoice button, so the grid never keeps the keyboard and
    ''' lines are toggled only through MouseUp.
    ''' </summary>
    Private Sub dgDetalle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.GotFocus
        Button1.Focus()
    End Sub
    ''' <summary>
    ''' Toggles Facturar on the clicked line and recomputes totals. Sorting is disabled, so the
    ''' grid's CurrentRowIndex is also the dtDetalle row index. Invoiced lines only show a message,
    ''' and an empty grid raises the caught error. The Finally block re-highlights invoiced lines in
    ''' every case.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            If IsDBNull(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Facturar")) Then
                MsgBox("El detalle seleccionado ya fue facturado", MsgBoxStyle.Information, "Facturación de Consumo")
            Else
                If CBool(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Facturar")) Then
                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Facturar") = False
                Else
                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Facturar") = True
                End If
                MakeTotales()
            End If
            Button1.Focus()
        Catch ex As Exception
            MsgBox("Seleccione una fila", MsgBoxStyle.Information, "Facturación de Consumo")
        Finally
            seleccionarDetalle()
        End Try
    End Sub
#End Region
#Region "Datos del Detalle"
    ''' <summary>
    ''' Keys that are not in StringCadena are swallowed. Enter (13) moves to the invoice button, '+'
    ''' (43) opens the quick new-client form, and '*' (42) opens the client search.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Ascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Ascii)) = 0 Then
            Ascii = 0
        Else
            If Ascii = 13 Then
                Button1.Focus()
            End If
            If Ascii = 43 Then ' = "+" 'agregar'
                Dim textoMensaje As String = "Ingrese datos del Nuevo Cliente"
                Dim myClienteRapido As ClienteRapido
                Mensaje(textoMensaje, Nothing)
                myClienteRapido = New ClienteRapido()
                myClienteRapido.codSucursal = SucCodigo
                myClienteRapido.win = WinPopup1
                If myClienteRapido.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    TextBox1.Text = myClienteRapido.TextBox1.Text
                    Label3.Text = myClienteRapido.TextBox3.Text + " " + myClienteRapido.TextBox2.Text
                Else
                    TextBox1.Tag = 0
                    TextBox1.Text = ""
                    Label3.Text = ""
                End If
                myClienteRapido.Dispose()
                Me.Enabled = True
                TextBox1.Focus()
                ' Validation is run by hand so that the number returned by the quick form is
                ' resolved to a client right away.
                TextBox1_Validated(sender, e)
                Ascii = 0
            End If
            If Ascii = 42 Then
                MdBuscador.Buscar_Tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
                ' A key of "0" means the search closed without a choice, so the current client is
                ' kept.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label3.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If Ascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the typed client number to its internal code. An unknown, non-empty number opens
    ''' the new-client form prefilled with that text. A known number is filled in through the shared
    ''' validation helper, which reports any message in the popup.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim _nombre As String = TextBox1.Text
        Dim codCliente As Integer = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox1.Text, EmpCodigo)
        If codCliente = 0 Then
            If _nombre <> "" Then
                ClienteNuevo(_nombre)
            End If
        Else
            Mensaje(funcion.validacion_codigo_tabla_dependiente(Button1, TextBox1, Label3, "CODCLIENTE", "CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "NUMCLIENTE", EmpCodigo), WinPopup1)
        End If
    End Sub
    ''' <summary>
    ''' Prefills both the number and the document field of the quick form with the typed text. A
    ''' cancelled form clears the client, which makes facturar refuse to continue.
    ''' </summary>
    Private Sub ClienteNuevo(Optional ByVal codigo As String = "")
        Dim textoMensaje As String = "Ingrese datos del Nuevo Cliente"
        Dim myClienteRapido As ClienteRapido
        Mensaje(textoMensaje, WinPopup1)
        myClienteRapido = New ClienteRapido
        myClienteRapido.codSucursal = SucCodigo
        myClienteRapido.win = WinPopup1
        myClienteRapido.TextBox1.Text = codigo
        myClienteRapido.TextBox5.Text = codigo
        If myClienteRapido.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = myClienteRapido.TextBox1.Text
            Label3.Text = myClienteRapido.TextBox3.Text + " " + myClienteRapido.TextBox2.Text
        Else
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label3.Text = ""
        End If
        myClienteRapido.Dispose()
    End Sub
#End Region
    ''' <summary>
    ''' For each budget line, it copies the values into the staging controls, calls MakeDataSet to
    ''' append a computed row, and clears the staging controls again. The Finally block rebinds the
    ''' grid, even after an error, and selects the last line.
    ''' </summary>
    Public Sub CargarDetalle()
        LimpiarDetalle()
        Dim ds As DataTable
        ds = presupuesto.DsRecorrerDetalle(vDetalleMesa.Presupuesto)
        dtDetalle.Rows.Clear()
        Try
            For x As Integer = 0 To ds.Rows.Count - 1
                ' The product code goes in the Tag and the barcode in the Text. MakeDataSet reads
                ' both into the row.
                TextBox9.Tag = ds.Rows(x).Item("CODPRODUCTO")
                TextBox9.Text = ds.Rows(x).Item("CODIGOBARRA")
                TextBox10.Text = ds.Rows(x).Item("DesProducto")
                TextBox10.Tag = ds.Rows(x).Item("CODMONEDA")
                ClienteExento = CInt(ds.Rows(x).Item("CLIENTEEXENTO"))
                DecimalProducto()
                ' Must follow the assignment of TextBox10.Tag, because the exchange-rate lookup
                ' uses that currency code.
                CotizacionMonedaProducto()
                TxtMoneda19.TextoSQL(CStr(CDec(ds.Rows(x).Item("IVA"))))
                TxtMoneda20.TextoSQL(CStr(CDec(ds.Rows(x).Item("COHEFICIENTE"))))
                Dim cantidad As Decimal
                cantidad = CDec(ds.Rows(x).Item("CANTIDAD"))
                TxtMoneda3.TextoSQL(CStr(cantidad))
                Dim precioventa As Decimal
                PrecioSinIva = CDec(ds.Rows(x).Item("PRECIOVENTANETO"))
                precioventa = CDec(ds.Rows(x).Item("PRECIOVENTABRUTO"))
                ' An exempt client is charged the net price, without IVA. Any other client is
                ' charged the gross price.
                If ClienteExento = 1 Then
                    TxtMoneda4.TextoSQL(CStr(PrecioSinIva))
                Else
                    TxtMoneda4.TextoSQL(CStr(precioventa))
                End If
                TxtMoneda18.TextoSQL(CStr(CDec(ds.Rows(x).Item("COSTOULTIMO"))))
                TxtMoneda21.TextoSQL(CStr(CDec(ds.Rows(x).Item("DESCUENTO"))))
                Dim Monto As String = TxtMoneda21.Text
                precioventalista = CDec(ds.Rows(x).Item("PRECIOVENTALISTA"))
                TxtMoneda31.TextoSQL(CStr(CDec(ds.Rows(x).Item("COSTOPROMEDIO"))))
                ' MakeDataSet treats a TxtMoneda6 value of "0" as an exempt line. Products with
                ' zero IVA, and every line for an exempt client, therefore go to TxtMoneda5. For
                ' example, a quantity of 2 at 11 with 10% IVA stages 22 in TxtMoneda6.
                If ClienteExento <> 1 Then
                    If ds.Rows(x).Item("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(CStr(Math.Round(precioventa * cantidad, canDecimales)))
                        TxtMoneda6.Text = CStr(0)
                    Else
                        TxtMoneda5.Text = CStr(0)
                        TxtMoneda6.TextoSQL(CStr(Math.Round(precioventa * cantidad, canDecimales)))
                    End If
                Else
                    TxtMoneda5.TextoSQL(CStr(Math.Round(precioventa * cantidad, canDecimales)))
                    TxtMoneda6.Text = CStr(0)
                End If

                comandaNumero = ds.Rows(x).Item("COMANDANUMERO")


                ' A sale code of 0 means the line has not been invoiced and will start checked.
                ' Otherwise the sale code and line number are kept, and the line is marked as
                ' invoiced.
                If Val(ds.Rows(x).Item("CODVENTA")) = 0 Then
                    MakeDataSet(0, 0)
                Else
                    MakeDataSet(CLng(Val(ds.Rows(x).Item("CODVENTA"))), CLng(Val(ds.Rows(x).Item("LINEANUMEROVENTA"))))
                End If
                LimpiarDetalle()
            Next
        Finally
            ' The grid is bound only when rows exist, because an empty table leaves it unbound and
            ' unstyled.
            ds.Rows.Clear()
            MakeDataStyle()
            Try
                If Me.dtDetalle.Rows.Count <> 0 Then
                    dgDetalle.DataSource = dtDetalle
                    dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        seleccionarDetalle()
    End Sub
    ''' <summary>
    ''' Builds the line table. Amounts are typed as strings, and Facturar is a Boolean that also
    ''' allows DBNull as its third state. The table name must match the MappingName set in
    ''' MakeDataStyle.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")
        Dim dc01 = New DataColumn("Lin", GetType(Int64)) '0 numero de codigo del id
        Dim dc02 = New DataColumn("CodProducto", GetType(String))
        Dim dc03 = New DataColumn("CodigoBarra", GetType(String))
        Dim dc04 = New DataColumn("DesProducto", GetType(String))
        Dim dc05 = New DataColumn("CodMoneda", GetType(String))
        Dim dc06 = New DataColumn("Cantidad", GetType(String))
        Dim dc07 = New DataColumn("Precioventabruto", GetType(String))
        Dim dc08 = New DataColumn("Precioventaneto", GetType(String))
        Dim dc09 = New DataColumn("Precioventalista", GetType(String))
        Dim dc10 = New DataColumn("Costopromedio", GetType(String))
        Dim dc11 = New DataColumn("CostoUltimo", GetType(String))
        Dim dc12 = New DataColumn("PorIva", GetType(String))
        Dim dc14 = New DataColumn("PorDesc", GetType(String))
        Dim dc15 = New DataColumn("Porcencomi", GetType(String))
        Dim dc13 = New DataColumn("Descuento", GetType(String))
        Dim dc16 = New DataColumn("Exenta", GetType(String))
        Dim dc17 = New DataColumn("Gravada", GetType(String))
        Dim dc19 = New DataColumn("Iva", GetType(String))
        Dim dc18 = New DataColumn("Total", GetType(String))
        Dim dc20 = New DataColumn("CodVenta", GetType(Int64))
        Dim dc21 = New DataColumn("LineaNumeroVenta", GetType(Int64))
        Dim dc22 = New DataColumn("Facturar", GetType(Boolean))
        Dim dc23 = New DataColumn("ComandaNumero", GetType(String))
        dtDetalle.Columns.Add(dc01)
        dtDetalle.Columns.Add(dc02)
        dtDetalle.Columns.Add(dc03)
        dtDetalle.Columns.Add(dc04)
        dtDetalle.Columns.Add(dc05)
        dtDetalle.Columns.Add(dc06)
        dtDetalle.Columns.Add(dc07)
        dtDetalle.Columns.Add(dc08)
        dtDetalle.Columns.Add(dc09)
        dtDetalle.Columns.Add(dc10)
        dtDetalle.Columns.Add(dc11)
        dtDetalle.Columns.Add(dc12)
        dtDetalle.Columns.Add(dc14)
        dtDetalle.Columns.Add(dc15)
        dtDetalle.Columns.Add(dc13)
        dtDetalle.Columns.Add(dc16)
        dtDetalle.Columns.Add(dc17)
        dtDetalle.Columns.Add(dc19)
        dtDetalle.Columns.Add(dc18)
        dtDetalle.Columns.Add(dc20)
        dtDetalle.Columns.Add(dc21)
        dtDetalle.Columns.Add(dc22)
        dtDetalle.Columns.Add(dc23)
    End Sub
    ''' <summary>
    ''' Reads the staged line from the hidden controls and computes its amounts. Example with
    ''' quantity 2, gross 110, 10% IVA, coefficient 1.1, 10% discount and 0 decimals: Descuento =
    ''' 22, net = 99 / 1.1 = 90, Gravada = 220 and IVA = 2 × 90 × 10 / 100 = 18.
    ''' </summary>
    Private Sub MakeDataSet(ByVal codVenta As Long, ByVal lineaNumeroVenta As Long)
        Dim txtCantidad As Decimal
        Dim txtPrecioVentaBruto As Decimal
        Dim txtPrecioVentaNeto As Decimal
        Dim TxtMonedaExenta, TxtMonedaGravada As Decimal
        Dim txtMonedaIva As Decimal
        Dim descuento As Decimal
        Dim descuentoTotal As Decimal
        Dim txtCostoUltimo As Decimal
        Dim txtCostoPromedio As Decimal
        Dim porcenIva As Decimal
        Dim porcenIva2, porcencomi As Decimal
        Dim porcentajeIva, coeficienteIva, porcentajeDescuento As Decimal
        Dim cocientemoneda, vcotizacion1Venta As Decimal


        txtCantidad = CDec(TxtMoneda3.Text)
        txtPrecioVentaBruto = CDec(TxtMoneda4.Text)
        porcenIva = CDec(TxtMoneda19.Text)
        porcenIva2 = CDec(TxtMoneda20.Text)
        Dim preciosugeridoporc As Decimal = 0

        ' TxtMoneda21 holds the line's DESCUENTO percentage from the budget.
        porcencomi = CDec(TxtMoneda21.Text)
        ' Lines take their IVA percent and coefficient from the product values in
        ' TxtMoneda19/TxtMoneda20, whatever CALCIVA is. An exempt client always gets
        ' zero for both.
        If ClienteExento <> 1 Then
            coeficienteIva = porcenIva2
            porcentajeIva = porcenIva
        Else
            coeficienteIva = 0
            porcentajeIva = 0
        End If
        ' When CALCDESC is 1, the percentage is preciosugeridoporc, which is 0 here, so the line
        ' gets no discount.
        If CALCDESC = 1 Then
            porcentajeDescuento = preciosugeridoporc
        Else
            porcentajeDescuento = porcencomi
        End If
        descuento = (txtPrecioVentaBruto * porcentajeDescuento) / 100
        ' The per-unit discount only reduces the net price, while the rounded quantity-wide
        ' discount is what the row stores and what MakeTotales sums.
        descuentoTotal = Math.Round(((txtCantidad * txtPrecioVentaBruto) * porcentajeDescuento) / 100, canDecimales)
        txtPrecioVentaNeto = txtPrecioVentaBruto - descuento

        If TxtMoneda6.Text = "0" Then
            TxtMonedaExenta = Math.Round(txtCantidad * txtPrecioVentaBruto, canDecimales)
            TxtMonedaGravada = 0
            txtMonedaIva = 0
        Else
            TxtMonedaExenta = 0
            TxtMonedaGravada = Math.Round(txtCantidad * txtPrecioVentaBruto, canDecimales)
            ' Removing the IVA coefficient turns the IVA-inclusive net price into a taxable base,
            ' and the IVA is computed on that base.
            If ClienteExento <> 1 Then txtPrecioVentaNeto = txtPrecioVentaNeto / coeficienteIva
            txtMonedaIva = (txtCantidad * txtPrecioVentaNeto * porcentajeIva) / 100
        End If
        txtPrecioVentaNeto = Math.Round(txtPrecioVentaNeto, canDecimales)
        ' Blank costs become 0 so that the CDec calls below do not fail on empty text.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If
        txtCostoUltimo = CDec(TxtMoneda18.Text)
        txtCostoPromedio = CDec(TxtMoneda31.Text)
        ' Costs in a currency other than codMoneda are multiplied by the staged rate, and the
        ' divisor is fixed at 1. For example, a cost of 2 at a rate of 7000 becomes 14000.
        If TextBox10.Tag <> codMoneda Then
            vcotizacion1Venta = CDec(TxtMoneda15.Text)
            cocientemoneda = 1
            TxtMoneda18.TextoSQL(CStr(Math.Round((((txtCostoUltimo * vcotizacion1Venta) / cocientemoneda)), canDecimales)))
            TxtMoneda31.TextoSQL(CStr(Math.Round((((txtCostoPromedio * vcotizacion1Venta) / cocientemoneda)), canDecimales)))
        End If

        ' The computed amounts are written back so that the row receives the same formatted text.
        TxtMoneda5.TextoSQL(CStr(TxtMonedaExenta))
        TxtMoneda6.TextoSQL(CStr(TxtMonedaGravada))

        Dim row As DataRow
        ' Lin is the 1-based position of the new row. The row is added first and then filled
        ' through its index.
        Dim countAdd As Integer = dtDetalle.Rows.Count + 1
        row = dtDetalle.NewRow
        row.Item("Lin") = countAdd
        dtDetalle.Rows.Add(row)

        dtDetalle.Rows(countAdd - 1).Item("CodProducto") = TextBox9.Tag
        dtDetalle.Rows(countAdd - 1).Item("CodigoBarra") = TextBox9.Text
        dtDetalle.Rows(countAdd - 1).Item("DesProducto") = TextBox10.Text
        dtDetalle.Rows(countAdd - 1).Item("CodMoneda") = TextBox10.Tag
        dtDetalle.Rows(countAdd - 1).Item("Cantidad") = TxtMoneda3.Text
        dtDetalle.Rows(countAdd - 1).Item("precioventabruto") = TxtMoneda4.Text
        dtDetalle.Rows(countAdd - 1).Item("precioventaneto") = txtPrecioVentaNeto
        dtDetalle.Rows(countAdd - 1).Item("precioventalista") = precioventalista
        dtDetalle.Rows(countAdd - 1).Item("Costopromedio") = TxtMoneda31.Text
        dtDetalle.Rows(countAdd - 1).Item("CostoUltimo") = TxtMoneda18.Text
        dtDetalle.Rows(countAdd - 1).Item("PorIva") = porcentajeIva
        dtDetalle.Rows(countAdd - 1).Item("PorDesc") = porcentajeDescuento
        ' The commission percentage is read from the product table, not from a staged field.
        dtDetalle.Rows(countAdd - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        dtDetalle.Rows(countAdd - 1).Item("Descuento") = descuentoTotal
        dtDetalle.Rows(countAdd - 1).Item("Exenta") = TxtMoneda5.Text
        dtDetalle.Rows(countAdd - 1).Item("Gravada") = TxtMoneda6.Text
        dtDetalle.Rows(countAdd - 1).Item("Iva") = txtMonedaIva
        ' The line total is the exempt amount when it is positive, and the taxed amount otherwise.
        If CDec(TxtMoneda5.Text) > 0 Then
            dtDetalle.Rows(countAdd - 1).Item("Total") = TxtMoneda5.Text
        Else
            dtDetalle.Rows(countAdd - 1).Item("Total") = TxtMoneda6.Text
        End If
        dtDetalle.Rows(countAdd - 1).Item("CodVenta") = codVenta
        dtDetalle.Rows(countAdd - 1).Item("LineaNumeroVenta") = lineaNumeroVenta
        If codVenta = 0 Then
            dtDetalle.Rows(countAdd - 1).Item("Facturar") = True
        Else
            dtDetalle.Rows(countAdd - 1).Item("Facturar") = System.DBNull.Value
        End If
        dtDetalle.Rows(countAdd - 1).Item("ComandaNumero") = comandaNumero
        ' Totals are recomputed after each appended row.
        MakeTotales()
    End Sub
    ''' <summary>
    ''' Shows only the number, comanda, product, quantity, price, subtotal and Facturar columns. The
    ''' grid is read-only, so the checkbox changes only through the MouseUp handler.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle()
        ts1.MappingName = "dtDetalle"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        Dim Col2 As DataGridTextBoxColumn
        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "Lin"
        Col2.HeaderText = "N°"
        Col2.Width = 50
        ts1.GridColumnStyles.Add(Col2)

        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "ComandaNumero"
        Col2.HeaderText = "Comanda"
        Col2.Width = 100
        ts1.GridColumnStyles.Add(Col2)


        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "CodigoBarra"
        Col2.HeaderText = "Producto"
        Col2.Width = 150
        ts1.GridColumnStyles.Add(Col2)

        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "DesProducto"
        Col2.HeaderText = ""
        Col2.Width = (Me.Width - 820)
        ts1.GridColumnStyles.Add(Col2)

        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "Cantidad"
        Col2.HeaderText = "Cantidad"
        Col2.Width = 100
        Col2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(Col2)

        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "Precioventabruto"
        Col2.HeaderText = "Precio"
        Col2.Width = 100
        Col2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(Col2)

        Col2 = New DataGridTextBoxColumn
        Col2.MappingName = "Total"
        Col2.HeaderText = "Sub Total"
        Col2.Width = 100
        Col2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(Col2)

        Dim ColBool As New DataGridBoolColumn
        ColBool.MappingName = "Facturar"
        ColBool.HeaderText = "Facturar"
        ColBool.Width = 100
        ColBool.Alignment = HorizontalAlignment.Center
        ' AllowNull lets the DBNull of an invoiced line display as its own state in the checkbox
        ' column.
        ColBool.AllowNull = True
        ts1.GridColumnStyles.Add(ColBool)

        ts1.PreferredRowHeight = 30
        ts1.SelectionBackColor = Color.LightSteelBlue
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)
    End Sub
    ''' <summary>
    ''' Applies the MODIFICAPRECIO setting to the price field and clears one line's staging values.
    ''' CargarDetalle calls it before loading and between rows.
    ''' </summary>
    Private Sub LimpiarDetalle()
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        comandaNumero = ""
    End Sub
    ''' <summary>
    ''' Clears every selection and then selects only the invoiced (DBNull) lines, so they stand out
    ''' after each reload or toggle.
    ''' </summary>
    Private Sub seleccionarDetalle()
        For i = 0 To dtDetalle.Rows.Count() - 1
            dgDetalle.UnSelect(i)
            If IsDBNull(dtDetalle.Rows(i).Item("Facturar")) Then
                dgDetalle.Select(i)
            End If
        Next
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
