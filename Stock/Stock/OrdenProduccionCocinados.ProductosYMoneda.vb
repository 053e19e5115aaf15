Namespace Stock
''' <summary>
''' Orden de Producción de Cocinados: what its files call and lack, as its copies (the pasta and
''' factory orders) keep it, over its data class (SentOrdenProduccion.OrdenProduccionCocinados): its
''' tables, the recipe's product (one a order) and its raw materials (DsMateriaPrima, each from the
''' order's branch where its stock there covers it, else from a branch still to be given), its
''' branch, its currency and its printout.
''' </summary>
Partial Public Class OrdenProduccionCocinados

    Private codSucursalPertenece As Long

    Private Sub OrdenProduccionCocinados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sentOrdenProduccion = New SentOrdenProduccion.OrdenProduccionCocinados
        dtProductos = New DataTable("dtProductos")
        dtProductos.Columns.Add("LIN", GetType(Long))
        dtProductos.Columns.Add("CODPRODUCTO", GetType(Long))
        dtProductos.Columns.Add("CODRECETA", GetType(Long))
        dtMateriaPrima = New DataTable("dtMateriaPrima")
        dtMateriaPrima.Columns.Add("LIN", GetType(Long))
        dtMateriaPrima.Columns.Add("CODPRODUCTO", GetType(Long))
        dtMateriaPrima.Columns.Add("CODSUCURSAL", GetType(Long))
        For Each columna In {"CODIGOBARRA", "PRODUCTO", "CANTIDAD", "COSTO", "TOTAL"}
            dtProductos.Columns.Add(columna, GetType(String))
            dtMateriaPrima.Columns.Add(columna, GetType(String))
        Next
        dtMateriaPrima.Columns.Add("SUCURSAL", GetType(String))
        AgregarNuevosProductos()
        AgregarNuevaMateriaPrima()
        Botones(Me, True)
    End Sub

    ''' <summary>The recipe's product typed, as the order's line, with its raw materials.</summary>
    Private Sub AgregarProductos()
        If Pantallas.Falta(TextBox9.Text = "", "Ingrese Fórmula", TextBox9, TxtMoneda3.Text = "" OrElse TxtMoneda3.Text = "0", "Ingrese la cantidad a producir", TxtMoneda3,
                           TxtMoneda4.Text = "" OrElse TxtMoneda4.Text = "0", "El producto ingresado no tiene costo", TxtMoneda4) Then Exit Sub
        MakeDatasetProductos()
        MakeStyleProductos()
        dgProductos.DataSource = dtProductos
        dtMateriaPrima.Rows.Clear()
        For Each materia As DataRow In sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Fecha1.FechaCadena, CODPOLLITO, CODPOLLO, Val(TextBox10.Tag)).Rows
            Dim fila As DataRow = dtMateriaPrima.NewRow
            fila("LIN") = dtMateriaPrima.Rows.Count + 1
            fila("CODPRODUCTO") = materia("CODPRODUCTO")
            fila("CODIGOBARRA") = materia("CODIGOBARRA")
            fila("PRODUCTO") = materia("PRODUCTO")
            fila("CANTIDAD") = CStr(Math.Round(CDec(materia("CANTIDAD")), 5))
            fila("COSTO") = CStr(Math.Round(CDec(materia("COSTOPROMEDIO")), 5))
            fila("TOTAL") = CStr(Math.Round(CDec(materia("CANTIDAD")) * CDec(materia("COSTOPROMEDIO")), 5))
            Dim alcanza As Boolean = Not IsDBNull(materia("STOCK")) AndAlso CDec(materia("STOCK")) >= CDec(materia("CANTIDAD"))
            fila("CODSUCURSAL") = If(alcanza, Val(TextBox2.Tag), 0)
            fila("SUCURSAL") = If(alcanza, Label2.Text, "")
            dtMateriaPrima.Rows.Add(fila)
        Next
        dgMateriaPrima.DataSource = dtMateriaPrima
        SeleccionarMateriaPrima()
        AgregarNuevosProductos()
    End Sub

    ''' <summary>The order's product (one an order): a new line, or the line being changed (estadoDetalle 2).</summary>
    Private Sub MakeDatasetProductos()
        Dim fila As DataRow
        If estadoDetalle = 2 AndAlso dtProductos.Rows.Count > 0 Then
            fila = dtProductos.Rows(0)
        Else
            fila = dtProductos.NewRow
            fila("LIN") = dtProductos.Rows.Count + 1
            dtProductos.Rows.Add(fila)
        End If
        estadoDetalle = 0
        fila("CODPRODUCTO") = Val(TextBox9.Tag)
        fila("CODRECETA") = Val(TextBox10.Tag)
        fila("CODIGOBARRA") = TextBox9.Text
        fila("PRODUCTO") = TextBox10.Text
        fila("CANTIDAD") = TxtMoneda3.Text
        fila("COSTO") = TxtMoneda4.Text
        fila("TOTAL") = TxtMoneda5.Text
        TxtMoneda9.TextoSQL(dtProductos.Rows.Cast(Of DataRow).Sum(Function(f) CDec(f("TOTAL"))))
    End Sub

    Private Sub MakeStyleProductos()
        EstiloProductos(dgProductos, ({"CODIGOBARRA", "Producto", 150}), ({"PRODUCTO", "", Me.Width - 520}), ({"CANTIDAD", "Cantidad", 100}), ({"COSTO", "Costo", 100}), ({"TOTAL", "Total", 100}))
    End Sub

    Private Sub AgregarNuevosProductos()
        Vaciar(TextBox9, TextBox10, TextBox15, TxtMoneda3, TxtMoneda4, TxtMoneda5)
        If cmdGrabar.Enabled Then TextBox9.Focus() Else cmdNuevo.Focus()
    End Sub

    ''' <summary>Empties the raw material's branch and quantity fields.</summary>
    Private Sub AgregarNuevaMateriaPrima()
        Vaciar(TextBox6, Label15, TextBox14, Label20, TxtMoneda6, TxtMoneda7, TxtMoneda10)
    End Sub

    ''' <summary>Selects the raw materials that no branch supplies yet (branch 0), so that one is given.</summary>
    Private Sub SeleccionarMateriaPrima()
        SinSucursal(dgMateriaPrima, dtMateriaPrima)
    End Sub

    ''' <summary>Prints the order of the voucher and number shown on the voucher's printer of this machine, after asking.</summary>
    Private Sub Imprimir()
        Dim codOrden As Long = funcion.Validar_Tabla("CODORDENPROD", "ORDENPRODCOCINADO", "CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMEROOP", TextBox4.Text, EmpCodigo)
        ImprimirOrdenProduccion(Function() informe.ImpOrdenProduccionCocinados(codOrden, canDecimalesRedondeo), WinPopup1)
    End Sub

    ''' <summary>The company's default currency and its rate for the order's date.</summary>
    Private Sub MonedaPredeterminada()
        If MonedaOrdenPredeterminada(TextBox8, Label11, WinPopup1) Then MonedaCotizacion()
    End Sub

    ''' <summary>The currency's selling rates for the order's date; a message when it has none.</summary>
    Private Sub MonedaCotizacion()
        DecimalMoneda()
        CotizacionOrden(TextBox8, Fecha1, TxtMoneda1, TxtMoneda2, WinPopup1)
    End Sub

    ''' <summary>The decimals of the rates (the company's) and of the amounts (the currency's).</summary>
    Private Sub DecimalMoneda()
        canDecimalesRedondeo = DecimalesOrden(TextBox8, TxtMoneda1, TxtMoneda2, TxtMoneda5, TxtMoneda9)
    End Sub

End Class
End Namespace
