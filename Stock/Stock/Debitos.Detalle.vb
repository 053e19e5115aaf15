' Keeps the detail lines of a sale document in the detVentas DataTable inside myDataSet and shows
' them in dgDetalle. agregarDetalle is the entry point: it checks the quantity and price boxes,
' then MakeDataSet works out the exempt, taxed and IVA amounts and writes them to a row, and
' MakeDataStyle rebuilds the grid layout before the inputs are cleared. CargarLinea copies row
' Linea back into the boxes and sets EstadoDetalle to 2, so the next MakeDataSet overwrites that
' row instead of appending one. Form fields Linea, ultimaLinea and EstadoDetalle, plus the text of
' txtFocus, carry this mode between calls.
Imports Funcion.Funcion
Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

#Region "Constantes"   'Estructura de la tabla detVentas
#End Region
#Region "Metodos"
    ''' <summary>
    ''' Reads the detail boxes through implicit conversion to Decimal; agregarDetalle only turns
    ''' empty quantity and price into 0 before calling, so the other boxes must already hold
    ''' numbers. lineaPedido is stored as-is in LINEAPEDIDO.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        Dim cantidad As Decimal
        Dim precio As Decimal
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal
        Dim costo, descuentoIva As Decimal
        cantidad = TxtMoneda3.Text
        precio = TxtMoneda4.Text
        Dim porcDesc As Decimal = TxtMoneda29.Text
        Dim descuento, DescuentoIndividual, PreUnitConIVA, porIva, PreUltimoCostoconIVA, porcentajeComision, porcDescAplicado As Decimal
        gravada = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        costo = TxtMoneda28.Text
        Dim PrecioMinimo As Decimal = TxtMoneda19.Text
        Dim PrecioVentaMinimo As Decimal = TxtMoneda20.Text
        Dim PrecioSugerido As Decimal = TxtMoneda21.Text
        Dim PrecioClienteEspecial As Decimal = TxtMoneda22.Text
        Dim PrecioClientePromocional As Decimal = TxtMoneda23.Text

        ' PreUltimoCostoconIVA becomes the divisor for the unit price and porIva the IVA
        ' percentage. When CALCIVA is 1, a line with zero Gravada takes them from TxtMoneda20/19
        ' and any other line from TxtMoneda23/22; when CALCIVA is not 1, every line uses
        ' TxtMoneda20/19.
        If CType(CALCIVA, Double) = 1 Then

            If CType(TxtMoneda6.Text, Double) = 0 Then
                'Si lo que desea vender es Exento.
                PreUltimoCostoconIVA = PrecioVentaMinimo
                porIva = PrecioMinimo
            Else
                'Si lo que desea vender es Gravado
                PreUltimoCostoconIVA = PrecioClientePromocional
                porIva = PrecioClienteEspecial
            End If

        Else
            PreUltimoCostoconIVA = PrecioVentaMinimo
            porIva = PrecioMinimo
        End If

        porcDescAplicado = porcDesc                 'Decimal 2 enteros y 2 decimales
        ' Only the upper bound is clamped, so a discount above 100% never makes the price
        ' negative; negative values pass through.
        If porcDescAplicado > 100 Then porcDescAplicado = 100

        ' Example: precio 200, porcDesc 10, cantidad 3 gives descuento 20 per unit and
        ' DescuentoIndividual 60 for the line.
        descuento = (precio * porcDescAplicado) / 100            'Descuento por Unidad 
        DescuentoIndividual = (((cantidad * precio) * porcDescAplicado) / 100)          'Descuento Total 

        ' And binds tighter than Or, so this reads (exempt line and discount not 100) Or divisor
        ' 0. A zero divisor therefore always takes the exempt branch, which keeps the division
        ' below from receiving 0.
        If CType(TxtMoneda6.Text, Double) = 0 And porcDesc <> 100 Or PreUltimoCostoconIVA = 0 Then
            ' The unit discount is rounded to canDecimales before multiplying. With canDecimales
            ' 0, precio 200, 10% and cantidad 3: 200 - 20 = 180, times 3 = 540.
            exenta = System.Math.Round(cantidad * (precio - System.Math.Round(((precio * porcDescAplicado) / 100), CType(canDecimales, Integer))), CType(canDecimales, Integer))
            gravada = 0
            iva = 0
            If PreUnitConIVA = 0 Then
                PreUnitConIVA = precio - descuento
            End If
        Else
            exenta = 0
            gravada = System.Math.Round(cantidad * (precio - System.Math.Round(((precio * porcDescAplicado) / 100), CType(canDecimales, Integer))), CType(canDecimales, Integer))
            If PreUnitConIVA = 0 Then
                PreUnitConIVA = precio - descuento
            End If

            ' Example: a net unit price of 180 with divisor 1.1 gives 163.64; with porIva 10 and
            ' cantidad 3, iva = 3 * 163.64 * 10 / 100 = 49.092, rounded to 49.09.
            PreUnitConIVA = System.Math.Round(PreUnitConIVA / PreUltimoCostoconIVA, 2)

            iva = System.Math.Round(cantidad * PreUnitConIVA * porIva / 100, 2)
        End If

        ' Adds the table on first use, so the lookup by name in agregarDetalle finds it.
        If myDataSet.Tables.Contains("detVentas") = False Then
            Call myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        ' The row below copies Exenta and Gravada from these boxes, not from the locals, so these
        ' writes must come first.
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)

        ' Edit mode: Linea is 1-based, so the row is Linea - 1. ultimaLinea keeps the edited line
        ' so agregarDetalle can reselect it, and clearing Linea and EstadoDetalle makes the next
        ' call append.
        If (EstadoDetalle = 2) Then    'En caso de modificar registros
            detVentas.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = PreUnitConIVA
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = iva
            detVentas.Rows(Linea - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = porIva
            detVentas.Rows(Linea - 1).Item("PorDesc") = porcDescAplicado
            detVentas.Rows(Linea - 1).Item("Descuento") = DescuentoIndividual
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0 ' SEAGREGO POR PEDIDOS
            detVentas.Rows(Linea - 1).Item("Porcencomi") = TxtMoneda30.Text 'SEAGREGO
            ' CodProducto and CodMoneda come from Validar_Tabla for columns of PRODUCTOS keyed by
            ' CODIGOBARRA equal to the code in TextBox9, scoped by EmpCodigo.
            detVentas.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
            detVentas.Rows(Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ultimaLinea = Linea
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim intRoxon As Integer
            Dim myRow As DataRow
            ' Lin is numbered count + 1 and the row is added last, so index intRoxon - 1 addresses
            ' the new row.
            intRoxon = detVentas.Rows.Count + 1

            myRow = detVentas.NewRow()
            myRow("Lin") = intRoxon
            detVentas.Rows.Add(myRow)
            detVentas.Rows(intRoxon - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(intRoxon - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(intRoxon - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(intRoxon - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(intRoxon - 1).Item("precioventaneto") = PreUnitConIVA
            detVentas.Rows(intRoxon - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(intRoxon - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(intRoxon - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(intRoxon - 1).Item("Iva") = iva
            detVentas.Rows(intRoxon - 1).Item("PorIva") = porIva
            detVentas.Rows(intRoxon - 1).Item("PorDesc") = porcDescAplicado
            detVentas.Rows(intRoxon - 1).Item("Descuento") = DescuentoIndividual
            detVentas.Rows(intRoxon - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(intRoxon - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(intRoxon - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(intRoxon - 1).Item("Eliminado") = 0 ' SEAGREGO POR PEDIDOS
            detVentas.Rows(intRoxon - 1).Item("Porcencomi") = TxtMoneda30.Text 'SEAGREGO
            detVentas.Rows(intRoxon - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
            detVentas.Rows(intRoxon - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
            detVentas.Rows(intRoxon - 1).Item("LINEAPEDIDO") = lineaPedido
            ' Zero tells agregarDetalle to select the last row.
            ultimaLinea = 0
        End If

        ' Totals are recalculated after every add or edit.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' MappingName must equal the table name or the grid ignores the style; only the columns added
    ''' here are displayed, so fields such as Iva or Descuento stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim myDA As New DataGridTableStyle
        Dim myCMC As DataGridTextBoxColumn
        myDA.MappingName = "detVentas"
        myDA.AlternatingBackColor = Color.LightGray
        myDA.AllowSorting = False

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Lin"
        myCMC.HeaderText = ""
        myCMC.Width = 25
        myDA.GridColumnStyles.Add(myCMC)

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Codigo"
        myCMC.HeaderText = "Codigo"
        myCMC.Width = 100
        myDA.GridColumnStyles.Add(myCMC)

        If Me.WindowState = FormWindowState.Maximized Then
            myCMC = New DataGridTextBoxColumn
            myCMC.MappingName = "Descripcion"
            myCMC.HeaderText = "Descripción"
            ' The description column takes the width left over when maximized; for example, a form
            ' 1280 wide gives 510.
            myCMC.Width = Me.Width - 770
            myDA.GridColumnStyles.Add(myCMC)
        Else
            myCMC = New DataGridTextBoxColumn
            myCMC.MappingName = "Descripcion"
            myCMC.HeaderText = "Descripción"
            myCMC.Width = 200
            myDA.GridColumnStyles.Add(myCMC)
        End If

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Cantidad"
        myCMC.HeaderText = "Cantidad"
        myCMC.Width = 70
        myDA.GridColumnStyles.Add(myCMC)

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "DescuentoLinea"
        myCMC.HeaderText = "Desc.(%)"
        myCMC.Width = 70
        myDA.GridColumnStyles.Add(myCMC)

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Porcencomi"
        myCMC.HeaderText = "Comis.(%)"
        myCMC.Width = 70
        myDA.GridColumnStyles.Add(myCMC)

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Precioventabruto"
        myCMC.HeaderText = "Precio"
        myCMC.Width = 80
        myDA.GridColumnStyles.Add(myCMC)

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Exenta"
        myCMC.HeaderText = "Exenta"
        myCMC.Width = 90
        myDA.GridColumnStyles.Add(myCMC)

        myCMC = New DataGridTextBoxColumn
        myCMC.MappingName = "Gravada"
        myCMC.HeaderText = "Gravada"
        myCMC.Width = 90
        myDA.GridColumnStyles.Add(myCMC)

        myDA.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True

        ' Clearing first keeps repeated calls from stacking styles for the same table.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDA)


    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Requires Linea to be a valid 1-based row number. The Tag keeps codproducto for the codestado
    ''' lookup.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("codproducto")    'Carga el Tag con el codigo del producto
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1).Item("Descripcion")

        Dim Cantidad As Decimal = detVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = Cantidad
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim Porcdesc As Decimal = detVentas.Rows(Linea - 1).Item("DescuentoLinea")
        TxtMoneda29.Text = Porcdesc
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        Dim preciobruti As Decimal

        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CType(TextBox9.Tag, String), EmpCodigo)
        TxtMoneda29.ReadOnly = False 'Siempre lo muestra cuando es llamado
        preciobruti = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        TxtMoneda4.Text = preciobruti
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detVentas.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1).Item("Gravada")

        MakeTotales()
        ' Set last so that the next MakeDataSet overwrites this row.
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()

        ' An empty code stops here with a message and no row is touched.
        If (Me.TextBox9.Text = "") Then
            Mensaje("El codigo ingresado no existe")
            Me.TextBox9.Focus()
        Else

            'Se agrego por si la instrucción y la descripción del campo del detalle esta vacío,
            'pasa un cadena vacía "" al descargar el dataset que es necesario para poder agregar q
            'a esta línea de comando en la rutina para 
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

            ' A zero quantity or price exits before any row is written; "nolimpia" in txtFocus
            ' tells txtFocus_GotFocus not to clear the inputs.
            If CType(TxtMoneda3.Text, Double) = 0 Then
                Mensaje("Ingrese la cantidad")
                Me.txtFocus.Text = "nolimpia"
                Me.TxtMoneda3.Focus()
                Exit Sub
            ElseIf CType(TxtMoneda4.Text, Double) = 0 Then
                Mensaje("Ingrese el Precio de venta")
                Me.txtFocus.Text = "nolimpia"
                Me.TxtMoneda4.Focus()
                Exit Sub
            Else
                MakeDataSet()
            End If

            Call MakeDataStyle()
            Me.dgDetalle.DataSource = Me.myDataSet.tables("detVentas")

            ' Once any row exists, GroupBox2 and GroupBox7 are locked; with no rows the grid is
            ' unbound and its styles removed.
            If detVentas.Rows.Count > 0 Then
                GroupBox2.Enabled = False
                GroupBox7.Enabled = False
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            Call limpiarDetalle()

            ' After an add, ultimaLinea is 0 and becomes the row count, so the last row is
            ' selected; after an edit it holds the edited line. DataGridCell uses a zero-based
            ' row.
            If ultimaLinea = 0 Then
                ultimaLinea = detVentas.Rows.Count
            End If

            Dim dgCurrentCell As New DataGridCell(ultimaLinea - 1, 0)
            Me.dgDetalle.CurrentCell = dgCurrentCell

        End If
    End Sub

    ''' <summary>
    ''' The text of txtFocus works as a command. "linea" is swapped for "agregarNuevoDetalle()"
    ''' before calling agregarDetalle. If that call fails, it leaves "nolimpia" and the handler
    ''' exits. Otherwise the text still matches the second test, so the inputs are cleared again and
    ''' focus returns to the code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If (txtFocus.Text = "linea") Then
            txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If

        If (txtFocus.Text = "agregarNuevoDetalle()") Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If

        ' Reached when the handler is entered with "nolimpia" already set; focus goes back to the
        ' code box without clearing.
        If (txtFocus.Text = "nolimpia") Then
            TextBox9.Focus()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' objeto is late-bound and must expose Location, Width and Height. The six Linea controls are
    ''' brought to the front so they draw above other controls, then shown or hidden by Mostrar and
    ''' placed as a frame reaching 25 pixels above objeto.
    ''' </summary>
    Public Sub MoverLinea(ByVal objeto As Object, ByVal Mostrar As Boolean)

        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        ' Example: objeto at (100,50), 120 by 20. Linea1 sits at (98,25) at 3 by 45 and Linea2 at
        ' (98,69) at 124 by 3. Linea3 sits at (219,48) at 3 by 22 and Linea4 at (204,48) at 15 by
        ' 3. Linea5 sits at (202,25) at 3 by 25 and Linea6 at (98,25) at 104 by 3.
        Linea1.SetBounds((objeto.Location.X - 2), (objeto.Location.Y - 25), 3, 45)
        Linea2.SetBounds((objeto.Location.X - 2), (objeto.Location.Y + 19), (objeto.Width + 4), 3)
        Linea3.SetBounds((objeto.Location.X + objeto.Width - 1), (objeto.Location.Y - 2), 3, (objeto.Height + 2))
        Linea4.SetBounds((objeto.Location.X + objeto.Width - 16), (objeto.Location.Y - 2), 15, 3)
        Linea5.SetBounds((objeto.Location.X + objeto.Width - 18), (objeto.Location.Y - 25), 3, 25)
        Linea6.SetBounds((objeto.Location.X - 2), (objeto.Location.Y - 25), (objeto.Width - 16), 3)
    End Sub

End Class
End Namespace
