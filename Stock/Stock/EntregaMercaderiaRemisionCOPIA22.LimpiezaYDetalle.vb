Imports System.Data.SqlClient

Namespace Stock
''' <summary>
''' Entrega de Mercaderías con Remisión (a copy of the delivery screen that is built as
''' EntregaMercaderiaRemisionCOPIA2, with the sample notes of a sale): the fields and members that its
''' files call and lack, as EntregaMercaderiaRemisionCOPIA2 holds them. It opens on a new delivery
''' note (EntregaTotal); the sale or transfer of TextBox1 brings its lines, and the quantity to
''' deliver of each (TxtMoneda13) is saved as the note.
''' </summary>
Partial Public Class EntregaMercaderiaRemisionCOPIA22

    Dim dr2, dr3 As SqlDataReader
    Dim men As String
    Dim Linea_1, Linea_2 As Integer
    Dim cantEntregada, cantPendiente, cantEntrega, cantVendida As Decimal
    Dim decimales, canDecimales As Integer
    Dim existeCompro As Long
    Dim iniciovigencia As String = ""
    Dim Color1, Color2 As String

    Private Sub EntregaMercaderiaRemisionCOPIA22_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handlers of the files that no Handles clause joins.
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
        AddHandler TextBox29.KeyPress, AddressOf TextBox29_KeyPress
        AddHandler TextBox29.KeyDown, AddressOf TextBox29_KeyDown
        AddHandler TextBox29.Validated, AddressOf TextBox29_Validated
        AddHandler TextBox29.TextChanged, AddressOf TextBox29_TextChanged
        AddHandler TextBox30.KeyPress, AddressOf TextBox30_KeyPress
        AddHandler TextBox30.KeyDown, AddressOf TextBox30_KeyDown
        AddHandler TextBox30.Validated, AddressOf TextBox30_Validated
        AddHandler TextBox30.TextChanged, AddressOf TextBox30_TextChanged
        AddHandler TextBox31.KeyPress, AddressOf TextBox31_KeyPress
        AddHandler TextBox31.KeyDown, AddressOf TextBox31_KeyDown
        AddHandler TextBox31.Validated, AddressOf TextBox31_Validated
        AddHandler CheckBox1.KeyPress, AddressOf CheckBox1_KeyPress
        AddHandler CheckBox1.KeyDown, AddressOf CheckBox1_KeyDown
        AddHandler CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
        AddHandler Button2.Click, AddressOf Button2_Click
        AddHandler Button3.Click, AddressOf Button3_Click
        AddHandler cmdCerrar.Click, AddressOf cmdCerrar_Click
        AddHandler dgDetVentas.MouseUp, AddressOf dgDetVentas_MouseUp
        AddHandler dgDetEntregas.MouseUp, AddressOf dgDetEntregas_MouseUp
        AddHandler PictureBox2.Click, AddressOf PictureBox2_Click
        AddHandler PictureBox3.Click, AddressOf PictureBox3_Click
        AddHandler Borrar2.Click, AddressOf Borrar2_Click_1
        AddHandler RadioButton1.CheckedChanged, AddressOf RadioButton1_CheckedChanged
        Configuraciones()
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda13, TxtMoneda14}
            cantidad.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Next
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        MoverLinea(TextBox3, False)
        EntregaTotal()
        ActiveControl = TextBox3
    End Sub

    ''' <summary>The colours of the background, which the closing writes back to ElriVo.xml.</summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

#Region "Limpiar"
    ''' <summary>An empty document: the header of the sale or transfer, the note's data and its lines.</summary>
    Public Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        venta = 0
        transf = 0
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, TextBox17, TextBox29, TextBox31, TextBox32, TextBox33,
                                     TextBox37, TextBox38, TextBox39, TextBox40, TextBox41, TextBox42, Label19, Label20, Label29, Label31, Label53, Label54}
            caja.Text = ""
        Next
        For Each caja As Control In {TextBox2, TextBox3, TextBox4, TextBox17, TextBox32, TextBox33, TextBox38}
            caja.Tag = 0
        Next
        detEntrega.Rows.Clear()
        detEntregaDetVentas.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.DataSource = Nothing
        CheckBox1.Checked = False
        CheckBox1.Enabled = True
        CheckBox2.Checked = False
        lblDatoComprobanteDE.Visible = False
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

    ''' <summary>The boxes of the line being edited; the costs and the prepared quantity stay 0.</summary>
    Public Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        For Each caja As Control In {TextBox9, TextBox10, TextBox8, TextBox12, TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda13}
            caja.Text = ""
        Next
        TextBox9.Tag = ""
        For Each cantidad As Control In {TxtMoneda11, TxtMoneda12, TxtMoneda14, aux3, aux4}
            cantidad.Text = "0"
        Next
        EstadoDetalle = 0
    End Sub

    ''' <summary>The line of the delivery history (GroupBox3) and its deliveries.</summary>
    Private Sub limpiarDetalleEnt()
        For Each caja As Control In {TextBox23, TextBox24, TextBox25, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TextBox26, TextBox27, TextBox28, TextBox34, TextBox36, TxtMoneda9}
            caja.Text = ""
        Next
        DetEntregaVentas.Rows.Clear()
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
    End Sub

    Private Sub LimpiarDatabinds()
        For Each control As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox29, TextBox30, TextBox31, TextBox32,
                                        TextBox33, TextBox35, Label19, Label20, Label29, Label31, Label53, Label54, Label57, CheckBox2, cmb_motivoemision}
            control.DataBindings.Clear()
        Next
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda13}
            cantidad.DataBindings.Clear()
        Next
    End Sub
#End Region

#Region "Botones"
    ''' <summary>Browsing: saving and cancelling off, the rest on.</summary>
    Public Sub HabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdImprimir}
            boton.Enabled = True
        Next
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdGrabar.Text = ""
    End Sub

    ''' <summary>A note being made: only saving and cancelling.</summary>
    Public Sub DeshabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = False
        Next
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdGrabar.Text = "&Grabar"
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function
#End Region

#Region "Tablas"
    Public Sub MakeTable()
        detEntrega = EntregaMercaderiaRemisionCOPIA2.TablaDetEntrega()
    End Sub

    Private Sub MakeTableDetVenta()
        detEntregaDetVentas = EntregaMercaderiaRemisionCOPIA2.TablaDetVentas()
    End Sub

    ''' <summary>
    ''' The line of the boxes into the note (detEntrega) and the sale's lines (detEntregaDetVentas), at the
    ''' same index: a line loaded with CargarLinea (EstadoDetalle 2) is rewritten with the quantity to
    ''' deliver, else one is added with what its product had delivered (Producto_TotalEnt2). The line
    ''' number that the loading hands in is not read, as in EntregaMercaderiaRemisionCOPIA2.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal linea As Integer = 0)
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
            detEntrega.Rows(fila)("CantidadAEntregar") = TxtMoneda13.Text
            detEntrega.Rows(fila)("Pendientes") = TxtMoneda4.Text
            TxtMoneda1.Text = sentEntregaMercaderia.Producto_TotalEnt2(CLng(Val(TextBox1.Text)),
                sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True), EmpCodigo).Replace(".", ",")
            detEntrega.Rows(fila)("TotalEntrega") = TxtMoneda1.Text
        End If
        detEntrega.Rows(fila)("Codigo") = TextBox9.Text
        detEntrega.Rows(fila)("Descripcion") = TextBox10.Text
        detEntrega.Rows(fila)("CantidadVentas") = TxtMoneda3.Text
        detEntrega.Rows(fila)("CantidadPreparada") = TxtMoneda14.Text
        detEntrega.Rows(fila)("Sucursal") = If(TextBox8.Text <> "", TextBox8.Text, If(TextBox37.Text <> "", TextBox37.Text, TextBox17.Text))
        detEntrega.Rows(fila)("CodEntrega") = TextBox12.Text
        detEntrega.Rows(fila)("Eliminado") = 0
        detEntrega.Rows(fila)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        detEntrega.Rows(fila)("CostoUltimo") = TxtMoneda11.Text
        detEntrega.Rows(fila)("CostoPromedio") = TxtMoneda12.Text
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadPreparada", "CantidadEntregada", "Sucursal", "CodEntrega", "Eliminado",
                                       "CodProducto", "TotalEntrega", "Pendientes"}
            detEntregaDetVentas.Rows(fila)(columna) = detEntrega.Rows(fila)(columna)
        Next
    End Sub

    Private Sub MakeDataStyle()
        EntregaMercaderia.Estilo(dgDetalle, "detEntrega", "Lin", "", 20, "Codigo", "Codigo", 92, "Descripcion", "Descripción", 213, "CantidadVentas", "Cant.Venta", -75,
                                 "CantidadPreparada", "Cant.Preparada", -75, "CantidadEntregada", "Cant.Entregada", -75, "Pendientes", "Pendientes", -75,
                                 "CantidadAEntregar", "Cant.Entregar", -75, "Sucursal", "Sucursal", 60)
    End Sub

    Private Sub MakeDataStyleDetVentas()
        EntregaMercaderia.Estilo(dgDetVentas, "detEntregaDetVentas", "Ven", "", 20, "Codigo", "Codigo", 90, "Descripcion", "Descripción", 150, "CantidadVentas", "Cant.Venta", -90,
                                 "CantidadPreparada", "Cant.Preparada", -90, "CantidadEntregada", "Cant.Entregada", -90, "Pendientes", "Pendientes", -90, "Sucursal", "Sucursal", 130)
    End Sub
#End Region

#Region "Grilla Detalle"
    Private Sub agregarNuevoDetalle()
        limpiarDetalle()
        TxtMoneda13.Focus()
    End Sub

    ''' <summary>The line of the boxes into the note, the grid on its last line.</summary>
    Private Sub agregarDetalle()
        If TextBox8.Text = "" Then
            Mensaje("Debe ingresar la Sucursal")
            TextBox8.Focus()
            Exit Sub
        End If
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
        TxtMoneda1.Text = sentEntregaMercaderia.Producto_TotalEnt2(CLng(Val(TextBox4.Tag)), CLng(Val(TextBox9.Tag)), EmpCodigo)
        TextBox10.Text = detEntrega.Rows(Linea - 1)("Descripcion")
        For Each campo As KeyValuePair(Of TxtMoneda.TxtMoneda, String) In {New KeyValuePair(Of TxtMoneda.TxtMoneda, String)(TxtMoneda3, "CantidadVentas"),
                                                                            New KeyValuePair(Of TxtMoneda.TxtMoneda, String)(TxtMoneda14, "CantidadPreparada"),
                                                                            New KeyValuePair(Of TxtMoneda.TxtMoneda, String)(TxtMoneda4, "Pendientes"),
                                                                            New KeyValuePair(Of TxtMoneda.TxtMoneda, String)(TxtMoneda2, "CantidadEntregada"),
                                                                            New KeyValuePair(Of TxtMoneda.TxtMoneda, String)(TxtMoneda13, "CantidadAEntregar")}
            campo.Key.Text = CDec(detEntrega.Rows(Linea - 1)(campo.Value))
            campo.Key.TextoSQL(campo.Key.Text)
        Next
        TextBox8.Text = detEntrega.Rows(Linea - 1)("Sucursal")
        aux3.Text = detEntrega.Rows(Linea - 1)("TotalEntrega")
        aux4.Text = TxtMoneda4.Text
        TxtMoneda11.Text = CDec(detEntrega.Rows(Linea - 1)("CostoUltimo"))
        TxtMoneda12.Text = CDec(detEntrega.Rows(Linea - 1)("CostoPromedio"))
        TxtMoneda13.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>Delivery Linea_2 of the history into its boxes.</summary>
    Private Sub CargarLinea2()
        TextBox28.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CodEntrega")
        TextBox27.Tag = DetEntregaVentas.Rows(Linea_2 - 1)("CodSucursal")
        TextBox27.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox27.Tag, EmpCodigo, True)
        TextBox26.Text = DetEntregaVentas.Rows(Linea_2 - 1)("FechaEntrega")
        TextBox34.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumRemision")
        TextBox36.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumReparto")
        TxtMoneda9.Text = CDec(DetEntregaVentas.Rows(Linea_2 - 1)("CantidadEntregada"))
    End Sub
#End Region

End Class
End Namespace
