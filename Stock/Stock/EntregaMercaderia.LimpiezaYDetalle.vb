Namespace Stock
''' <summary>
''' Entrega de Mercaderías (an earlier version of the delivery screen that is built as
''' EntregaMercaderiaRemisionCOPIA2): the members that its files call and lack, as its copies hold
''' them. It opens on a new delivery (EntregaTotal); the sale of TextBox1 brings its lines with what
''' each had delivered, the quantity to deliver of each (TxtMoneda2) is saved through
''' EntregaMercaderiaManualDE.insertar2, and the deliveries of a line (GroupBox3) may be undone.
''' </summary>
Partial Public Class EntregaMercaderia

    Private Sub EntregaMercaderia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handlers of the files that no Handles clause joins.
        AddHandler TextBox8.KeyPress, AddressOf TextBox8_KeyPress
        AddHandler TextBox8.Validated, AddressOf TextBox8_Validated
        AddHandler TxtMoneda2.KeyPress, AddressOf TxtMoneda2_KeyPress
        AddHandler CheckBox1.KeyDown, AddressOf CheckBox1_KeyDown
        AddHandler Button2.Click, AddressOf Button2_Click
        AddHandler cmdCerrar.Click, AddressOf cmdCerrar_Click
        AddHandler TextBox14.KeyPress, AddressOf TextBox14_KeyPress
        AddHandler TextBox14.Validated, AddressOf TextBox14_Validated
        AddHandler TextBox15.KeyPress, AddressOf TextBox15_KeyPress
        AddHandler TextBox15.Validated, AddressOf TextBox15_Validated
        AddHandler TextBox16.KeyPress, AddressOf TextBox16_KeyPress
        AddHandler TextBox16.Validated, AddressOf TextBox16_Validated
        AddHandler TextBox18.KeyPress, AddressOf TextBox18_KeyPress
        AddHandler TextBox18.Validated, AddressOf TextBox18_Validated
        AddHandler TextBox19.KeyPress, AddressOf TextBox19_KeyPress
        AddHandler TextBox19.Validated, AddressOf TextBox19_Validated
        AddHandler TextBox20.KeyPress, AddressOf TextBox20_KeyPress
        AddHandler TextBox20.Validated, AddressOf TextBox20_Validated
        AddHandler TextBox21.KeyPress, AddressOf TextBox21_KeyPress
        AddHandler TextBox21.Validated, AddressOf TextBox21_Validated
        AddHandler TextBox22.KeyPress, AddressOf TextBox22_KeyPress
        AddHandler TextBox22.Validated, AddressOf TextBox22_Validated
        AddHandler dgDetVentas.MouseUp, AddressOf dgDetVentas_MouseUp
        AddHandler dgDetEntregas.MouseUp, AddressOf dgDetEntregas_MouseUp
        AddHandler PictureBox2.Click, AddressOf PictureBox2_Click
        AddHandler PictureBox3.Click, AddressOf PictureBox3_Click
        AddHandler Borrar2.Click, AddressOf Borrar2_Click_1
        AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        Configuraciones()
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        MoverLinea(TextBox3, False)
        EntregaTotal()
    End Sub

    ''' <summary>The colours of the background, which the closing writes back to ElriVo.xml.</summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

#Region "Limpiar"
    ''' <summary>An empty delivery: the sale's header, the delivery's data and its lines.</summary>
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, TextBox17, TextBox29, TextBox31, TextBox32,
                                     Label19, Label20, Label29, Label31}
            caja.Text = ""
        Next
        TextBox2.Tag = 0
        TextBox4.Tag = 0
        TextBox17.Tag = 0
        detEntrega.Rows.Clear()
        detEntregaDetVentas.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.DataSource = Nothing
        CheckBox1.Checked = False
        cmdGrabar.Text = ""
        limpiar_informe()
    End Sub

    ''' <summary>The filter boxes of the delivery report (GroupBox2), "0" meaning no limit.</summary>
    Private Sub limpiar_informe()
        For Each caja As TextBox In {TextBox14, TextBox15, TextBox16, TextBox18, TextBox19, TextBox20, TextBox21, TextBox22}
            caja.Text = "0"
            caja.Tag = 0
        Next
        For Each etiqueta As Label In {Label15, Label16, Label17, Label18, Label22, Label23}
            etiqueta.Text = ""
        Next
    End Sub

    ''' <summary>The boxes of the line being edited.</summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox9.Tag = ""
        TextBox10.Text = ""
        TextBox8.Text = ""
        TextBox12.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        aux3.Text = "0"
        aux4.Text = "0"
        EstadoDetalle = 0
    End Sub

    ''' <summary>The line of the delivery history (GroupBox3) and its deliveries.</summary>
    Private Sub limpiarDetalleEnt()
        For Each caja As TextBox In {TextBox23, TextBox24, TextBox25}
            caja.Text = ""
        Next
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8}
            cantidad.Text = ""
        Next
        DetEntregaVentas.Rows.Clear()
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        limpiarDetalleEntrega()
    End Sub

    ''' <summary>The boxes of one delivery of the history.</summary>
    Private Sub limpiarDetalleEntrega()
        For Each caja As TextBox In {TextBox26, TextBox27, TextBox28, TextBox34, TextBox36}
            caja.Text = ""
        Next
        TxtMoneda9.Text = ""
    End Sub

    Private Sub LimpiarDatabinds()
        For Each control As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, Label19, Label20, Label29, Label31}
            control.DataBindings.Clear()
        Next
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4}
            cantidad.DataBindings.Clear()
        Next
    End Sub
#End Region

#Region "Botones"
    ''' <summary>Browsing: saving and cancelling off, the rest on.</summary>
    Private Sub HabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdImprimir}
            boton.Enabled = True
        Next
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub

    ''' <summary>A delivery being made: only saving and cancelling.</summary>
    Private Sub DeshabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = False
        Next
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function
#End Region

#Region "Tablas"
    Private Sub MakeTable()
        detEntrega = EntregaMercaderiaRemisionCOPIA2.TablaDetEntrega()
    End Sub

    Private Sub MakeTableDetVenta()
        detEntregaDetVentas = EntregaMercaderiaRemisionCOPIA2.TablaDetVentas()
    End Sub

    Private Sub MakeTableDetEntregas()
        DetEntregaVentas = EntregaMercaderiaRemisionCOPIA2.TablaDetEntregas()
    End Sub

    ''' <summary>
    ''' The line of the boxes into the delivery (detEntrega) and the sale's lines (detEntregaDetVentas),
    ''' at the same index: a line loaded with CargarLinea (EstadoDetalle 2) is rewritten, else one is
    ''' added with what its product had delivered (Producto_TotalEnt).
    ''' </summary>
    Private Sub MakeDataSet()
        If Not myDataSet.Tables.Contains("detEntrega") Then myDataSet.Tables.Add(detEntrega)
        If Not myDataSet.Tables.Contains("detEntregaDetVentas") Then myDataSet.Tables.Add(detEntregaDetVentas)
        Dim fila As Integer
        If EstadoDetalle = 2 Then
            fila = Linea - 1
            detEntrega.Rows(fila)("Pendientes") = cantPendiente
            detEntrega.Rows(fila)("CantidadEntregada") = cantEntregada + cantEntrega
            detEntrega.Rows(fila)("CantidadAEntregar") = cantEntrega
            detEntrega.Rows(fila)("TotalEntrega") = cantEntregada
            Linea = 0
            EstadoDetalle = 0
        Else
            fila = detEntrega.Rows.Count
            detEntrega.Rows.Add(detEntrega.NewRow())
            detEntrega.Rows(fila)("Lin") = fila + 1
            detEntregaDetVentas.Rows.Add(detEntregaDetVentas.NewRow())
            detEntregaDetVentas.Rows(fila)("Ven") = fila + 1
            detEntrega.Rows(fila)("CantidadEntregada") = TxtMoneda2.Text
            detEntrega.Rows(fila)("CantidadAEntregar") = 0
            detEntrega.Rows(fila)("Pendientes") = TxtMoneda4.Text
            detEntrega.Rows(fila)("TotalEntrega") = sentEntregaMercaderia.Producto_TotalEnt2(CLng(Val(TextBox1.Text)),
                CLng(sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)), EmpCodigo).Replace(".", ",")
        End If
        detEntrega.Rows(fila)("Codigo") = TextBox9.Text
        detEntrega.Rows(fila)("Descripcion") = TextBox10.Text
        detEntrega.Rows(fila)("CantidadVentas") = TxtMoneda3.Text
        detEntrega.Rows(fila)("Sucursal") = If(TextBox8.Text = "", TextBox17.Text, TextBox8.Text)
        detEntrega.Rows(fila)("CodEntrega") = TextBox12.Text
        detEntrega.Rows(fila)("Eliminado") = 0
        detEntrega.Rows(fila)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        detEntrega.Rows(fila)("CostoUltimo") = 0
        detEntrega.Rows(fila)("CostoPromedio") = 0
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadEntregada", "Sucursal", "CodEntrega", "Eliminado", "CodProducto", "TotalEntrega", "Pendientes"}
            detEntregaDetVentas.Rows(fila)(columna) = detEntrega.Rows(fila)(columna)
        Next
    End Sub

    ''' <summary>A delivery of the line of the history into DetEntregaVentas.</summary>
    Private Sub MakeDataSetDetVenta()
        If Not myDataSet.Tables.Contains("DetEntregaVentas") Then myDataSet.Tables.Add(DetEntregaVentas)
        Dim fila As Integer = DetEntregaVentas.Rows.Count
        DetEntregaVentas.Rows.Add(DetEntregaVentas.NewRow())
        DetEntregaVentas.Rows(fila)("Ent") = fila + 1
        DetEntregaVentas.Rows(fila)("CodEntrega") = TextBox28.Text
        DetEntregaVentas.Rows(fila)("CodSucursal") = TextBox17.Tag
        DetEntregaVentas.Rows(fila)("DesSucursal") = TextBox17.Text
        DetEntregaVentas.Rows(fila)("FechaEntrega") = TextBox26.Text
        DetEntregaVentas.Rows(fila)("CantidadEntregada") = TxtMoneda9.Text
        DetEntregaVentas.Rows(fila)("NumRemision") = TextBox34.Text
        DetEntregaVentas.Rows(fila)("NumReparto") = TextBox36.Text
    End Sub

    Private Sub MakeDataStyle()
        Estilo(dgDetalle, "detEntrega", "Lin", "", 20, "Codigo", "Codigo", 92, "Descripcion", "Descripción", 213, "CantidadVentas", "Cant.Venta", -75,
               "CantidadEntregada", "Cant.Entregada", -75, "Pendientes", "Pendientes", -75, "Sucursal", "Sucursal", 60)
    End Sub

    Private Sub MakeDataStyleDetVentas()
        Estilo(dgDetVentas, "detEntregaDetVentas", "Ven", "", 20, "Codigo", "Codigo", 90, "Descripcion", "Descripción", 150, "CantidadVentas", "Cant.Venta", -90,
               "CantidadEntregada", "Cant.Entregada", -90, "Pendientes", "Pendientes", -90, "Sucursal", "Sucursal", 130)
    End Sub

    Private Sub MakeDataStyleDetEntrega()
        Estilo(dgDetEntregas, "DetEntregaVentas", "Ent", "", 20, "DesSucursal", "Sucursal", 100, "NumRemision", "Remision", 105, "FechaEntrega", "Fecha", 98,
               "CantidadEntregada", "Cant.Entregada", -110, "NumReparto", "NºReparto", -97)
    End Sub

    ''' <summary>
    ''' The read-only style of a grid of the delivery screens: its table and, per column, the column's
    ''' name, its header and its width (negative: right-aligned).
    ''' </summary>
    Friend Shared Sub Estilo(ByVal grilla As DataGrid, ByVal tabla As String, ByVal ParamArray columnas() As Object)
        Dim estiloTabla As New DataGridTableStyle With {.MappingName = tabla, .AlternatingBackColor = Color.LightGray, .SelectionBackColor = Color.PaleGreen}
        For i As Integer = 0 To columnas.Length - 3 Step 3
            Dim ancho As Integer = CInt(columnas(i + 2))
            estiloTabla.GridColumnStyles.Add(New DataGridTextBoxColumn With {.MappingName = CStr(columnas(i)), .HeaderText = CStr(columnas(i + 1)), .Width = Math.Abs(ancho),
                                                                          .Alignment = If(ancho < 0, HorizontalAlignment.Right, HorizontalAlignment.Left)})
        Next
        grilla.ReadOnly = True
        grilla.TableStyles.Clear()
        grilla.TableStyles.Add(estiloTabla)
    End Sub
#End Region

#Region "Grilla Detalle"
    Private Sub agregarNuevoDetalle()
        limpiarDetalle()
        TxtMoneda2.Focus()
    End Sub

    ''' <summary>The line of the boxes into the delivery, the grid on its last line.</summary>
    Private Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = "" Or TxtMoneda2.Text = "" Then
            TxtMoneda4.Text = 0
            TxtMoneda2.Text = 0
            TxtMoneda3.Text = 0
        End If
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.Tables("detEntrega")
        limpiarDetalle()
        dgDetalle.CurrentCell = New DataGridCell(detEntrega.Rows.Count - 1, 0)
    End Sub

    ''' <summary>Line Linea into the boxes, to be rewritten by the next MakeDataSet.</summary>
    Private Sub CargarLinea()
        TextBox9.Text = detEntrega.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        TextBox10.Text = detEntrega.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = detEntrega.Rows(Linea - 1)("CantidadVentas")
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.Text = detEntrega.Rows(Linea - 1)("Pendientes")
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda2.Text = detEntrega.Rows(Linea - 1)("CantidadAEntregar")
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TextBox8.Text = detEntrega.Rows(Linea - 1)("Sucursal")
        aux3.Text = detEntrega.Rows(Linea - 1)("TotalEntrega")
        aux4.Text = TxtMoneda4.Text
        TxtMoneda2.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>Line Linea_1 of the sale into the history's boxes, with its deliveries.</summary>
    Private Sub CargarLinea1()
        TextBox25.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Codigo")
        TextBox25.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox25.Text, EmpCodigo, True)
        TxtMoneda8.Text = sentEntregaMercaderia.Producto_TotalEnt2(TextBox4.Tag, TextBox25.Tag, EmpCodigo)
        TextBox24.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Descripcion")
        TxtMoneda7.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("CantidadVentas")
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda6.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Pendientes")
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda5.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("CantidadEntregada")
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TextBox23.Text = detEntregaDetVentas.Rows(Linea_1 - 1)("Sucursal")
        CargarDetalleVenta()
        TxtMoneda6.Focus()
    End Sub

    ''' <summary>Delivery Linea_2 of the history into its boxes.</summary>
    Private Sub CargarLinea2()
        TextBox28.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CodEntrega")
        TextBox27.Tag = DetEntregaVentas.Rows(Linea_2 - 1)("CodSucursal")
        TextBox27.Text = DetEntregaVentas.Rows(Linea_2 - 1)("DesSucursal")
        TextBox26.Text = DetEntregaVentas.Rows(Linea_2 - 1)("FechaEntrega")
        TextBox34.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumRemision")
        TextBox36.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumReparto")
        TxtMoneda9.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CantidadEntregada")
    End Sub
#End Region

End Class
End Namespace
