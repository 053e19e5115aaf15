Namespace Stock
''' <summary>
''' The main part of the import purchase screen (Movimientos > Compra de Importación opens it),
''' beside its payment and import-costing parts, as the purchase screen (CompraCOPIAconretencion):
''' the header (TextBox8 branch, TextBox2 supplier, TextBox3 voucher, TextBox4 number, Fecha1
''' date, TextBox6 currency with its rates in TxtMoneda1/2, TextBox7 person in charge, TextBox11 expense type, TextBox12 cost centre, TextBox23 payment
''' order), the lines in detCompra (TextBox9 product, TextBox10 description, TxtMoneda3 quantity,
''' TxtMoneda4 cost, TxtMoneda5/6 exempt and taxed amount; the hidden TxtMoneda17 VAT rate,
''' TxtMoneda20 VAT coefficient, TxtMoneda25 average cost, TxtMoneda27 stock, TxtMoneda28 the
''' master's average cost), the totals with their VAT and the save, browse and delete through
''' SentCompraImportacion.CompraImportacion (Insertar, which also adds the lines to the branch's
''' stock, and Eliminar). RadioButton1 is cash, RadioButton2 credit in NumericUpDown1 monthly
''' instalments from Fecha2.
''' </summary>
Partial Public Class CompraImportacion

    Private Sub CompraImportacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sentComprasImportacion = New SentCompraImportacion.CompraImportacion
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        Label36.Text = "Tipo de Gasto"
        Label34.Text = "Centro de Costo"
        For Each oculto As Control In {TextBox1, TxtMoneda15, TxtMoneda17, TxtMoneda20, TxtMoneda24, TxtMoneda25, TxtMoneda27, TxtMoneda28, Panel1, Panel3, Panel4, Panel5, Panel6}
            oculto.Visible = False
        Next
        ' The hidden payment panel's boxes emptied as its hiding empties them: closing validates every box.
        Panel6_VisibleChanged1(Panel6, EventArgs.Empty)
        MakeTable()
        MakeTablePaganza()
        MakeTableFormaPago()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        ' The orders, expenses, their shares per product and the price percentages the purchase carries.
        detOrdenCompra = Tabla("detOrdenCompra", "CODORDENCOMPRA")
        detGastoCompra = Tabla("detGastoCompra", "CODGASTO", "CODMONEDA", "COTIZACION1", "COTIZACION2", "IMPORTE", "AfectaCosto")
        detGastoProductos = Tabla("detGastoProductos", "CODGASTO", "CODPRODUCTO", "PORCENTAJE")
        detProductos = Tabla("detProductos", "CODGASTO", "CODPRODUCTO", "PORCENTAJE")
        detPorcentajePrecio = Tabla("detPorcentajePrecio", "CODTIPOCLIENTE", "PORCENTAJE")
        Limpiar()
        LimpiarDetalle()
        ' The navigation buttons stay as the menu's permissions left them.
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        CargarDatos = True
        VerificarDatos()
    End Sub

    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        detCompra.Columns.Add("Lin", GetType(Long))
        detCompra.Columns.Add("CodProducto", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "CostoBruto", "Costo", "Exenta", "Gravada", "PorIva", "Iva",
                                       "Coheficiente", "UltimoCosto", "FactorPromedio", "CostoPPMaestro", "Costopp", "mayorista", "detalle",
                                       "sugemayo", "sugedeta", "cotizacion", "ActualizarStock", "CostoImportacion"}
            detCompra.Columns.Add(columna, GetType(String))
        Next
    End Sub

    Private Shared Function Tabla(ByVal nombre As String, ByVal ParamArray columnas() As String) As DataTable
        Dim t As New DataTable(nombre)
        For Each columna As String In columnas
            t.Columns.Add(columna, GetType(String))
        Next
        Return t
    End Function

    Private Sub MakeTablePaganza()
        detPaganza = New DataTable("detPaganza")
        detPaganza.Columns.Add("cuota", GetType(Integer))
        detPaganza.Columns.Add("vencimiento", GetType(String))
        detPaganza.Columns.Add("importe", GetType(String))
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detCompra"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        Dim columnas() As String = {"Lin", "Codigo", "Descripcion", "Cantidad", "CostoBruto", "Exenta", "Gravada"}
        Dim titulos() As String = {"N°", "Producto", "", "Cantidad", "Costo", "Exenta", "Gravada"}
        Dim anchos() As Integer = {25, 150, 250, 100, 100, 100, 100}
        For i As Integer = 0 To columnas.Length - 1
            Dim columna As New DataGridTextBoxColumn
            columna.MappingName = columnas(i)
            columna.HeaderText = titulos(i)
            columna.Width = anchos(i)
            If i > 2 Then columna.Alignment = HorizontalAlignment.Right
            estilo.GridColumnStyles.Add(columna)
        Next
        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    Public Sub Limpiar()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, TextBox8, TextBox11, TextBox12, TextBox23,
                                     Label19, Label20, Label21, Label29, Label30, Label32, Label35, TxtMoneda1, TxtMoneda2}
            caja.Text = ""
        Next
        For Each caja As TextBox In {TextBox2, TextBox3, TextBox6, TextBox7, TextBox8, TextBox11, TextBox12}
            caja.Tag = 0
            caja.ReadOnly = False
        Next
        Fecha1.Text = ""
        RadioButton1.Checked = True
        NumericUpDown1.Value = 0
        For Each tabla As DataTable In {detCompra, detPaganza, detOrdenCompra, detGastoCompra, detPorcentajePrecio, detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, detGastoProductos, detProductos}
            If tabla IsNot Nothing Then tabla.Rows.Clear()
        Next
        dgDetalle.DataSource = Nothing
        MakeTotales()
    End Sub

    Private Sub LimpiarDetalle()
        TextBox9.Text = "" : TextBox9.Tag = 0
        TextBox10.Text = "" : TextBox10.Tag = 0
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda17, TxtMoneda20, TxtMoneda25, TxtMoneda27, TxtMoneda28}
            caja.TextoSQL("")
        Next
    End Sub

    Private Sub Botones(ByVal navegar As Boolean)
        For Each b As Control In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    ''' <summary>A new purchase of this machine's branch, dated today, cash, in the default currency.</summary>
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        TextBox8.Tag = SucCodigo
        TextBox8.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label30.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        MonedaPredeterminada()
        Botones(False)
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    ''' <summary>The first missing field stops the save with a message and takes the focus.</summary>
    Private Sub Grabar()
        Dim faltante As Control = Nothing
        If Val(TextBox8.Tag) = 0 Then
            Mensaje("Ingrese una Sucursal", WinPopup1) : faltante = TextBox8
        ElseIf Val(TextBox2.Tag) = 0 Then
            Mensaje("Ingrese un Proveedor", WinPopup1) : faltante = TextBox2
        ElseIf Val(TextBox3.Tag) = 0 Then
            Mensaje("Ingrese un Comprobante", WinPopup1) : faltante = TextBox3
        ElseIf TextBox4.Text = "" Then
            Mensaje("Ingrese el Número de la Factura", WinPopup1) : faltante = TextBox4
        ElseIf Not IsDate(Fecha1.Text) Then
            Mensaje("Ingrese una Fecha", WinPopup1) : faltante = Fecha1
        ElseIf Val(TextBox6.Tag) = 0 Then
            Mensaje("Ingrese una Moneda", WinPopup1) : faltante = TextBox6
        ElseIf TxtMoneda1.ValorDecimal = 0 Or TxtMoneda2.ValorDecimal = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1) : faltante = TxtMoneda1
        ElseIf detCompra.Rows.Count = 0 Then
            Mensaje("El comprobante no contiene lineas de Detalle", WinPopup1) : faltante = TextBox9
        ElseIf RadioButton2.Checked And (NumericUpDown1.Value = 0 Or Not IsDate(Fecha2.Text)) Then
            Mensaje("Ingrese las Cuotas y el Primer Vencimiento", WinPopup1) : faltante = NumericUpDown1
        End If
        If faltante IsNot Nothing Then
            faltante.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text <> "&Grabar" Then Exit Sub
        GenerarCuotas()
        Dim codigo As Long = sentComprasImportacion.Insertar(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox8.Tag), CLng(TextBox2.Tag), CLng(TextBox3.Tag),
                                                            TextBox4.Text, Fecha1.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase,
                                                            TxtMoneda8.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda26.TxtMonedaBase,
                                                            TxtMoneda23.TxtMonedaBase, TextBox7.Text, detCompra, detPaganza, IpMaquina, CLng(Val(TextBox11.Tag)),
                                                            CLng(Val(TextBox12.Tag)), If(RadioButton2.Checked, 1, 0), detOrdenCompra, detGastoCompra, detPorcentajePrecio,
                                                            detFormaPago, dtCheque, dtTarjeta, dtNotaCredito, candecimales, detGastoProductos, TextBox23.Text)
        If codigo = 0 Then
            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
            Exit Sub
        End If
        Mensaje("Registro grabado", WinPopup1)
        Botones(True)
        CargarDatos = True
        VerificarDatos()
        Mostrar(codigo)
    End Sub

    ''' <summary>Credit: the total in NumericUpDown1 equal instalments, a month apart from Fecha2; the last takes the rounding.</summary>
    Private Sub GenerarCuotas()
        detPaganza.Rows.Clear()
        If Not RadioButton2.Checked Then Exit Sub
        Dim cuotas As Integer = CInt(NumericUpDown1.Value)
        Dim total As Decimal = TxtMoneda12.ValorDecimal
        Dim importe As Decimal = Math.Round(total / cuotas, candecimales)
        For i As Integer = 1 To cuotas
            Dim fila As DataRow = detPaganza.NewRow
            fila("cuota") = i
            fila("vencimiento") = CDate(Fecha2.Text).AddMonths(i - 1).ToShortDateString
            fila("importe") = If(i = cuotas, total - importe * (cuotas - 1), importe).ToString("N" & candecimales)
            detPaganza.Rows.Add(fila)
        Next
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra de Importación") = MsgBoxResult.Yes Then
            Limpiar()
            LimpiarDetalle()
            Botones(True)
            CargarDatos = True
            VerificarDatos()
        End If
    End Sub

    ''' <summary>Deletes the purchase shown and takes its lines back out of the branch's stock.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra de Importación") = MsgBoxResult.Yes Then
            If sentComprasImportacion.Eliminar(CLng(TextBox1.Text), detCompra, CLng(TextBox8.Tag), EmpCodigo, CLng(TextBox3.Tag), UsuCodigo, CLng(TextBox6.Tag),
                                         TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.Text, TextBox4.Text) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado", WinPopup1)
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = sentComprasImportacion.DsRecorrerCodigo(EmpCodigo).Copy
            CargarDatos = False
            Mover(Integer.MaxValue)
        End If
    End Sub

    ''' <summary>Moves along the company's purchases by paso (the position stays within the rows) and shows the one there.</summary>
    Private Sub Mover(ByVal paso As Integer)
        VerificarDatos()
        Dim lista As BindingManagerBase = BindingContext(dtCodigo)
        If lista.Count = 0 Then Exit Sub
        lista.Position = CInt(Math.Max(0, Math.Min(lista.Count - 1, CLng(lista.Position) + paso)))
        Mostrar(CLng(dtCodigo.Rows(lista.Position)("CODCOMPRA")))
    End Sub

    ''' <summary>The header, lines and instalments of a purchase.</summary>
    Private Sub Mostrar(ByVal codigo As Long)
        Dim cabecera As DataTable = sentComprasImportacion.DsRecorrerDescripcion(codigo)
        If cabecera Is Nothing OrElse cabecera.Rows.Count = 0 Then Exit Sub
        Dim f As DataRow = cabecera.Rows(0)
        TextBox1.Text = codigo
        TextBox8.Tag = f("CODSUCURSAL") : TextBox8.Text = f("NUMSUCURSAL") & "" : Label30.Text = f("DESSUCURSAL") & ""
        TextBox2.Tag = f("CODPROVEEDOR") : TextBox2.Text = f("NUMPROVEEDOR") & "" : Label19.Text = f("NOMBREPROVEEDOR") & ""
        TextBox3.Tag = f("CODCOMPROBANTE") : TextBox3.Text = f("NUMTIPOCOMPRO") & "" : Label20.Text = f("DESCOMPROBANTE") & ""
        TextBox4.Text = f("NUMCOMPRA") & ""
        Fecha1.Text = f("FECHACOMPRA") & ""
        TextBox6.Tag = f("CODMONEDA") : TextBox6.Text = f("NUMMONEDA") & "" : Label21.Text = f("DESMONEDA") & ""
        TextBox7.Text = f("NUMRESPONSABLE") & "" : Label29.Text = f("DESRESPONSABLE") & ""
        TextBox11.Tag = f("CODTIPOGASTODET") : TextBox11.Text = f("TIPOGASTODET") & "" : Label35.Text = f("DESTIPOGASTO") & ""
        TextBox12.Tag = f("CODCENTRO") : TextBox12.Text = f("NUMCENTRO") & "" : Label32.Text = f("DESCENTRO") & ""
        TextBox23.Text = f("NROORDEN") & ""
        RadioButton2.Checked = Val(f("MODALIDADPAGO") & "") = 1
        RadioButton1.Checked = Not RadioButton2.Checked
        DecimalMoneda()
        TxtMoneda1.TextoSQL(f("COTIZACION1") & "")
        TxtMoneda2.TextoSQL(f("COTIZACION2") & "")
        detCompra.Rows.Clear()
        For Each l As DataRow In sentComprasImportacion.DsRecorrerDetalle(codigo).Rows
            TextBox9.Tag = l("CODPRODUCTO") : TextBox9.Text = l("CODIGOBARRA") & ""
            TextBox10.Text = l("DESPRODUCTO") & ""
            TxtMoneda3.TextoSQL(l("CANTIDADCOMPRA") & "")
            TxtMoneda4.TextoSQL(l("COSTOBRUTO") & "")
            TxtMoneda17.TextoSQL(l("IVA") & "")
            TxtMoneda20.TextoSQL(l("COHEFICIENTE") & "")
            TxtMoneda25.TextoSQL(l("COSTOPROMEDIO") & "")
            TxtMoneda28.TextoSQL(l("COSTOPROMEDIOMAESTRO") & "")
            Importes()
            MakeDataSet(Val(l("ACTUALIZARSTOCK") & ""))
        Next
        LimpiarDetalle()
        MakeDataStyle()
        dgDetalle.DataSource = detCompra
        detPaganza.Rows.Clear()
        For Each c As DataRow In sentComprasImportacion.DsRecorrerCuotas(codigo).Rows
            detPaganza.Rows.Add(c("CUOTA"), c("VENCIMIENTO") & "", CDec(c("IMPORTE")).ToString("N" & candecimales))
        Next
        NumericUpDown1.Value = detPaganza.Rows.Count
        MakeTotales()
    End Sub

    ''' <summary>The default currency of the company (the first by PRIORIDAD), its decimals and rates of the purchase's date.</summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim f As DataRow = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables(0).Rows(0)
            TextBox6.Tag = f("CODMONEDA") : TextBox6.Text = f("NUMMONEDA") & "" : Label21.Text = f("DESMONEDA") & ""
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0 : TextBox6.Text = "" : Label21.Text = ""
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim f As DataRow = funcion.Moneda_Cotizacion(EmpCodigo, CLng(Val(TextBox6.Tag)), Fecha1.Text).Tables(0).Rows(0)
            TxtMoneda1.TextoSQL(f("Cotizacion1Compra") & "")
            TxtMoneda2.TextoSQL(f("Cotizacion2Compra") & "")
        Catch ex As Exception
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        End Try
        If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
            Mensaje("No existe una cotización cargada para la fecha " & Fecha1.Text & " , por favor ingrese una", WinPopup1)
        End If
    End Sub

    ''' <summary>A currency with no decimals shows whole amounts; any other shows CANDECIMALESIMPORTE places.</summary>
    Private Sub DecimalMoneda()
        decimales = Val(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo))
        candecimales = If(decimales = 0, 0, CInt(Val(CANDECIMALESIMPORTE)))
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda11, TxtMoneda12, TxtMoneda23, TxtMoneda26, TxtMoneda30, TxtMoneda31}
            caja.TxtMonedaDecimales = candecimales
        Next
    End Sub

    ''' <summary>
    ''' The product typed in TextBox9 (an active one, not yet in the lines): its description, last
    ''' cost, VAT, average cost and the branch's stock.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Or Not cmdGrabar.Enabled Then Exit Sub
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo de producto no existe", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        If detCompra.Select("CodProducto = " & CLng(TextBox9.Tag)).Length > 0 Then
            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        Dim datos As DataTable = sentComprasImportacion.ProductoDatos(CLng(TextBox9.Tag))
        If datos.Rows.Count = 0 Then
            Mensaje("El producto no tiene cargado su IVA", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        Dim f As DataRow = datos.Rows(0)
        TextBox10.Text = f("DESPRODUCTO") & ""
        TextBox10.Tag = f("CODMONEDA")
        CotizacionMonedaProducto()
        ' Its last cost in the purchase's currency: 4.620 guaraníes are 0,63 at 7.300 a dollar.
        TxtMoneda4.TextoSQL(If(IsDBNull(f("ULTIMOCOSTO")), "", CStr(f("ULTIMOCOSTO") / Cambio())))
        TxtMoneda17.TextoSQL(f("PORCENTAJEIVA") & "")
        TxtMoneda20.TextoSQL(f("COHEFICIENTE") & "")
        TxtMoneda28.TextoSQL(f("COSTOPP") & "")
        TxtMoneda27.TextoSQL(sentComprasImportacion.ProductoSucursal(CLng(TextBox9.Tag), CLng(Val(TextBox8.Tag))))
        actualizarStock = If(Val(f("ACTUALIZARSTOCK") & "") = 0, 0, 1)
    End Sub

    Private Sub Cantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated, TxtMoneda4.Validated
        If cmdGrabar.Enabled And TxtMoneda3.Text <> "" And TxtMoneda4.Text <> "" Then Importes()
    End Sub

    ''' <summary>Quantity times cost, exempt when the product bears no VAT, else taxed (VAT included).</summary>
    Private Sub Importes()
        Dim importe As Decimal = Math.Round(TxtMoneda3.ValorDecimal * TxtMoneda4.ValorDecimal, candecimales)
        TxtMoneda5.TextoSQL(If(TxtMoneda17.ValorDecimal = 0, importe, 0))
        TxtMoneda6.TextoSQL(If(TxtMoneda17.ValorDecimal = 0, 0, importe))
    End Sub

    Public Sub AgregarDetalle()
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        ElseIf TxtMoneda3.ValorDecimal <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf TxtMoneda4.ValorDecimal <= 0 Then
            Mensaje("Ingrese el Costo", WinPopup1)
            TxtMoneda4.Focus()
            Exit Sub
        End If
        Importes()
        ' The new average cost, in the product's currency: the stock at the master's average cost plus what is bought at its cost.
        Dim stock As Decimal = Math.Max(TxtMoneda27.ValorDecimal, 0)
        Dim cantidad As Decimal = TxtMoneda3.ValorDecimal
        TxtMoneda25.TextoSQL((stock * TxtMoneda28.ValorDecimal + cantidad * TxtMoneda4.ValorDecimal * Cambio()) / (stock + cantidad))
        MakeDataSet(actualizarStock, Cambio())
        MakeDataStyle()
        dgDetalle.DataSource = detCompra
        dgDetalle.CurrentCell = New DataGridCell(detCompra.Rows.Count - 1, 0)
        LimpiarDetalle()
        ' The currency stays as it is once lines were taken in it.
        TextBox6.ReadOnly = True
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The line of the entry boxes, its amounts as the shown text that SentCompras reads, and the VAT that the taxed amount includes.
    ''' cambio (Cambio) takes its last cost into the product's currency, and its average cost (TxtMoneda25, in the product's currency)
    ''' back into the purchase's as its factor.
    ''' </summary>
    Private Sub MakeDataSet(ByVal stock As Integer, Optional ByVal cambio As Decimal = 1)
        Dim poriva As Decimal = TxtMoneda17.ValorDecimal
        Dim coeficiente As Decimal = If(TxtMoneda20.ValorDecimal = 0, 1, TxtMoneda20.ValorDecimal)
        Dim iva As Decimal = If(poriva = 0, 0, Math.Round(TxtMoneda6.ValorDecimal / coeficiente * poriva / 100, candecimales))
        Dim fila As DataRow = detCompra.NewRow
        fila("Lin") = detCompra.Rows.Count + 1
        fila("CodProducto") = TextBox9.Tag
        fila("Codigo") = TextBox9.Text
        fila("Descripcion") = TextBox10.Text
        fila("Cantidad") = TxtMoneda3.Text
        fila("CostoBruto") = TxtMoneda4.Text
        fila("Costo") = TxtMoneda4.Text
        fila("UltimoCosto") = CStr(TxtMoneda4.ValorDecimal * cambio)
        fila("Exenta") = TxtMoneda5.Text
        fila("Gravada") = TxtMoneda6.Text
        fila("PorIva") = TxtMoneda17.Text
        fila("Coheficiente") = TxtMoneda20.Text
        fila("Iva") = iva.ToString("N" & candecimales)
        fila("FactorPromedio") = CStr(TxtMoneda25.ValorDecimal / cambio)
        fila("Costopp") = CStr(TxtMoneda25.ValorDecimal)
        fila("CostoPPMaestro") = If(TxtMoneda28.Text = "", "0", TxtMoneda28.Text)
        fila("sugemayo") = "0"
        fila("sugedeta") = "0"
        fila("cotizacion") = TxtMoneda1.Text
        fila("ActualizarStock") = CStr(stock)
        fila("CostoImportacion") = TxtMoneda4.Text
        detCompra.Rows.Add(fila)
        MakeTotales()
    End Sub

    ''' <summary>Exempt and taxed totals, the VAT at 5% and 10%, the taxable base and the total of the invoice.</summary>
    Private Sub MakeTotales()
        Dim exenta, gravada, iva5, iva10 As Decimal
        If detCompra IsNot Nothing Then
            For Each fila As DataRow In detCompra.Rows
                exenta += CDec(fila("Exenta"))
                gravada += CDec(fila("Gravada"))
                If CDec(fila("PorIva")) = 5 Then iva5 += CDec(fila("Iva")) Else iva10 += CDec(fila("Iva"))
            Next
        End If
        TxtMoneda7.TextoSQL(exenta)
        TxtMoneda8.TextoSQL(gravada)
        TxtMoneda9.TextoSQL(exenta + gravada)
        TxtMoneda31.TextoSQL(iva5)
        TxtMoneda30.TextoSQL(iva10)
        TxtMoneda11.TextoSQL(iva5 + iva10)
        TxtMoneda26.TextoSQL(0)
        TxtMoneda23.TextoSQL(gravada - iva5 - iva10)
        TxtMoneda12.TextoSQL(exenta + gravada)
    End Sub

    Private Sub EliminarDetalle()
        If detCompra.Rows.Count = 0 OrElse dgDetalle.CurrentRowIndex < 0 Then Exit Sub
        detCompra.Rows.RemoveAt(dgDetalle.CurrentRowIndex)
        For i As Integer = 0 To detCompra.Rows.Count - 1
            detCompra.Rows(i)("Lin") = i + 1
        Next
        MakeTotales()
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If Val(TextBox6.Tag) = 0 Then
            MonedaPredeterminada()
        ElseIf cmdGrabar.Enabled Then
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "NUMRESPONSABLE", "RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox11, Label35, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox12, Label32, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        If cmdGrabar.Enabled And IsDate(Fecha1.Text) Then MonedaCotizacion()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mover(Integer.MinValue)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Mover(-1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Mover(1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Mover(Integer.MaxValue)
    End Sub

    ''' <summary>A purchase looked up by its number in the F9 list.</summary>
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("COMPRAS", "NUMCOMPRA", "CODCOMPRA", "NUMCOMPRA", "Buscar Compra", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then Mostrar(Campo_clave_tablas)
    End Sub

    ''' <summary>Enter moves to the next field, as Tab does; on the cost of a line it adds the line.</summary>
    Private Sub Campos_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox8.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress,
            TextBox6.KeyPress, TxtMoneda1.KeyPress, TxtMoneda2.KeyPress, TextBox7.KeyPress, TextBox11.KeyPress, TextBox12.KeyPress, TextBox23.KeyPress, TextBox9.KeyPress,
            TxtMoneda3.KeyPress, TxtMoneda4.KeyPress
        If e.KeyChar <> ChrW(Keys.Enter) Then Exit Sub
        e.Handled = True
        If sender Is TxtMoneda4 Then
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            AgregarDetalle()
        Else
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click, Volcar2.Click
        AgregarDetalle()
    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click, Borrar2.Click
        EliminarDetalle()
    End Sub





    Private Sub DecimalCotizacion()
        Dim d As Integer = If(funcion.DecimalPrincipal(EmpCodigo), CInt(Val(CANDECIMALESIMPORTE)), 0)
        TxtMoneda1.TxtMonedaDecimales = d
        TxtMoneda2.TxtMonedaDecimales = d
    End Sub








    ''' <summary>The grid of the panel shown: 0 instalments, 1 purchase orders, 2 expenses, 3 price percentages.</summary>
    Private Sub MostrarDataGrid(ByVal tipo As Integer)
        Dim grilla As DataGrid = {DgCuotas, dgOrdenCompra, dgGastoCompra, dgPorcentajePrecio}(tipo)
        Dim tabla As DataTable = {detPaganza, detOrdenCompra, detGastoCompra, detPorcentajePrecio}(tipo)
        grilla.DataSource = If(tabla.Rows.Count = 0, Nothing, tabla)
    End Sub

    ''' <summary>The rate of the product's currency (TextBox10.Tag) shown in the decimals of the company's rates.</summary>
    Private Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = If(funcion.DecimalPrincipal(EmpCodigo), CInt(Val(CANDECIMALESIMPORTE)), 0)
    End Sub

    ''' <summary>The sale rate of the product's currency on the purchase's date (TxtMoneda15); 1 when there is none.</summary>
    Private Sub CotizacionMonedaProducto()
        Try
            TxtMoneda15.TextoSQL(funcion.Moneda_Cotizacion(EmpCodigo, CLng(Val(TextBox10.Tag)), Fecha1.Text).Tables(0).Rows(0)("Cotizacion1Venta") & "")
        Catch ex As Exception
            TxtMoneda15.TextoSQL("1")
        End Try
    End Sub

    ''' <summary>A unit of the purchase's currency (TextBox6.Tag, its rate in TxtMoneda1) in the product's (TextBox10.Tag, its rate in TxtMoneda15): 7.300 guaraníes a dollar; 1 in the product's own currency or with no rate.</summary>
    Private Function Cambio() As Decimal
        If Val(TextBox10.Tag & "") = Val(TextBox6.Tag & "") Or TxtMoneda1.ValorDecimal = 0 Or TxtMoneda15.ValorDecimal = 0 Then Return 1
        Return TxtMoneda1.ValorDecimal / TxtMoneda15.ValorDecimal
    End Function

    ''' <summary>Every product of the lines takes a share (PORCENTAJE, 0 until given) of the expense in TextBox16.</summary>
    Private Sub AgregarGastoProducto()
        If Val(TextBox16.Tag) = 0 Then Exit Sub
        For Each linea As DataRow In detCompra.Rows
            If detGastoProductos.Select("CODGASTO = '" & CLng(TextBox16.Tag) & "' AND CODPRODUCTO = '" & CLng(linea("CodProducto")) & "'").Length = 0 Then
                detGastoProductos.Rows.Add(CStr(CLng(TextBox16.Tag)), CStr(CLng(linea("CodProducto"))), "0")
                detProductos.Rows.Add(CStr(CLng(TextBox16.Tag)), CStr(CLng(linea("CodProducto"))), "0")
            End If
        Next
        dgProductos.DataSource = detGastoProductos
        AgregarNuevoProducto()
    End Sub

    Private Sub AgregarNuevoProducto()
        TextBox20.Text = "" : TextBox20.Tag = 0
        TxtMoneda40.Text = ""
    End Sub

End Class
End Namespace
