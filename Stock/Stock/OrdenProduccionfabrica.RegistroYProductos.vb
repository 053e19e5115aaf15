Namespace Stock
''' <summary>
''' Orden de Producción de Fábrica: what its files call and lack, as its copy OrdenProduccionPasta
''' keeps it, over its data class (SentOrdenProduccionFabrica.OrdenProduccionFabrica): its tables,
''' an empty and a new order, its save, deletion, moves and search, the binding of an order, its
''' branch, its currency, its totals and its printout.
''' </summary>
Partial Public Class OrdenProduccionfabrica

    Private CargarDatos As Boolean = True
    Private dtCodigo As DataTable
    Private dtDescripcion As New DataTable
    Private dtMoneda As DataTable

    Private Sub OrdenProduccionfabrica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sentOrdenProduccion = New SentOrdenProduccionFabrica.OrdenProduccionFabrica
        MakeTableProductos()
        MakeTableMateriaPrima()
        Limpiar()
        Botones(Me, True)
    End Sub

    ''' <summary>An empty order: its header, its products and raw materials, and their totals.</summary>
    Public Sub Limpiar()
        SinEnlaces(Me, False)
        SinEnlaces(Me, True)
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox7, TextBox8, Label2, Label4, Label7, Label11, TxtMoneda1, TxtMoneda2, TxtMoneda8, TxtMoneda9, TxtMoneda10)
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

    ''' <summary>Saves the new order when its header and lines are complete, and prints it.</summary>
    Private Sub Grabar()
        If Pantallas.Falta(TextBox2.Text = "", "Ingrese una Sucursal", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3,
                           Val(TextBox5.Tag) = 0, "Ingrese un Proveedor", TextBox5, Fecha1.Text.Trim = "", "Ingrese una fecha", Fecha1,
                           TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = "0", "Ingrese una cotizacion", TxtMoneda1,
                           dtProductos.Rows.Count = 0 OrElse dtMateriaPrima.Rows.Count = 0, "El comprobante no contiene lineas de detalle", TextBox9) Then Exit Sub
        If cmdGrabar.Text <> "&Grabar" Then Exit Sub
        Dim codigo As Long = sentOrdenProduccion.Insertar(Val(TextBox2.Tag), codSucursalPertenece, Val(TextBox3.Tag), Val(TextBox5.Tag), Fecha1.FechaCadena, TextBox7.Text,
                                                          Val(TextBox8.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProductos, dtMateriaPrima, IpMaquina,
                                                          UsuCodigo, EmpCodigo)
        If codigo = 0 Then
            Mensaje("El registro no se ha guardado", WinPopup1)
            Exit Sub
        End If
        Mensaje("Registro guardado correctamente", WinPopup1)
        TextBox1.Text = CStr(codigo)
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
        dtCodigo = sentOrdenProduccion.DsRecorrerCodigo(EmpCodigo)
        CargarDatos = False
    End Sub

    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        BindingContext(dtCodigo).Position = posicion
        SinEnlaces(Me, False)
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODORDENPRODUCCION"))
        AsignarDataBindsBuscar(Val(TextBox1.Text))
    End Sub

    Private Sub Primero()
        Mover(0)
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Mover(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Mover(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Mover(dtCodigo.Rows.Count - 1)
    End Sub

    ''' <summary>Finds an order by its number and voucher, and shows it.</summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("ORDENPRODUCCIONFABRICA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE", "CAST(OP.NUMEROOP AS VARCHAR(9)) +'/'+ RTRIM(T.DESCOMPROBANTE)",
                                       "OP.CODORDENPRODUCCION", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Orden Produccion", "OP.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If Val(MdBuscador.Campo_clave_tablas) = 0 Then Exit Sub
        TextBox1.Text = MdBuscador.Campo_clave_tablas
        AsignarDataBindsBuscar(Val(TextBox1.Text))
    End Sub

    ''' <summary>Shows the order whose code TextBox1 holds: its header, then its products and raw materials.</summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        SinEnlaces(Me, False)
        dtDescripcion = sentOrdenProduccion.DsRecorrerDescripcion(parametro_busqueda)
        For Each enlace In {({TextBox2, "Tag", "CODSUCURSAL"}), ({TextBox2, "Text", "NUMSUCURSAL"}), ({Label2, "Text", "DESSUCURSAL"}),
                            ({TextBox3, "Tag", "CODCOMPROBANTE"}), ({TextBox3, "Text", "NUMCOMPROBANTE"}), ({Label4, "Text", "DESCOMPROBANTE"}),
                            ({TextBox4, "Text", "NUMERO"}), ({TextBox5, "Tag", "CODPROVEEDOR"}), ({TextBox5, "Text", "NUMPROVEEDOR"}),
                            ({Label7, "Text", "PROVEEDOR"}), ({Fecha1, "Text", "FECHA"}), ({TextBox7, "Text", "OBSERVACION"}),
                            ({TextBox8, "Tag", "CODMONEDA"}), ({TextBox8, "Text", "NUMMONEDA"}), ({Label11, "Text", "DESMONEDA"}),
                            ({TxtMoneda1, "Text", "COTIZACION1"}), ({TxtMoneda2, "Text", "COTIZACION2"})}
            CType(enlace(0), Control).DataBindings.Add(New Binding(CStr(enlace(1)), dtDescripcion, CStr(enlace(2))))
        Next
        TextBox2_Validated(Nothing, Nothing)
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CStr(codSucursalPertenece) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)
        DecimalMoneda()
        SinEnlaces(Me, False)
        SinEnlaces(Me, True)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        estadoDetalle = 0
        CargarProductos()
    End Sub

    ''' <summary>The branch typed, and the branch it belongs to (itself when it has none) for the voucher's range.</summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox2.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = Val(TextBox2.Tag)
        End If
    End Sub

    ''' <summary>The saved order's products, each with its raw materials.</summary>
    Private Sub CargarProductos()
        Dim dt As DataTable = sentOrdenProduccion.DsRecorrerProductos(Val(TextBox1.Text))
        AgregarNuevosProductos()
        dtProductos.Rows.Clear()
        Try
            For Each fila As DataRow In dt.Rows
                TextBox9.Tag = fila("CODPRODUCTO")
                TextBox9.Text = fila("CODIGOBARRA")
                TextBox10.Tag = fila("CODFORMULA")
                TextBox10.Text = fila("PRODUCTO")
                aux = fila("CANTIDAD")
                TxtMoneda3.TextoSQL(aux)
                costo = fila("COSTO")
                TxtMoneda4.TextoSQL(costo)
                TxtMoneda5.TextoSQL(Math.Round(aux * costo, canDecimalesRedondeo))
                MakeDatasetProductos()
                CargarMateriaPrima(1)
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleProductos()
            dgProductos.DataSource = If(dtProductos.Rows.Count = 0, Nothing, dtProductos)
            dgMateriaPrima.DataSource = If(dtProductos.Rows.Count = 0, Nothing, dtMateriaPrima)
            TotalesMP()
            AgregarNuevosProductos()
        End Try
    End Sub

    Private Sub MakeTableProductos()
        dtProductos = New DataTable("dtProductos")
        dtProductos.Columns.Add("LIN", GetType(Long))
        dtProductos.Columns.Add("CODPRODUCTO", GetType(Integer))
        dtProductos.Columns.Add("CODFORMULA", GetType(Integer))
        For Each columna In {"CODIGOBARRA", "PRODUCTO", "MEDIDA", "CANTIDAD", "COSTO", "TOTAL"}
            dtProductos.Columns.Add(columna, GetType(String))
        Next
    End Sub

    ''' <summary>The product typed as a new line, or over the line being changed (estadoDetalle 2); then the totals.</summary>
    Private Sub MakeDatasetProductos()
        Dim fila As DataRow
        If estadoDetalle = 2 Then
            fila = dtProductos.Rows(linea)
            linea = -1
            estadoDetalle = 0
        Else
            fila = dtProductos.NewRow
            fila("LIN") = dtProductos.Rows.Count + 1
            dtProductos.Rows.Add(fila)
        End If
        fila("CODPRODUCTO") = Val(TextBox9.Tag)
        fila("CODFORMULA") = Val(TextBox10.Tag)
        fila("CODIGOBARRA") = TextBox9.Text
        fila("PRODUCTO") = TextBox10.Text
        fila("MEDIDA") = funcion.Descripcion_Tabla("U.DESMEDIDA", "UNIDADMEDIDA U INNER JOIN PRODUCTOS P ON U.CODMEDIDA = P.CODMEDIDA", "P.CODPRODUCTO = " & Val(TextBox9.Tag) & "---", "", EmpCodigo)
        fila("CANTIDAD") = TxtMoneda3.Text
        fila("COSTO") = TxtMoneda4.Text
        fila("TOTAL") = TxtMoneda5.Text
        Totales()
    End Sub

    Private Sub MakeStyleProductos()
        EstiloProductos(dgProductos, ({"CODIGOBARRA", "Producto", 150}), ({"PRODUCTO", "", Me.Width - 720}), ({"MEDIDA", "Medida", 150}),
                        ({"CANTIDAD", "Cantidad", 100}), ({"COSTO", "Costo", 100}), ({"TOTAL", "Total", 100}))
    End Sub

    ''' <summary>Empties the raw material's fields (product, quantity, cost, measure and branch).</summary>
    Private Sub AgregarNuevaMateriaPrima()
        Vaciar(TextBox11, TextBox12, TxtMoneda6, TxtMoneda7, TextBox13, TextBox6, Label15)
    End Sub

    ''' <summary>Selects the raw materials that no branch supplies yet (branch 0), so that one is given.</summary>
    Private Sub SeleccionarMateriaPrima()
        SinSucursal(dgMateriaPrima, dtMateriaPrima)
    End Sub

    ''' <summary>Each raw material's amount at its average cost, once its branch or quantity changed.</summary>
    Private Sub Costopromedio()
        For Each fila As DataRow In dtMateriaPrima.Rows
            fila("TOTAL") = CDec(fila("COSTO")) * CDec(fila("CANTIDAD"))
        Next
    End Sub

    ''' <summary>The products' quantity and amount.</summary>
    Private Sub Totales()
        LineasProduccion.Totales(dtProductos, TxtMoneda8, TxtMoneda9)
    End Sub

    ''' <summary>The raw materials' amount.</summary>
    Private Sub TotalesMP()
        TxtMoneda10.TextoSQL(dtMateriaPrima.Rows.Cast(Of DataRow).Sum(Function(f) CDec(f("TOTAL"))))
    End Sub

    ''' <summary>Prints the order on the voucher's printer of this machine, after asking.</summary>
    Private Sub Imprimir()
        ImprimirOrdenProduccion(Function() informe.ImpOrdenProduccionFabrica(Val(TextBox1.Text), canDecimalesRedondeo), WinPopup1)
    End Sub

    ''' <summary>The company's default currency and its rate for the order's date.</summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox8.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox8.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label11.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        End Try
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
