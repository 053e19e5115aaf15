Namespace stock
''' <summary>
''' Pendientes de Mercaderías: the older copy of the delivery note screen (EntregaMercaderiaRemisionCOPIA2),
''' the goods of a sale still to be delivered. What its files use and lack, as its built copy has it,
''' on this screen's own boxes.
''' </summary>
Partial Public Class PendientesMercaderias

    Dim myDataSet As New DataSet("myDataSet")
    Dim detEntregaDetVentas As New DataTable("detEntregaDetVentas")
    Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet
    Private CargarDatos As Boolean = True
    Dim condiciones As String = CStr(0)
    Dim aux4 As New TxtMoneda.TxtMoneda
    Dim nroserie As String = ""
    Dim iniciovigencia As String
    Dim Nuevo As Boolean = False
    Private Linea_1 As Integer
    Private Linea_2 As Integer
    Private EntTotal As String

    ''' <summary>The screen with its data classes, which its fields hold read-only.</summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion
        sentEntregaMercaderia = New Global.sentEntregaMercaderia.EntregaMercaderia
        sentdetpc = New SentDetallePc.DetPc
        aux3 = New TxtMoneda.TxtMoneda
        InitializeComponent()
    End Sub

#Region "Limpiar"
    ''' <summary>An empty document: the sale's header, the note's data and its lines.</summary>
    Public Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox29, TextBox30, TextBox31,
                                     TextBox32, TextBox33, TextBox35, Label19, Label20, Label29, Label31, Label53, Label54, Label57}
            caja.Text = ""
        Next
        For Each caja As Control In {TextBox2, TextBox3, TextBox4, TextBox17, TextBox32, TextBox33}
            caja.Tag = 0
        Next
        If detEntrega IsNot Nothing Then detEntrega.Rows.Clear()
        detEntregaDetVentas.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.DataSource = Nothing
        CheckBox1.Checked = False
        TextBox3.Enabled = True
        TextBox4.Enabled = True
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
        For Each caja As TextBox In {TextBox9, TextBox10, TextBox8, TextBox12}
            caja.Text = ""
        Next
        TextBox9.Tag = ""
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4}
            cantidad.Text = ""
        Next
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

    Sub LimpiarDatabinds()
        For Each control As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox29, TextBox30, TextBox31,
                                        TextBox32, TextBox33, TextBox35, Label19, Label20, Label29, Label31, Label53, Label54, Label57}
            control.DataBindings.Clear()
        Next
    End Sub

    Sub LimpiarDatabindsMoneda()
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4}
            cantidad.DataBindings.Clear()
        Next
    End Sub
#End Region

#Region "Botones"
    ''' <summary>Browsing: saving and cancelling off, the rest on.</summary>
    Sub HabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdImprimir}
            boton.Enabled = True
        Next
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdGrabar.Text = ""
    End Sub

    ''' <summary>A note being made: only saving and cancelling.</summary>
    Sub DeshabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = False
        Next
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdGrabar.Text = "&Grabar"
    End Sub
#End Region

#Region "Tablas"
    ''' <summary>The note's lines, as MakeDataSet fills them from the boxes.</summary>
    Private Sub MakeTable()
        detEntrega = New DataTable("detEntrega")
        detEntrega.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadEntregada", "CantidadAEntregar", "Sucursal", "CodEntrega"}
            detEntrega.Columns.Add(columna, GetType(String))
        Next
        detEntrega.Columns.Add("Eliminado", GetType(Short))
        detEntrega.Columns.Add("CodProducto", GetType(Long))
        detEntrega.Columns.Add("TotalEntrega", GetType(String))
        detEntrega.Columns.Add("Pendientes", GetType(String))
    End Sub

    ''' <summary>The sale's lines with what was delivered of each (dgDetVentas).</summary>
    Private Sub MakeTableDetVenta()
        detEntregaDetVentas = New DataTable("detEntregaDetVentas")
        detEntregaDetVentas.Columns.Add("Ven", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadEntregada", "Sucursal", "CodEntrega"}
            detEntregaDetVentas.Columns.Add(columna, GetType(String))
        Next
        detEntregaDetVentas.Columns.Add("Eliminado", GetType(Short))
        detEntregaDetVentas.Columns.Add("CodProducto", GetType(Long))
        detEntregaDetVentas.Columns.Add("TotalEntrega", GetType(String))
        detEntregaDetVentas.Columns.Add("Pendientes", GetType(String))
    End Sub

    ''' <summary>The deliveries of a product of the sale (dgDetEntregas).</summary>
    Private Sub MakeTableDetEntregas()
        DetEntregaVentas = New DataTable("DetEntregaVentas")
        DetEntregaVentas.Columns.Add("Ent", GetType(Long))
        For Each columna As String In {"CodEntrega", "CodSucursal", "DesSucursal", "FechaEntrega", "CantidadEntregada", "NumRemision", "NumReparto"}
            DetEntregaVentas.Columns.Add(columna, GetType(String))
        Next
    End Sub

    ''' <summary>
    ''' The line of the boxes into the note and into the sale's lines: a new one (what was delivered
    ''' and what is pending), or the edited line Linea (EstadoDetalle 2) with the quantity delivered
    ''' now that Calculos worked out.
    ''' </summary>
    Private Sub MakeDataSet()
        If Not myDataSet.Tables.Contains("detEntrega") Then myDataSet.Tables.Add(detEntrega)
        If Not myDataSet.Tables.Contains("detEntregaDetVentas") Then myDataSet.Tables.Add(detEntregaDetVentas)
        Dim fila, filaVentas As DataRow
        If EstadoDetalle = 2 Then
            fila = detEntrega.Rows(Linea - 1)
            filaVentas = detEntregaDetVentas.Rows(Linea - 1)
            fila("CantidadEntregada") = cantEntregada + cantEntrega
            fila("CantidadAEntregar") = cantEntrega
            fila("Pendientes") = cantPendiente
            fila("TotalEntrega") = cantEntregada
            Linea = 0
            EstadoDetalle = 0
        Else
            fila = detEntrega.NewRow
            fila("Lin") = detEntrega.Rows.Count + 1
            detEntrega.Rows.Add(fila)
            filaVentas = detEntregaDetVentas.NewRow
            filaVentas("Ven") = fila("Lin")
            detEntregaDetVentas.Rows.Add(filaVentas)
            fila("CantidadEntregada") = TxtMoneda2.Text
            fila("CantidadAEntregar") = 0
            fila("Pendientes") = TxtMoneda4.Text
            fila("TotalEntrega") = TxtMoneda2.Text
        End If
        fila("Codigo") = TextBox9.Text
        fila("Descripcion") = TextBox10.Text
        fila("CantidadVentas") = TxtMoneda3.Text
        fila("Sucursal") = If(TextBox8.Text = "", TextBox17.Text, TextBox8.Text)
        fila("CodEntrega") = TextBox12.Text
        fila("Eliminado") = 0
        fila("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadEntregada", "Sucursal", "CodEntrega", "Eliminado", "CodProducto", "TotalEntrega", "Pendientes"}
            filaVentas(columna) = fila(columna)
        Next
    End Sub
#End Region

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    ''' <summary>The delivery note on the screen printed (asking first, on the PC's printer).</summary>
    Private Sub Imprimir()
        ImprimirComprobante()
    End Sub

    ''' <summary>The delivery note searched by its number printed again.</summary>
    Private Sub Informe_REIMPRESION()
        BuscarXNumero()
        If TextBox1.Text <> "" Then ImprimirComprobante()
    End Sub

End Class
End Namespace
