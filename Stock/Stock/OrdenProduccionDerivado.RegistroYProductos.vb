Namespace Stock
''' <summary>
''' Orden de Producción de Derivados: what its files call and lack, over its data class
''' (SentOrdenProduccionDerivado.OrdenProduccionDerivado): its start, colours and buttons, an empty
''' and a new order, its save, print, deletion, moves and search (as its copy
''' OrdenProduccionPreMezclaDerivados keeps them), the binding of a saved order, its tables, the
''' formula's product (one an order) and its raw materials (as the cooked goods' order takes them:
''' DsMateriaPrima of the order's date, each from the order's branch where its stock there covers
''' it, else from a branch still to be given), and its currency.
''' </summary>
Partial Public Class OrdenProduccionDerivado

    Private Sub OrdenProduccionDerivado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Botones(Me, True)
        CargarDatos = True
    End Sub

    Private Sub Configuraciones()
        Colores(Me, TopLeftColor, BottomRightColor, False)
    End Sub

    Private Sub OrdenProduccionDerivado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Colores(Me, TopLeftColor, BottomRightColor, True)
    End Sub

    Private Sub Refrescar(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged, Me.Resize
        Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    ''' <summary>This button prints the order shown.</summary>
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Imprimir()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mover(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        VerificarDatos()
        Mover(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        VerificarDatos()
        Mover(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        VerificarDatos()
        Mover(dtCodigo.Rows.Count - 1)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>The add and delete images of the line show their second image while the pointer is over them.</summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarProductos()
    End Sub

    ''' <summary>Takes the order's product (its one line) and its raw materials out.</summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        If dtProductos.Rows.Count = 0 OrElse MsgBox("¿Desea eliminar este detalle?", vbYesNo + vbQuestion, "Orden de Producción") <> vbYes Then Exit Sub
        dtProductos.Rows.Clear()
        dtMateriaPrima.Rows.Clear()
        TxtMoneda9.Text = ""
        estadoDetalle = 0
        AgregarNuevosProductos()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Down Then TextBox3.Focus()
    End Sub

    ''' <summary>An empty order: its header, its product and raw materials.</summary>
    Private Sub Limpiar()
        SinEnlaces(Me, False)
        SinEnlaces(Me, True)
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox7, TextBox8, TextBox15, Label2, Label4, Label7, Label11, TxtMoneda1, TxtMoneda2, TxtMoneda9)
        Fecha1.Text = ""
        dtProductos.Rows.Clear()
        dtMateriaPrima.Rows.Clear()
        AgregarNuevosProductos()
        AgregarNuevaMateriaPrima()
        estadoDetalle = 0
        cmdGrabar.Text = ""
    End Sub

    ''' <summary>A new order in the session's branch, the default currency and today's date.</summary>
    Private Sub Nuevo()
        Limpiar()
        Botones(Me, False)
        cmdGrabar.Text = "&Grabar"
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox3.Focus()
    End Sub

    ''' <summary>Saves the new order when its header and lines are complete and its raw materials have their branches, and prints it.</summary>
    Private Sub Grabar()
        If Pantallas.Falta(TextBox2.Text = "", "Ingrese una Sucursal", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3,
                           Val(TextBox5.Tag) = 0, "Ingrese un Proveedor", TextBox5, Fecha1.Text.Trim = "", "Ingrese una fecha", Fecha1,
                           TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = "0", "Ingrese una cotizacion", TxtMoneda1,
                           dtProductos.Rows.Count = 0 OrElse dtMateriaPrima.Rows.Count = 0, "El comprobante no contiene lineas de detalle", TextBox9,
                           dtMateriaPrima.Select("CODSUCURSAL = 0").Length > 0, "Hay materia prima sin sucursal asignada", TextBox6) Then Exit Sub
        If cmdGrabar.Text <> "&Grabar" Then Exit Sub
        Dim codigo As Long = sentOrdenProduccion.Insertar(Val(TextBox2.Tag), codSucursalPertenece, Val(TextBox3.Tag), Val(TextBox5.Tag), Fecha1.FechaCadena, TextBox7.Text,
                                                          Val(TextBox8.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProductos, dtMateriaPrima, IpMaquina,
                                                          UsuCodigo, EmpCodigo)
        If codigo = 0 Then
            Mensaje("El registro no se ha guardado", WinPopup1)
            Exit Sub
        End If
        Mensaje("Registro guardado correctamente", WinPopup1)
        AsignarDataBindsBuscar(codigo)
        Botones(Me, True)
        CargarDatos = True
        Imprimir()
    End Sub

    Private Sub Cancelar()
        Limpiar()
        Botones(Me, True)
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>Deletes the order shown, after asking, when its date is after the closing date.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", vbYesNo + vbQuestion, "Orden de Producción") <> vbYes Then Exit Sub
        If sentOrdenProduccion.Eliminar(Val(TextBox1.Text), TextBox4.Text, Val(TextBox2.Tag), Val(TextBox3.Tag), Val(TextBox5.Tag), Fecha1.FechaCadena, TextBox7.Text,
                                        Val(TextBox8.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProductos, dtMateriaPrima, IpMaquina, UsuCodigo, EmpCodigo) Then
            Mensaje("Registro eliminado correctamente", WinPopup1)
            Limpiar()
            CargarDatos = True
            VerificarDatos()
        Else
            Mensaje("El registro no se ha eliminado", WinPopup1)
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>The company's orders, loaded again after a save or a deletion.</summary>
    Private Sub VerificarDatos()
        If Not CargarDatos Then Exit Sub
        dtCodigo = sentOrdenProduccion.DsRecorrerCodigo(EmpCodigo).Copy()
        CargarDatos = False
    End Sub

    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        BindingContext(dtCodigo).Position = posicion
        AsignarDataBindsBuscar(dtCodigo.Rows(BindingContext(dtCodigo).Position)("CODORDENPRODUCCION"))
    End Sub

    ''' <summary>Finds an order by its number and voucher, and shows it.</summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("ORDENPRODUCCIONDERIVADO OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE", "CAST(OP.NUMEROOP AS VARCHAR(9)) +'/'+ RTRIM(T.DESCOMPROBANTE)",
                                       "OP.CODORDENPRODUCCION", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Orden Produccion", "OP.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If Val(MdBuscador.Campo_clave_tablas) = 0 Then Exit Sub
        AsignarDataBindsBuscar(Val(MdBuscador.Campo_clave_tablas))
    End Sub

    ''' <summary>Shows the saved order given: its header, its product and its raw materials with their branches.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal codOrden As Long)
        Limpiar()
        dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(codOrden)
        If dtDescripcion.Rows.Count = 0 Then Exit Sub
        Dim f As DataRow = dtDescripcion.Rows(0)
        TextBox1.Text = CStr(codOrden)
        For Each c In {({TextBox2, Label2, "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL"}), ({TextBox3, Label4, "CODCOMPROBANTE", "NUMCOMPROBANTE", "DESCOMPROBANTE"}),
                       ({TextBox5, Label7, "CODPROVEEDOR", "NUMPROVEEDOR", "PROVEEDOR"}), ({TextBox8, Label11, "CODMONEDA", "NUMMONEDA", "DESMONEDA"})}
            CType(c(0), Control).Tag = f(CStr(c(2)))
            CType(c(0), Control).Text = f(CStr(c(3))) & ""
            CType(c(1), Control).Text = f(CStr(c(4))) & ""
        Next
        TextBox2_Validated(Nothing, Nothing)
        TextBox4.Text = f("NUMERO") & ""
        Fecha1.Text = f("FECHA") & ""
        TextBox7.Text = f("OBSERVACION") & ""
        DecimalMoneda()
        TxtMoneda1.TextoSQL(f("COTIZACION1"))
        TxtMoneda2.TextoSQL(f("COTIZACION2"))
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)
        For Each p As DataRow In sentOrdenProduccion.DsRecorrerProductos(codOrden).Rows
            NuevaLinea(dtProductos, "CODPRODUCTO", p("CODPRODUCTO"), "CODFORMULA", p("CODFORMULA"), "CODIGOBARRA", p("CODIGOBARRA"), "PRODUCTO", p("PRODUCTO"),
                  "CANTIDAD", p("CANTIDAD"), "COSTO", p("COSTO"), "TOTAL", Math.Round(CDec(p("CANTIDAD")) * CDec(p("COSTO")), canDecimalesRedondeo))
        Next
        For Each m As DataRow In sentOrdenProduccion.DsRecorrerMateriaPrima(codOrden).Rows
            NuevaLinea(dtMateriaPrima, "CODPRODUCTO", m("CODPRODUCTO"), "CODSUCURSAL", m("CODSUCURSAL"), "SUCURSAL", m("DESSUCURSAL"), "CODIGOBARRA", m("CODIGOBARRA"),
                  "PRODUCTO", m("PRODUCTO"), "CANTIDAD", m("CANTIDAD"), "COSTO", m("COSTOPROMEDIO"), "TOTAL", Math.Round(CDec(m("CANTIDAD")) * CDec(m("COSTOPROMEDIO")), 5))
        Next
        MakeStyleProductos()
        dgProductos.DataSource = dtProductos
        dgMateriaPrima.DataSource = dtMateriaPrima
        TxtMoneda9.TextoSQL(dtProductos.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TOTAL"))))
    End Sub

    ''' <summary>A new line of the table (its LIN the next), with the columns and values given as pairs.</summary>
    Private Shared Sub NuevaLinea(ByVal tabla As DataTable, ByVal ParamArray valores() As Object)
        Dim fila As DataRow = tabla.NewRow
        fila("LIN") = tabla.Rows.Count + 1
        For n As Integer = 0 To valores.Length - 2 Step 2
            fila(CStr(valores(n))) = valores(n + 1)
        Next
        tabla.Rows.Add(fila)
    End Sub

    Private Sub MakeTableProductos()
        dtProductos = TablaOrden("dtProductos", "CODFORMULA")
    End Sub

    Private Sub MakeTableMateriaPrima()
        dtMateriaPrima = TablaOrden("dtMateriaPrima", "CODSUCURSAL")
        dtMateriaPrima.Columns.Add("SUCURSAL", GetType(String))
    End Sub

    ''' <summary>The lines of an order: LIN, the product, the code column given, its barcode, description, quantity, cost and total.</summary>
    Private Shared Function TablaOrden(ByVal nombre As String, ByVal codigo As String) As DataTable
        Dim tabla As New DataTable(nombre)
        tabla.Columns.Add("LIN", GetType(Long))
        tabla.Columns.Add("CODPRODUCTO", GetType(Long))
        tabla.Columns.Add(codigo, GetType(Long))
        For Each columna In {"CODIGOBARRA", "PRODUCTO", "CANTIDAD", "COSTO", "TOTAL"}
            tabla.Columns.Add(columna, GetType(String))
        Next
        Return tabla
    End Function

    ''' <summary>The formula's product typed, as the order's line (one an order), with its raw materials for the order's date.</summary>
    Private Sub AgregarProductos()
        If Pantallas.Falta(TextBox9.Text = "", "Ingrese Fórmula", TextBox9, TxtMoneda3.Text = "" OrElse TxtMoneda3.Text = "0", "Ingrese la cantidad a producir", TxtMoneda3,
                           TxtMoneda4.Text = "" OrElse TxtMoneda4.Text = "0", "El producto ingresado no tiene costo", TxtMoneda4) Then Exit Sub
        dtProductos.Rows.Clear()
        NuevaLinea(dtProductos, "CODPRODUCTO", Val(TextBox9.Tag), "CODFORMULA", Val(TextBox10.Tag), "CODIGOBARRA", TextBox9.Text, "PRODUCTO", TextBox10.Text,
              "CANTIDAD", TxtMoneda3.Text, "COSTO", TxtMoneda4.Text, "TOTAL", TxtMoneda5.Text)
        estadoDetalle = 0
        TxtMoneda9.Text = TxtMoneda5.Text
        MakeStyleProductos()
        dgProductos.DataSource = dtProductos
        dtMateriaPrima.Rows.Clear()
        For Each materia As DataRow In sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Fecha1.FechaCadena, CODPOLLITO, CODPOLLO, Val(TextBox10.Tag)).Rows
            Dim alcanza As Boolean = Not IsDBNull(materia("STOCK")) AndAlso CDec(materia("STOCK")) >= CDec(materia("CANTIDAD"))
            NuevaLinea(dtMateriaPrima, "CODPRODUCTO", materia("CODPRODUCTO"), "CODSUCURSAL", If(alcanza, Val(TextBox2.Tag), 0), "SUCURSAL", If(alcanza, Label2.Text, ""),
                  "CODIGOBARRA", materia("CODIGOBARRA"), "PRODUCTO", materia("PRODUCTO"), "CANTIDAD", Math.Round(CDec(materia("CANTIDAD")), 5),
                  "COSTO", Math.Round(CDec(materia("COSTOPROMEDIO")), 5), "TOTAL", Math.Round(CDec(materia("CANTIDAD")) * CDec(materia("COSTOPROMEDIO")), 5))
        Next
        dgMateriaPrima.DataSource = dtMateriaPrima
        SeleccionarMateriaPrima()
        AgregarNuevosProductos()
    End Sub

    Private Sub MakeStyleProductos()
        EstiloProductos(dgProductos, ({"CODIGOBARRA", "Producto", 150}), ({"PRODUCTO", "", Me.Width - 520}), ({"CANTIDAD", "Cantidad", 100}), ({"COSTO", "Costo", 100}), ({"TOTAL", "Total", 100}))
    End Sub

    Private Sub AgregarNuevosProductos()
        Vaciar(TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5)
        If cmdGrabar.Enabled Then TextBox9.Focus() Else cmdNuevo.Focus()
    End Sub

    ''' <summary>Empties the raw material's branch, product and quantity fields.</summary>
    Private Sub AgregarNuevaMateriaPrima()
        Vaciar(TextBox6, Label15, TextBox14, Label20, TxtMoneda6, TxtMoneda7, TxtMoneda10, TxtMoneda11)
    End Sub

    ''' <summary>Selects the raw materials that no branch supplies yet (branch 0), so that one is given.</summary>
    Private Sub SeleccionarMateriaPrima()
        SinSucursal(dgMateriaPrima, dtMateriaPrima)
    End Sub

    ''' <summary>Prints the order shown on the voucher's printer of this machine, after asking.</summary>
    Private Sub Imprimir()
        ImprimirOrdenProduccion(Function() informe.ImpOrdenProduccionDerivado(Val(TextBox1.Text), canDecimalesRedondeo), WinPopup1)
    End Sub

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
