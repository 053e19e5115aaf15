' Loads a stored budget into this form, totals its detail lines and suggests a sale price for a
' product. AsignarDataBinds and AsignarDataBindsBuscar read the header row into dtDescripcion,
' copy it into the controls through bindings, clear those bindings, reformat the amount boxes and
' load the detail grid. MakeTotales sums the rows of detPresupuesto into the total boxes and into
' the fields descuentogra and descuentoexe. SugerirPrecio searches the product's price rows in
' priority passes and may apply agregarRecargo. The button and grid handlers only pass control to
' form methods.
Imports MetroFramework

Imports System.Data.SqlClient
Imports Funcion.BaseDato
Imports BD.Conexion
Imports Stock.Configuracion
Imports System.Drawing.Printing

Imports Stock.Clientes
Imports Stock.SentRangoComprobante
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions

Imports Stock.Pedido.Funciones_FE
Imports System.Net.Http

Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

#Region "Metodos"

    ''' <summary>
    ''' Copies the budget row currently selected in dtCodigo into the header controls. Each Binding
    ''' writes its row value into the control when it is added, so the later steps can read values
    ''' such as TextBox17.Tag before the bindings are cleared again.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 holds the budget code used as the key for every later lookup in this method.
        Me.TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODPRESUPUESTO"))
        ' With no current budget code, the header keeps the values it had after the clearing calls
        ' above, and the detail and linked-sale steps are skipped.
        If Me.TextBox1.Text.Trim.Length <> 0 Then
            dtDescripcion = sentPresupuesto.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim))
            Me.TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Me.Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
            Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

            Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

            ' The printer lookup filters on the branch and voucher codes just bound into the Tag
            ' values, together with this machine's IP. Those two Tag bindings must therefore be
            ' added before this call.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " &
                                                   Me.TextBox17.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP" _
                                                    , IpMaquina, EmpCodigo)

            Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRESUPUESTO"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPRESUPUESTO"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

            Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
            Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

            Me.txtFormaCobro.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORCOBRO"))
            Me.txtFormaCobro.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFORCOBRO"))
            Me.lblFormaCobro.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFORCOBRO"))

            Me.txtTipoLista.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
            Me.txtTipoLista.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
            Me.Label39.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))
            Me.RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
            ' Val of an empty or zero MODALIDADPAGO gives 0 and selects RadioButton1. Any other
            ' value selects RadioButton2.
            If Val(RadioButton1.Tag) = 0 Then
                Me.RadioButton1.Checked = True
            Else
                Me.RadioButton2.Checked = True
            End If
            Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
            ' These run after TextBox6 has received the row's currency and before the amount boxes
            ' are bound.
            DecimalMoneda()
            DecimalCotizacion()

            '---MONEDAS---
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
            Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
            Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
            Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
            Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
            Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
            Me.TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
            ' The same two calls that opened the method run again here. Controls keep the values
            ' the bindings wrote, so later edits are not tied to dtDescripcion.
            LimpiarDatabinds()
            LimpiarDatabindsMoneda()

            ' Each amount box passes its own current text back through TextoSQL. Boxes 9 and 12
            ' are not bound above, so they keep whatever they already showed, for example the
            ' results of an earlier MakeTotales.
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
            Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
            Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
            Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
            Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
            Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
            Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
            Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)

            CargarDetalle()
            ' This looks up a sale linked to this budget in VENTASPRESUPUESTO. A positive code
            ' checks CheckBox2 and labels it with that sale's number; otherwise the box is cleared
            ' and shows only "Venta".
            Me.CheckBox2.Tag = funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASPRESUPUESTO", "CODPRESUPUESTO", Me.TextBox1.Text)
            If Me.CheckBox2.Tag > 0 Then
                Me.CheckBox2.Checked = True
                Me.CheckBox2.Text = "Venta Nº " + funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Me.CheckBox2.Tag, EmpCodigo)
            Else
                Me.CheckBox2.Checked = False
                Me.CheckBox2.Text = "Venta"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same header load as AsignarDataBinds, with three differences. It does not rebind
    ''' TextBox1, it does not test TextBox1 for empty, and it empties dtDescripcion before
    ''' reloading. TextBox1 must already hold the code to load. The parameter is not read in the
    ''' body.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Rows are cleared on the table that dtDescripcion holds now, before it is replaced by the
        ' freshly loaded table.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentPresupuesto.DsRecorrerDescripcion(Val(Me.TextBox1.Text.Trim))

        Me.TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        Me.TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Me.Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        Me.TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        ' This lookup depends on the sucursal and comprobante Tags bound just above, as in
        ' AsignarDataBinds.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " &
                                                   Me.TextBox17.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP" _
                                                    , IpMaquina, EmpCodigo)

        Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRESUPUESTO"))
        Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPRESUPUESTO"))
        Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        Me.CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        Me.TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))

        Me.txtFormaCobro.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORCOBRO"))
        Me.txtFormaCobro.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODFORCOBRO"))
        Me.lblFormaCobro.DataBindings.Add(New Binding("Text", dtDescripcion, "DESFORCOBRO"))

        Me.txtTipoLista.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        Me.txtTipoLista.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
        Me.Label39.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))
        Me.RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If
        Me.TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()

        '---MONEDAS---
        Me.TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        Me.TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        Me.TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        ' The bound values stay in the controls after this clearing, as in AsignarDataBinds.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        Me.TxtMoneda17.TextoSQL(Me.TxtMoneda17.Text)

        CargarDetalle()
        Me.CheckBox2.Tag = funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASPRESUPUESTO", "CODPRESUPUESTO", Me.TextBox1.Text)
        If Me.CheckBox2.Tag > 0 Then
            Me.CheckBox2.Checked = True
            Me.CheckBox2.Text = "Venta Nº " + funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Me.CheckBox2.Tag, EmpCodigo)
        Else
            Me.CheckBox2.Checked = False
            Me.CheckBox2.Text = "Venta"
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the header totals from the detail lines in detPresupuesto. The summed IVA is
    ''' shown as tax. The gravada minus that IVA is kept as a dot-decimal string in TxtMoneda8.Tag,
    ''' and the IVA in TxtMoneda11.Tag. The grand total is exenta plus gravada minus discount. The
    ''' method resets and refills the form-level fields descuentogra and descuentoexe.
    ''' </summary>
    Private Sub MakeTotales()
        '********** TOTALES Y SUB TOTALES **********
        Dim recarga As Integer = 1 '->     DECIDE SI MANTIENE EL IMP EN EL TOTAL O EN EL INGRESO.
        descuentogra = 0
        descuentoexe = 0
        Dim TOTALEXENTAS As Decimal
        Dim TOTALGRAVADAS As Decimal
        Dim IVASSIN As Decimal
        Dim TOTALEXENTAS11 As Decimal
        Dim TOTALGRAVADAS11 As Decimal
        Dim IVASCON As Decimal
        Dim TOTALGENERAL As Decimal
        Dim GRAVADA10 As Decimal
        Dim IMPUESTO10 As Decimal
        Dim GRAVADA11 As Decimal
        Dim IMPUESTO11 As Decimal
        Dim INFORMESEGURO1 As String
        Dim INFORMESEGURO2 As String
        Dim TOTALDESCUENTO As Decimal
        Dim TOTALCANTIDAD As Decimal
        Dim VALOR As Decimal
        Dim CANTIDAD As Integer
        Dim CONTADOR As Integer
        Dim cantidadReg As Integer = detPresupuesto.Rows.Count
        ' CONTADOR is incremented before use, so row index CONTADOR - 1 runs from 0 to cantidadReg
        ' - 1. An empty grid leaves every sum at 0.
        While CONTADOR < cantidadReg
            CONTADOR += 1
            VALOR = detPresupuesto.Rows(CONTADOR - 1)("Exenta")
            TOTALEXENTAS += VALOR
            VALOR = detPresupuesto.Rows(CONTADOR - 1)("Gravada")
            TOTALGRAVADAS += VALOR
            VALOR = detPresupuesto.Rows(CONTADOR - 1)("Iva")
            IVASSIN += VALOR
            ' A line's discount counts as taxed when its Iva is above zero; otherwise it counts as
            ' exempt. For example, discounts of 10 on an IVA line and 5 on a zero-IVA line give
            ' descuentogra = 10 and descuentoexe = 5.
            If detPresupuesto.Rows(CONTADOR - 1)("Iva") > 0 Then
                descuentogra += CDec(detPresupuesto.Rows(CONTADOR - 1)("Descuento"))
            Else
                descuentoexe += CDec(detPresupuesto.Rows(CONTADOR - 1)("Descuento"))
            End If
            VALOR = detPresupuesto.Rows(CONTADOR - 1)("Descuento")
            TOTALDESCUENTO += VALOR
            VALOR = detPresupuesto.Rows(CONTADOR - 1)("cantidad")
            TOTALCANTIDAD += VALOR
            VALOR = 0
        End While
        'NETO TOTALES
        TxtMoneda10.TextoSQL(TOTALDESCUENTO)
        TxtMoneda9.TextoSQL(TOTALEXENTAS + TOTALGRAVADAS)
        TxtMoneda7.TextoSQL(TOTALEXENTAS)
        TxtMoneda8.TextoSQL(TOTALGRAVADAS)
        ' The IVA total is rounded once, after summing, to the currency's decimal count. It is not
        ' rounded line by line.
        IVASSIN = Math.Round(IVASSIN, canDecimales)
        ' recarga is fixed at 1 above, and both branches set the same values, so the shown tax
        ' always equals the rounded IVA sum.
        If recarga = 0 Then
            TxtMoneda11.Text = IVASSIN
            TOTALGENERAL = IVASSIN
        Else
            TxtMoneda11.Text = IVASSIN

            TOTALGENERAL = IVASSIN
        End If
        TxtMoneda11.TextoSQL(TOTALGENERAL)
        INFORMESEGURO2 = TOTALGENERAL
        ' The decimal is turned into a string, dots are dropped and commas become dots. With a
        ' comma decimal separator, 1234,56 becomes 1234.56 in the Tag.
        INFORMESEGURO2 = INFORMESEGURO2.Replace(".", "")
        INFORMESEGURO2 = INFORMESEGURO2.Replace(",", ".")
        TxtMoneda11.Tag = INFORMESEGURO2
        ' With recarga = 1, the IVA is taken out of the gravada. For example, gravada 1100 with
        ' IVA 100 gives 1000, stored as "1000" in TxtMoneda8.Tag. The grand total written next
        ' does not subtract IVA: exenta 200, gravada 1100 and discount 50 give 1250.
        If recarga = 1 Then
            GRAVADA11 = TOTALGRAVADAS - TOTALGENERAL
        Else
            GRAVADA11 = TOTALGRAVADAS
        End If
        GRAVADA11 = Math.Round(GRAVADA11, canDecimales)
        INFORMESEGURO1 = GRAVADA11
        INFORMESEGURO1 = INFORMESEGURO1.Replace(".", "")
        INFORMESEGURO1 = INFORMESEGURO1.Replace(",", ".")
        TxtMoneda8.Tag = INFORMESEGURO1

        '---TOTAL
        TxtMoneda12.TextoSQL(TOTALEXENTAS + TOTALGRAVADAS - TOTALDESCUENTO)
    End Sub

    'ESTA FUNCION SE APLICA CUANDO SE ADICIONA UN PRODUCTO EN DETALLE Y SU PRECIO COINCIDE CON LA LISTA DE LA TARJETA
    Private Function agregarRecargo(precio As Decimal, codProducto As Integer) As Decimal
        ' Applies the card surcharge to a price only when the product's PORCENTAJE is below
        ' PORCLIMITE. Math.Round with no digits rounds to a whole number, with midpoints going to
        ' the even number. For example, price 1000 with PORCTARJCRED 10 gives 1100. At or above
        ' the limit, the price is returned unchanged.
        Dim porcentajeRecargo As Decimal = funcion.Validar_Tabla("PORCENTAJE", "PRODUCTOS", "CODPRODUCTO", codProducto, EmpCodigo)
        If (porcentajeRecargo < PORCLIMITE) Then
            agregarRecargo = Math.Round(precio + (precio * (PORCTARJCRED / 100)))
        Else
            agregarRecargo = precio
        End If
    End Function
    ''' <summary>
    ''' Suggests a price for product codigo from its price rows, in five passes of falling
    ''' strictness. The first pass that finds a row sets the price. The result goes to
    ''' PrecioVentaLista and TxtMoneda4. When no row matches in any pass, both receive 0.
    ''' </summary>
    Public Sub SugerirPrecio(codigo As Long, CODIGO_LISTA As Long)

        Dim ort As Integer
        Dim ort1 As Integer
        Dim precio As Decimal
        Dim precioventa As Decimal
        Dim alicuota As Decimal
        Dim precio10 As Decimal
        Dim alicuota10 As Decimal
        Dim codigo_moneda As Long
        Dim dtpr As DataSet
        Dim codlista As Long
        Dim listaPrecio As Long


        listaPrecio = CODIGO_LISTA
        ' The price rows are read per company and branch. Every pass walks this same table from
        ' row 0.
        detPrecio = sentPresupuesto.ProductoPrecio(codigo, EmpCodigo, SucCodigo)
        precio = 0
        ort1 = 1
        ' ort1 is the pass number. Pass 1 needs list, document currency and priority to match.
        ' Pass 2 needs list and currency. Passes 3 and 4 need the list plus the currency in
        ' TextBox15.Tag or TextBox16.Tag. Pass 5 needs only the list.
        While ort1 <= 5
            ort = 0
            While ort <= detPrecio.Rows.Count - 1
                codigo_moneda = detPrecio.Rows(ort)("codmoneda")
                ' Each row sets the precision and exchange rate for its own currency, then writes
                ' its price to txtPrecio. precioventa is read back from that text, so it carries
                ' the formatting txtPrecio applies.
                DecimalPrecio(codigo_moneda)
                CotizacionMonedaPrecio(codigo_moneda)
                Me.txtPrecio.Text = detPrecio.Rows(ort)("precioventa")
                precioventa = Me.txtPrecio.Text
                Dim codTipoLista As Decimal = detPrecio.Rows(ort)("codlista")
                Dim utilizaTarjeta As Short = 0
                ' When the list chosen in txtTipoLista is marked for card surcharge, the search
                ' list is swapped for the product's list from PRECIO, and only a pass 1 match adds
                ' the surcharge. The check repeats for every row, so the swapped list also holds
                ' for all later passes.
                If funcion.Validar_Tabla("RECARGOTARJETA", "TIPOLISTA", "CODLISTA", Me.txtTipoLista.Tag, EmpCodigo) = 1 Then
                    listaPrecio = funcion.Validar_Tabla("CODLISTA", "PRECIO", "CODPRODUCTO", Me.TextBox9.Tag, EmpCodigo)
                    utilizaTarjeta = 1
                End If
                Select Case ort1
                    Case 1
                        ' After a match, ort1 is set to 5 and Exit While leaves the row loop. The
                        ' outer increment then makes ort1 6, which ends the search.
                        If detPrecio.Rows(ort)("codlista") = listaPrecio And detPrecio.Rows(ort)("codmoneda") = Me.TextBox6.Tag And detPrecio.Rows(ort)("codprioridad") = Me.TextBox14.Tag Then
                            Me.txtPrecio.Text = detPrecio.Rows(ort)("precioventa")
                            If (utilizaTarjeta = 1) Then
                                precio = agregarRecargo(Me.txtPrecio.Text, Me.TextBox9.Tag)
                            Else
                                precio = Me.txtPrecio.Text
                            End If
                            ort1 = 5
                            Exit While
                        End If
                    Case 2
                        ' Pass 2 accepts the row in the document currency with any priority, and
                        ' adds no card surcharge.
                        If detPrecio.Rows(ort)("CODLISTA") = listaPrecio And detPrecio.Rows(ort)("codmoneda") = Me.TextBox6.Tag Then
                            Me.txtPrecio.Text = detPrecio.Rows(ort)("precioventa")
                            precio = Me.txtPrecio.Text
                            ort1 = 5
                            Exit While
                        End If
                    Case 3
                        ' Foreign-currency rows are converted as precioventa × TxtMoneda24 ÷
                        ' TxtMoneda1 and adjusted to canDecimales. For example, 10 × 1000 ÷ 1
                        ' gives 10000. A zero in TxtMoneda1 would make this division fail.
                        If detPrecio.Rows(ort)("CODLISTA") = listaPrecio And detPrecio.Rows(ort)("codmoneda") = Me.TextBox15.Tag Then
                            Dim TC1 As Decimal = Me.TxtMoneda1.Text
                            Dim TC24 As Decimal = Me.TxtMoneda24.Text
                            Me.txtPrecio.Text = funcion.Ajuste(((precioventa * TC24) / TC1), canDecimales)
                            precio = Me.txtPrecio.Text
                            ort1 = 5
                            Exit While
                        End If
                    Case 4
                        If detPrecio.Rows(ort)("CODLISTA") = listaPrecio And detPrecio.Rows(ort)("codmoneda") = Me.TextBox16.Tag Then
                            Dim TC1 As Decimal = Me.TxtMoneda1.Text
                            Dim TC24 As Decimal = Me.TxtMoneda24.Text
                            Me.txtPrecio.Text = funcion.Ajuste(((precioventa * TC24) / TC1), canDecimales)
                            precio = Me.txtPrecio.Text
                            ort1 = 5
                            Exit While
                        End If
                    Case 5
                        ' Unlike the other passes, this match does not exit the row loop. Later
                        ' rows of the same list overwrite precio, so the last matching row decides
                        ' the price.
                        If detPrecio.Rows(ort)("CODLISTA") = listaPrecio Then
                            Dim TC1 As Decimal = Me.TxtMoneda1.Text
                            Dim TC24 As Decimal = Me.TxtMoneda24.Text
                            Me.txtPrecio.Text = funcion.Ajuste(((precioventa * TC24) / TC1), canDecimales)
                            precio = Me.txtPrecio.Text
                            ort1 = 5
                        End If
                End Select
                ort = ort + 1
            End While
            ort1 = ort1 + 1
        End While

        ' precio stays 0 if no pass matched. txtPrecio still shows the price of the last row
        ' examined.
        PrecioVentaLista = precio

        TxtMoneda4.Text = precio
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' The toolbar handlers only forward to the form's action methods and add no checks of their
    ''' own.
    ''' </summary>
    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(sender As Object, e As EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' No detail line is handled here. The method only writes the marker "linea" into txtFocus and
    ''' moves focus to it, so the effect depends on that control's own handlers.
    ''' </summary>
    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus out of it. While saving is enabled, focus goes to
    ''' TextBox9; otherwise it goes to the Nuevo button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Marking each key press as handled stops typed characters from reaching the box whenever this
    ''' handler is attached.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub

#End Region

End Class
End Namespace
