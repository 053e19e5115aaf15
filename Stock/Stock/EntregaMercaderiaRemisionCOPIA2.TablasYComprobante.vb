Imports System.Data.SqlClient

Namespace Stock
''' <summary>
''' Entrega de Mercaderías con Remisión (Movimientos > Remisión): the screen's main part that its
''' files lack. It opens on a new delivery note (EntregaTotal: the remission voucher type of this
''' PC and its next number); the voucher type and number of a sale (or a transfer) bring its lines
''' with what was delivered and what is pending; the quantity to deliver of each line (or all of
''' it, CheckBox1) is saved as a delivery note (REMISION and its lines) that AnularRemision voids.
''' The lines are kept as text, as the screen's boxes show them.
''' </summary>
Partial Public Class EntregaMercaderiaRemisionCOPIA2

    Dim dr2, dr3 As SqlDataReader
    Dim men As String
    ''' <summary>The delivery notes of transfers and sales as its copy of the screen reads them.</summary>
    Dim sentEntregaMercaderiaManualDE As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE

    Private Sub EntregaMercaderiaRemisionCOPIA2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ControlesDelOtroDiseno()
        ' The handlers of the files that no Handles clause joins.
        AddHandler TextBox3.KeyPress, AddressOf TextBox3_KeyPress
        AddHandler TextBox3.KeyDown, AddressOf TextBox3_KeyDown
        AddHandler TextBox3.Validated, AddressOf TextBox3_Validated
        AddHandler TextBox6.KeyPress, AddressOf TextBox6_KeyPress
        AddHandler TextBox6.KeyDown, AddressOf TextBox6_KeyDown
        AddHandler TextBox8.KeyPress, AddressOf TextBox8_KeyPress
        AddHandler TextBox8.Validated, AddressOf TextBox8_Validated
        AddHandler TextBox9.KeyPress, AddressOf TextBox9_KeyPress
        AddHandler TextBox9.KeyDown, AddressOf TextBox9_KeyDown
        AddHandler TextBox9.Validated, AddressOf TextBox9_Validated
        AddHandler TextBox9.GotFocus, AddressOf TextBox9_GotFocus
        AddHandler TextBox9.LostFocus, AddressOf TextBox9_LostFocus
        AddHandler TextBox10.GotFocus, AddressOf TextBox10_GotFocus
        AddHandler TextBox10.LostFocus, AddressOf TextBox10_LostFocus
        AddHandler txtFocus.GotFocus, AddressOf txtFocus_GotFocus
        AddHandler dgDetalle.MouseUp, AddressOf dgDetalle_MouseUp
        AddHandler dgDetalle.Scroll, AddressOf dgDetalle_Scroll
        AddHandler cmdNuevo.Click, AddressOf cmdNuevo_Click
        AddHandler Volcar1.MouseMove, AddressOf Volcar1_MouseMove
        AddHandler Volcar2.MouseLeave, AddressOf Volcar2_MouseLeave
        AddHandler Volcar2.Click, AddressOf Volcar2_Click
        AddHandler Button1.Click, AddressOf Button1_Click
        AddHandler Button2.Click, AddressOf Button2_Click
        AddHandler cmdCerrar.Click, AddressOf cmdCerrar_Click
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
        AddHandler KeyPress, AddressOf Salir
        Configuraciones()
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        CargarVentasConfig()
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda13, TxtMoneda14}
            cantidad.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Next
        TextBox1.Visible = False
        TextBox12.Visible = False
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        MoverLinea(TextBox3, False)
        EntregaTotal()
        ActiveControl = TextBox3
    End Sub

    ''' <summary>
    ''' The controls that the built designer leaves out and the screen's code uses, as the other designer
    ''' (.3.designer) lays them out: the note's ANULADO mark, the button that deletes a line, the reason
    ''' of issue of the electronic panel (the company's MOTIVOEMISION) and the link to the electronic
    ''' document's data.
    ''' </summary>
    Private Sub ControlesDelOtroDiseno()
        CheckBox2 = New CheckBox With {.Name = "CheckBox2", .Text = "ANULADO", .Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold), .ForeColor = Color.Red,
                                       .Location = New Point(584, 288), .Size = New Size(128, 24)}
        PictureBox1 = New PictureBox With {.Name = "PictureBox1", .Anchor = AnchorStyles.Top Or AnchorStyles.Right, .BackColor = Color.WhiteSmoke,
                                           .BorderStyle = BorderStyle.FixedSingle, .Location = New Point(679, 402), .Size = New Size(25, 24)}
        GroupBox1.Controls.AddRange({CheckBox2, PictureBox1})
        cmb_motivoemision = New ComboBox With {.Name = "cmb_motivoemision", .Location = New Point(124, 85), .Size = New Size(199, 21),
                                               .DisplayMember = "Nombre", .ValueMember = "Codigo",
                                               .DataSource = SentTablas.Consulta.Tabla("SELECT CODMOTIVOEMISION AS Codigo, RTRIM(DESMOTIVOEMISION) AS Nombre FROM MOTIVOEMISION WHERE CODEMPRESA = @EMPRESA", "@EMPRESA", EmpCodigo)}
        PanelFE.Controls.Add(cmb_motivoemision)
        lblDatoComprobanteDE = New LinkLabel With {.Name = "lblDatoComprobanteDE", .Text = "Dato Comprobante DE", .BackColor = Color.Transparent,
                                                   .Location = New Point(742, 317), .Size = New Size(80, 47)}
        Controls.Add(lblDatoComprobanteDE)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then Close()
    End Sub

    ''' <summary>The colours of the background, which the closing writes back to ElriVo.xml.</summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            Using b As New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

#Region "Limpiar"
    ''' <summary>An empty document: the header of the sale or transfer, the note's data and its lines.</summary>
    Public Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        venta = 0
        transf = 0
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox29, TextBox30, TextBox31,
                                     TextBox32, TextBox33, TextBox35, TextBox37, TextBox38, TextBox39, TextBox40, TextBox41, TextBox42, TextBox43,
                                     Label19, Label20, Label29, Label31, Label53, Label54, Label57, Label59, Label61}
            caja.Text = ""
        Next
        TextBox2.Tag = 0
        TextBox3.Tag = 0
        TextBox4.Tag = 0
        TextBox17.Tag = 0
        TextBox32.Tag = 0
        TextBox33.Tag = 0
        TextBox38.Tag = 0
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
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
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
        TxtMoneda13.Text = ""
        TxtMoneda11.Text = "0"
        TxtMoneda12.Text = "0"
        TxtMoneda14.Text = "0"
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
                                        TextBox32, TextBox33, TextBox35, Label19, Label20, Label29, Label31, Label53, Label54, Label57, CheckBox2, cmb_motivoemision}
            control.DataBindings.Clear()
        Next
    End Sub

    Sub LimpiarDatabindsMoneda()
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda13}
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

    Private Sub nuevo2()
        EntregaTotal()
        TextBox3.Focus()
    End Sub
#End Region

#Region "Tablas"
    Private Sub MakeTable()
        detEntrega = TablaDetEntrega()
    End Sub

    Private Sub MakeTableDetVenta()
        detEntregaDetVentas = TablaDetVentas()
    End Sub

    Private Sub MakeTableDetEntregas()
        DetEntregaVentas = TablaDetEntregas()
    End Sub

    ''' <summary>
    ''' The note's lines, as MakeDataSet fills them from the boxes (the same table in the screen's
    ''' other versions: EntregaMercaderia, EntregaMercaderiaRemision, EntregaMercaderiaRemisionCOPIA22).
    ''' </summary>
    Friend Shared Function TablaDetEntrega() As DataTable
        Dim tabla As New DataTable("detEntrega")
        tabla.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadEntregada", "CantidadAEntregar", "CantidadPreparada",
                                       "Sucursal", "CodEntrega"}
            tabla.Columns.Add(columna, GetType(String))
        Next
        tabla.Columns.Add("Eliminado", GetType(Short))
        tabla.Columns.Add("CodProducto", GetType(Long))
        For Each columna As String In {"TotalEntrega", "Pendientes", "CostoUltimo", "CostoPromedio"}
            tabla.Columns.Add(columna, GetType(String))
        Next
        Return tabla
    End Function

    ''' <summary>The sale's lines with what was delivered of each (dgDetVentas).</summary>
    Friend Shared Function TablaDetVentas() As DataTable
        Dim tabla As New DataTable("detEntregaDetVentas")
        tabla.Columns.Add("Ven", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "CantidadVentas", "CantidadPreparada", "CantidadEntregada", "Sucursal", "CodEntrega"}
            tabla.Columns.Add(columna, GetType(String))
        Next
        tabla.Columns.Add("Eliminado", GetType(Short))
        tabla.Columns.Add("CodProducto", GetType(Long))
        tabla.Columns.Add("TotalEntrega", GetType(String))
        tabla.Columns.Add("Pendientes", GetType(String))
        Return tabla
    End Function

    ''' <summary>The deliveries of a product of the sale (dgDetEntregas).</summary>
    Friend Shared Function TablaDetEntregas() As DataTable
        Dim tabla As New DataTable("DetEntregaVentas")
        tabla.Columns.Add("Ent", GetType(Long))
        For Each columna As String In {"CodEntrega", "CodSucursal", "DesSucursal", "FechaEntrega", "CantidadEntregada", "NumRemision", "NumReparto"}
            tabla.Columns.Add(columna, GetType(String))
        Next
        Return tabla
    End Function

    ''' <summary>A line of a delivery note loaded again, added as any other line.</summary>
    Private Sub MakeDataSet2(ByVal linea As Integer)
        MakeDataSet(linea)
    End Sub
#End Region

#Region "Comprobante"
    ''' <summary>
    ''' The sale of TextBox1 with its lines, what each had delivered and what is pending, to be
    ''' delivered now.
    ''' </summary>
    Private Sub CargarDatosComprobante(ByVal codigo As Long)
        LimpiarDatabinds()
        dsMoverVentas = sentEntregaMercaderia.DsRecorrerDescripcion(codigo, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        LimpiarDatabinds()
        CargarDetalleComprobante()
    End Sub

    ''' <summary>The transfer of TextBox1, its branches and lines, as the sale in CargarDatosComprobante.</summary>
    Private Sub CargarDatosComprobantetranf(ByVal codigo As Long)
        LimpiarDatabinds()
        dsMoverVentas = sentEntregaMercaderiaManualDE.DsRecorrerDescripcionTransferencia(codigo, EmpCodigo, transf)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALDESTINO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSALDESTINO"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALDESTINO"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODTRANSFERENCIA"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALORIGEN"))
        LimpiarDatabinds()
        CargarDetalleComprobanteTransf()
    End Sub

    ''' <summary>
    ''' The electronic stamp of the remission voucher on this PC (DETPC): number, start of validity
    ''' and series, for the note and its printed copy.
    ''' </summary>
    Private Sub vertimbradoelectronico()
        Dim timbrado As DataTable = sentEntregaMercaderiaManualDE.DtTimbradoElec(IpMaquina, Val(TextBox35.Tag), SucCodigo, EmpCodigo)
        If timbrado.Rows.Count = 0 Then Exit Sub
        nrotimbrado_reme = CStr(timbrado.Rows(0)("TIMBRADO")).Trim
        fechainciovalidez = CStr(timbrado.Rows(0)("INICIOVALIDEZ"))
        NroSerie = CStr(timbrado.Rows(0)("SERIE")).Trim
    End Sub

    ''' <summary>
    ''' The remission voucher may be used on this PC: it has a point of issue here (DETPC) whose next
    ''' number is within its range and whose stamp has not expired.
    ''' </summary>
    Private Sub VALIDARRANGO_TIMBRADO()
        Dim punto As DataTable = SentTablas.Consulta.Tabla("SELECT ISNULL(ULTIMO, 0) AS ULTIMO, ISNULL(RANGO2, 0) AS RANGO2, CONVERT(VARCHAR(10), VALIDEZ, 103) AS VALIDEZ FROM DETPC " &
                                                          "WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE",
                                                          "@IP", IpMaquina, "@EMPRESA", EmpCodigo, "@SUCURSAL", SucCodigo, "@COMPROBANTE", Val(TextBox35.Tag))
        If punto.Rows.Count = 0 Then
            Mensaje("El comprobante no tiene un rango de numero asignado en esta PC")
        ElseIf Val(punto.Rows(0)("RANGO2")) > 0 AndAlso Val(punto.Rows(0)("ULTIMO")) >= Val(punto.Rows(0)("RANGO2")) Then
            Mensaje("Se agotó el rango de números del comprobante")
        ElseIf IsDate(punto.Rows(0)("VALIDEZ")) AndAlso CDate(punto.Rows(0)("VALIDEZ")) < Today Then
            Mensaje("El timbrado del comprobante está vencido")
        Else
            finvigencia = If(IsDBNull(punto.Rows(0)("VALIDEZ")), "", CStr(punto.Rows(0)("VALIDEZ")))
            Exit Sub
        End If
        TextBox35.Focus()
    End Sub

    ''' <summary>Removes the selected line (Linea) from the note, after asking.</summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then
            Mensaje("Seleccione una linea!")
            Exit Sub
        End If
        Dim ventana As New frmMensaje
        ventana.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        ventana.ShowDialog()
        If ventana.DialogResult = DialogResult.Yes Then
            detEntrega.Rows.RemoveAt(Linea - 1)
            detEntregaDetVentas.Rows.RemoveAt(Linea - 1)
            For i As Integer = 0 To detEntrega.Rows.Count - 1
                detEntrega.Rows(i)("Lin") = i + 1
                detEntregaDetVentas.Rows(i)("Ven") = i + 1
            Next
            Linea = 0
        End If
        ventana.Dispose()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd") & "/" & Format(Now, "MM") & "/" & Format(Now, "yyyy")
    End Function
#End Region

End Class
End Namespace
