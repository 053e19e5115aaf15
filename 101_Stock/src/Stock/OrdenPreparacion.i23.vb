Namespace stock
''' <summary>
''' Orden de Preparación: the fields and helpers that its files use and lack, as its copy
''' EntregaMercaderiaRemisionCOPIA2 keeps them, on this screen's boxes: the sale's header and the
''' preparation's data, the line being edited, the preparations of a line (GroupBox3) and the
''' filters of the report (GroupBox2); the tables of the lines, of the sale's lines and of a
''' product's preparations.
''' </summary>
Partial Public Class OrdenPreparacion

    Private Linea_1 As Integer
    Private Linea_2 As Integer
    Private existeCompro As Long
    Private SINO As String
    Private numero As Long
    Private decimales As Integer
    Private canDecimales As Integer
    Private cantEntrega As Decimal
    Private cantPendientePrep As Decimal
    Private CODUSUARIOJEFE As Integer

    ''' <summary>Opens browsing the orders: the boxes empty, the colours of ElriVo.xml; the first move loads the orders.</summary>
    Private Sub OrdenPreparacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Colores(Me, TopLeftColor, BottomRightColor, False)
        GroupBox2.Visible = False
        limpiar()
        limpiarDetalle()
        limpiarDetalleEnt()
        HabilitarBotones()
        CargarDatos = True
    End Sub

    Private Sub OrdenPreparacion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Colores(Me, TopLeftColor, BottomRightColor, True)
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
    End Sub

#Region "Limpiar"
    ''' <summary>An empty order: the sale's header, the preparation's data and the lines.</summary>
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox29, TextBox30, TextBox32, TextBox35,
               Label19, Label20, Label29, Label31, Label53, Label57)
        detPreparar.Rows.Clear()
        detPrepararDetVentas.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.DataSource = Nothing
        CheckBox1.Checked = False
        autorizarMod = 0
        limpiar_informe()
    End Sub

    ''' <summary>The filter boxes of the report (GroupBox2), "0" meaning no limit.</summary>
    Private Sub limpiar_informe()
        For Each caja As TextBox In {TextBox14, TextBox15, TextBox16, TextBox18, TextBox19, TextBox20, TextBox21, TextBox22}
            caja.Text = "0"
            caja.Tag = 0
        Next
        For Each etiqueta As Label In {Label15, Label16, Label17, Label18, Label22, Label23}
            etiqueta.Text = ""
        Next
    End Sub

    ''' <summary>The boxes of the line being edited, its quantities 0.</summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Vaciar(TextBox9, TextBox10, TextBox12)
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda19}
            cantidad.Text = "0"
        Next
        aux3.Text = "0"
        aux4.Text = "0"
        EstadoDetalle = 0
    End Sub

    ''' <summary>The line of the preparations' history (GroupBox3) and its preparations.</summary>
    Private Sub limpiarDetalleEnt()
        For Each caja As TextBox In {TextBox23, TextBox24, TextBox25}
            caja.Text = ""
        Next
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda14, TxtMoneda15, TxtMoneda16}
            cantidad.Text = ""
        Next
        DetEntregaVentas.Rows.Clear()
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        limpiarDetalleEntrega()
    End Sub

    ''' <summary>The boxes of one preparation of the history.</summary>
    Private Sub limpiarDetalleEntrega()
        For Each caja As TextBox In {TextBox26, TextBox27, TextBox28, TextBox34}
            caja.Text = ""
        Next
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda9, TxtMoneda17, TxtMoneda18}
            cantidad.Text = ""
        Next
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub
#End Region

#Region "Botones"
    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub
#End Region

#Region "Tablas"
    ''' <summary>The order's lines, as MakeDataSet fills them from the boxes.</summary>
    Private Sub MakeTable()
        detPreparar = New DataTable("detPreparar")
        detPreparar.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "CodPreparada", "CodProducto", "CantidadVendida", "CantidadApreparar", "CantidadPreparada",
                                       "PendientePreparar", "CantidadEntregada", "PendienteEntregar", "Deposito"}
            detPreparar.Columns.Add(columna, GetType(String))
        Next
        detPreparar.Columns.Add("CodUsuario", GetType(Long))
        detPreparar.Columns.Add("ULCANTIDAD", GetType(Decimal))
        detPreparar.Columns.Add("TotalPrep", GetType(Boolean))
        For Each columna As String In {"CanTotalPrep", "Cantidad", "pendiente"}
            detPreparar.Columns.Add(columna, GetType(Decimal))
        Next
    End Sub

    ''' <summary>The sale's lines with what was prepared and delivered of each (dgDetVentas).</summary>
    Private Sub MakeTableDetVenta()
        detPrepararDetVentas = New DataTable("detPrepararDetVentas")
        detPrepararDetVentas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "CodPreparada", "CodProducto", "CantidadVendida", "CantidadPreparada", "PendientePreparar",
                                       "CantidadEntregada", "PendienteEntregar", "CantidadApreparar", "Deposito"}
            detPrepararDetVentas.Columns.Add(columna, GetType(String))
        Next
    End Sub

    ''' <summary>The preparations of a product of the sale (dgDetEntregas).</summary>
    Private Sub MakeTableDetEntregas()
        DetEntregaVentas = New DataTable("DetEntregaVentas")
        DetEntregaVentas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"CodPreparada", "CodDeposito", "Deposito", "NumOrPreparacion", "FechaPreparacion", "CantidadVendida", "CantidadPreparada",
                                       "CantidadApreparar"}
            DetEntregaVentas.Columns.Add(columna, GetType(String))
        Next
    End Sub
#End Region

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

End Class
End Namespace
