Imports VB = Microsoft.VisualBasic

Namespace Stock
''' <summary>
''' The detail of the purchase return, as the sales return (DevolucionFE) keeps its own: the lines in
''' detDevolucion (cost, VAT and discount as formatted text, the columns that
''' SentDevolucionCompra.insertar reads), the product entry boxes (TextBox9 code, TextBox10
''' description, TxtMoneda3 quantity, TxtMoneda4 cost, TxtMoneda5/6 exempt and taxed amount; the
''' hidden TxtMoneda14 average cost, 18 last cost, 19 VAT rate, 20 VAT coefficient, 21 discount),
''' the purchase's lines in dtCompra when the return names a purchase, and the credit of a purchase
''' bought on credit.
''' </summary>
Partial Public Class DevolucionCompra

    Dim sentCompra As New SentCompra.Compra
    Dim dtDatos As New DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        sentDevolucion = New SentDevolucionCompra.DevolucionCompra
        MakeTable()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub MakeTable()
        detDevolucion = New DataTable("detDevolucion")
        detDevolucion.Columns.Add("Lin", GetType(Long))
        detDevolucion.Columns.Add("Codigo", GetType(String))
        detDevolucion.Columns.Add("Descripcion", GetType(String))
        detDevolucion.Columns.Add("Cantidad", GetType(String))
        detDevolucion.Columns.Add("CostoBruto", GetType(String))
        detDevolucion.Columns.Add("CostoNeto", GetType(String))
        detDevolucion.Columns.Add("Exenta", GetType(String))
        detDevolucion.Columns.Add("Gravada", GetType(String))
        detDevolucion.Columns.Add("Eliminado", GetType(Short))
        detDevolucion.Columns.Add("CodProducto", GetType(Long))
        detDevolucion.Columns.Add("Iva", GetType(String))
        detDevolucion.Columns.Add("PorIva", GetType(String))
        detDevolucion.Columns.Add("PorDesc", GetType(String))
        detDevolucion.Columns.Add("CostoPromedio", GetType(String))
        detDevolucion.Columns.Add("UltimoCosto", GetType(String))
        detDevolucion.Columns.Add("Descuento", GetType(String))
        detDevolucion.Columns.Add("CodMoneda", GetType(Long))
        detDevolucion.Columns.Add("Porcencomi", GetType(String))
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detDevolucion"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        Dim columnas() As String = {"Lin", "Codigo", "Descripcion", "Cantidad", "CostoBruto", "Exenta", "Gravada"}
        Dim titulos() As String = {"N°", "Producto", "", "Cantidad", "Costo", "Exenta", "Gravada"}
        Dim anchos() As Integer = {25, 150, Me.Width - 745, 100, 100, 100, 100}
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

    Private Sub LimpiarDetalle()
        TextBox9.Text = ""
        TextBox9.Tag = 0
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        canCompra = 0
        cantidadDevuelta = 0
    End Sub

    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The product typed in TextBox9: an active product, and, when the return names a purchase,
    ''' one of the purchase's lines with some quantity left to return, at the purchase's cost.
    ''' Otherwise the product's last cost is offered.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Or cmdGrabar.Enabled = False Then Exit Sub
        TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
        If Val(TextBox9.Tag) = 0 Then
            Mensaje("El codigo de producto no existe", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        For Each fila As DataRow In detDevolucion.Rows
            If fila("Codigo") = TextBox9.Text Then
                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Next
        dtDatos = sentDevolucion.ProductoDatos(CLng(TextBox9.Tag))
        If dtDatos.Rows.Count = 0 Then
            Mensaje("El producto no tiene cargados su IVA y su descuento", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
        TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
        DecimalCotizacionProducto()
        CotizacionMonedaProducto()
        TxtMoneda18.TextoSQL(CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO")))
        TxtMoneda14.TextoSQL(CDec(dtDatos.Rows(0).Item("COSTOPP")))
        TxtMoneda21.TextoSQL(CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO")))
        TxtMoneda19.TextoSQL(CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA")))
        TxtMoneda20.TextoSQL(CDec(dtDatos.Rows(0).Item("COHEFICIENTE")))
        If Val(TextBox7.Tag) = 0 Then
            TxtMoneda4.TextoSQL(CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO")))
            Exit Sub
        End If
        Dim linea() As DataRow = dtCompra.Select("CODPRODUCTO = " & CLng(TextBox9.Tag))
        If linea.Length = 0 Then
            Mensaje("El producto no está en la Factura de Compra", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        canCompra = CDec(linea(0)("CANTIDADCOMPRA"))
        cantidadDevuelta = sentDevolucion.cantidad_devuelta(CLng(TextBox7.Tag), CLng(TextBox9.Tag))
        If canCompra - cantidadDevuelta <= 0 Then
            Mensaje("Este producto ya fue completamente devuelto", WinPopup1)
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        TxtMoneda3.TextoSQL(canCompra - cantidadDevuelta)
        TxtMoneda4.TextoSQL(CDec(linea(0)("COSTOUNITARIO")))
        TxtMoneda19.TextoSQL(CDec(linea(0)("IVA")))
        TxtMoneda14.TextoSQL(CDec(linea(0)("COSTOPROMEDIO")))
        Importes()
    End Sub

    ''' <summary>
    ''' Quantity and cost give the line's amount, exempt when the product bears no VAT; no more than
    ''' what is left of the purchase's line can be returned.
    ''' </summary>
    Private Sub Cantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated, TxtMoneda4.Validated
        If cmdGrabar.Enabled = False Or TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        If canCompra - cantidadDevuelta > 0 AndAlso CDec(TxtMoneda3.Text) > canCompra - cantidadDevuelta Then
            Mensaje("La cantidad ingresada es mayor al saldo", WinPopup1)
            TxtMoneda3.TextoSQL(canCompra - cantidadDevuelta)
        End If
        Importes()
    End Sub

    Private Sub Importes()
        Dim importe As Decimal = Math.Round(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), Candecimales)
        If CDec(Val(TxtMoneda19.Text)) = 0 Then
            TxtMoneda5.TextoSQL(importe)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda5.Text = 0
            TxtMoneda6.TextoSQL(importe)
        End If
    End Sub

    Public Sub AgregarDetalle()
        If TextBox9.Text = "" Or Val(TextBox9.Tag) = 0 Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpiar"
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Costo", WinPopup1)
            txtFocus.Text = "nolimpiar"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        Importes()
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detDevolucion
        dgDetalle.CurrentCell = New DataGridCell(detDevolucion.Rows.Count - 1, 0)
        LimpiarDetalle()
        ' The currency and the purchase stay as they are once lines were taken from them.
        TextBox6.ReadOnly = True
        TxtMoneda1.ReadOnly = True
        TextBox7.ReadOnly = True
        TextBox8.ReadOnly = True
    End Sub

    ''' <summary>
    ''' The line of the entry boxes: the discount of the product (or the general one of
    ''' TxtMoneda17 when CALCDESC is 1) off the cost, and the VAT that the taxed amount includes.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim costo As Decimal = CDec(TxtMoneda4.Text)
        Dim poriva As Decimal = CDec(Val(TxtMoneda19.Text))
        Dim coeficiente As Decimal = CDec(TxtMoneda20.Text)
        Dim descuento As Decimal = If(CALCDESC = "1", CDec(Val(TxtMoneda17.TxtMonedaBase)), CDec(Val(TxtMoneda21.TxtMonedaBase)))
        Dim neto As Decimal = costo - costo * descuento / 100
        Dim descuentototal As Decimal = Math.Round(cantidad * costo * descuento / 100, Candecimales)
        Dim importe As Decimal = Math.Round(cantidad * (costo - Math.Round(costo * descuento / 100, Candecimales)), Candecimales)
        Dim iva As Decimal = 0
        If poriva <> 0 Then
            If coeficiente = 0 Then coeficiente = 1
            iva = Math.Round(cantidad * neto / coeficiente * poriva / 100, Candecimales)
        End If
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda14.Text = "" Then TxtMoneda14.Text = "0"
        Dim fila As DataRow = detDevolucion.NewRow
        fila("Lin") = detDevolucion.Rows.Count + 1
        fila("CodProducto") = TextBox9.Tag
        fila("Codigo") = TextBox9.Text
        fila("Descripcion") = TextBox10.Text
        fila("Cantidad") = TxtMoneda3.Text
        fila("CostoBruto") = TxtMoneda4.Text
        fila("CostoNeto") = Math.Round(neto, Candecimales)
        fila("Exenta") = If(poriva = 0, importe, 0)
        fila("Gravada") = If(poriva = 0, 0, importe)
        fila("Iva") = iva
        fila("PorIva") = poriva
        fila("PorDesc") = descuento
        fila("Descuento") = descuentototal
        fila("UltimoCosto") = TxtMoneda18.Text
        fila("CostoPromedio") = TxtMoneda14.Text
        fila("Eliminado") = 0
        fila("Porcencomi") = "0"
        fila("CodMoneda") = TextBox10.Tag
        detDevolucion.Rows.Add(fila)
        MakeTotales()
    End Sub

    ''' <summary>
    ''' tipo 0: the saved return in TextBox1; else: every line of the purchase (dtCompra) with
    ''' quantity left to return.
    ''' </summary>
    Private Sub CargarDetalle(ByVal tipo As Byte)
        LimpiarDetalle()
        detDevolucion.Rows.Clear()
        If tipo = 0 Then
            For Each fila As DataRow In sentDevolucion.DsRecorrerDetalle(Val(TextBox1.Text)).Rows
                TextBox9.Tag = fila("CODPRODUCTO")
                TextBox9.Text = fila("CODIGOBARRA")
                TextBox10.Text = fila("DESPRODUCTO")
                TextBox10.Tag = fila("CODMONEDA")
                TxtMoneda19.TextoSQL(CDec(fila("IVA")))
                TxtMoneda20.TextoSQL(CDec(fila("COHEFICIENTE")))
                TxtMoneda21.TextoSQL(CDec(fila("DESC")))
                TxtMoneda18.TextoSQL(CDec(fila("COSTOULTIMO")))
                TxtMoneda14.TextoSQL(CDec(fila("COSTOPROMEDIO")))
                TxtMoneda3.TextoSQL(CDec(fila("CANTIDADDEVUELTA")))
                TxtMoneda4.TextoSQL(CDec(fila("COSTOBRUTO")))
                MakeDataSet()
            Next
        Else
            For Each fila As DataRow In dtCompra.Rows
                Dim saldo As Decimal = CDec(fila("CANTIDADCOMPRA")) - sentDevolucion.cantidad_devuelta(CLng(TextBox7.Tag), CLng(fila("CODPRODUCTO")))
                If saldo > 0 Then
                    TextBox9.Tag = fila("CODPRODUCTO")
                    TextBox9.Text = fila("CODIGOBARRA")
                    TextBox10.Text = fila("DESPRODUCTO")
                    TextBox10.Tag = fila("CODMONEDA")
                    dtDatos = sentDevolucion.ProductoDatos(CLng(fila("CODPRODUCTO")))
                    If dtDatos.Rows.Count > 0 Then
                        TxtMoneda18.TextoSQL(CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO")))
                        TxtMoneda21.TextoSQL(CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO")))
                    End If
                    TxtMoneda19.TextoSQL(CDec(fila("IVA")))
                    TxtMoneda20.TextoSQL(CDec(fila("COHEFICIENTE")))
                    TxtMoneda14.TextoSQL(CDec(fila("COSTOPROMEDIO")))
                    TxtMoneda3.TextoSQL(saldo)
                    TxtMoneda4.TextoSQL(CDec(fila("COSTOUNITARIO")))
                    MakeDataSet()
                End If
            Next
            If detDevolucion.Rows.Count = 0 Then Mensaje("La Factura ya fue completamente devuelta", WinPopup1)
        End If
        LimpiarDetalle()
        MakeTotales()
        If detDevolucion.Rows.Count <> 0 Then
            MakeDataStyle()
            dgDetalle.DataSource = detDevolucion
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The lines of the purchase in TextBox7.Tag, which the products typed are checked against; all
    ''' of them may be taken into the return at once.
    ''' </summary>
    Private Sub CargarDetalleCompra()
        dtCompra = New DataTable("Compra")
        Dim lector As SqlClient.SqlDataReader = sentCompra.drDetalle(CLng(TextBox7.Tag))
        Try
            dtCompra.Load(lector)
        Finally
            lector.Close()
        End Try
        If VB.MsgBox("¿Desea agregar todo el detalle de la Factura?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
            CargarDetalle(1)
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then Exit Sub
        Dim hti As DataGrid.HitTestInfo = dgDetalle.HitTest(e.X, e.Y)
        If hti.Row >= 0 Then
            Linea = hti.Row + 1
            dgDetalle.Select(hti.Row)
        End If
    End Sub

    ''' <summary>
    ''' The line picked in the grid (Linea), or, with none picked, the whole detail.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If VB.MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
                detDevolucion.Rows.RemoveAt(Linea - 1)
                For i As Integer = 0 To detDevolucion.Rows.Count - 1
                    detDevolucion.Rows(i)("Lin") = i + 1
                Next
            End If
            Linea = 0
        ElseIf VB.MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.Yes Then
            detDevolucion.Rows.Clear()
        End If
        MakeTotales()
        If detDevolucion.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox6.ReadOnly = False
            TxtMoneda1.ReadOnly = False
            TextBox7.ReadOnly = False
            TextBox8.ReadOnly = False
        End If
        agregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' F9 opens the product search.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "",
                                     "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    ''' <summary>
    ''' A return of a purchase bought on credit (MODALIDADPAGO 1) that still owes something may be
    ''' credited to it: the credit note is recorded as a payment of the supplier (PAGANZAS, which
    ''' Eliminar then finds) that lowers the purchase's installments. True unless that fails.
    ''' </summary>
    Private Function Aplicacion() As Boolean
        If Val(TextBox7.Tag) = 0 Then Return True
        If funcion.Validar_Tabla("MODALIDADPAGO", "COMPRAS", "CODCOMPRA", TextBox7.Tag, EmpCodigo) <> 1 Then Return True
        If sentDevolucion.SaldoFactura(CLng(TextBox7.Tag)) = 0 Then Return True
        If VB.MsgBox("¿Desea aplicar esta Devolución al saldo de la Factura de Compra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.No Then Return True
        Return sentDevolucion.AplicarFactura(CLng(TextBox7.Tag), UsuCodigo, CLng(TextBox11.Tag), EmpCodigo, CLng(TextBox2.Tag), CLng(TextBox3.Tag),
                                             TextBox4.Text.Trim, Fecha1.FechaCadena, CLng(TextBox6.Tag), CDec(TxtMoneda1.Text), CDec(TxtMoneda12.Text))
    End Function

End Class
End Namespace
