Imports System.Data.SqlClient

Namespace stock
''' <summary>
''' Entrega de Mercaderías con Remisión (another version of the delivery screen that is built as
''' EntregaMercaderiaRemisionCOPIA2): the fields and members that its files call and lack, as its
''' copies hold them. It opens on a new delivery note (EntregaTotal); the sale of TextBox1 brings its
''' lines with what each had delivered, and the quantities to deliver are saved as the note.
''' </summary>
Partial Public Class EntregaMercaderiaRemision

    Private Linea As Integer
    Private Linea_1 As Integer
    Private Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private cantEntregada As Decimal
    Private cantPendiente As Decimal
    Private cantEntrega As Decimal
    Private cantVendida As Decimal
    Private decimales As Integer
    Private canDecimales As Integer
    Private existeCompro As Long
    Private EntTotal As String
    Private nrotimb As String
    Private codTransferencia As Integer
    Private numero As String
    Private Color1 As String
    Private Color2 As String
    Private dr As SqlDataReader

    Private Sub EntregaMercaderiaRemision_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handlers of the files that no Handles clause joins.
        AddHandler cmdNuevo.Click, AddressOf cmdNuevo_Click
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
        For Each cantidad As TxtMoneda.TxtMoneda In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda13}
            cantidad.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Next
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        MoverLinea(TextBox3, False)
        EntregaTotal()
    End Sub

    Private Sub Mensaje(ByVal texto As String)
        Principal.Mensaje(texto, WinPopup1)
    End Sub

    ''' <summary>The colours of the background, which the closing writes back to ElriVo.xml.</summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

#Region "Limpiar"
    ''' <summary>An empty note: the sale's header, the note's data (vehicle, driver, dates) and its lines.</summary>
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        For Each caja As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, TextBox17, TextBox29, TextBox31, TextBox32, TextBox33,
                                     TextBox37, TextBox38, TextBox39, TextBox40, TextBox41, TextBox42, Label19, Label20, Label29, Label31, Label53, Label54}
            caja.Text = ""
        Next
        TextBox2.Tag = 0
        TextBox4.Tag = 0
        TextBox17.Tag = 0
        TextBox32.Tag = 0
        TextBox33.Tag = 0
        detEntrega.Rows.Clear()
        detEntregaDetVentas.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.DataSource = Nothing
        CheckBox1.Checked = False
        CheckBox1.Enabled = True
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

    ''' <summary>The boxes of the line being edited; the costs stay 0.</summary>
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
        For Each control As Control In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox17, TextBox32, TextBox33,
                                        Label19, Label20, Label29, Label31, Label53, Label54}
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
    Private Sub HabilitarBotones()
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = True
        Next
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub

    ''' <summary>A note being made: only saving and cancelling.</summary>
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
#End Region

End Class
End Namespace
