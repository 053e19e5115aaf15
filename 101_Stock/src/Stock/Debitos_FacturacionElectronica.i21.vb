Namespace Stock
''' <summary>
''' What the electronic debit note screen calls and its files do not hold, as the other document
''' screens do it (Pantallas): its start joined to its Load, its captions, its header and its line cleared, its bindings cleared,
''' its buttons' two states, the state of a machine's counter line, and the notice of the
''' electronic document received.
''' </summary>
Partial Public Class Debitos_FacturacionElectronica

    ''' <summary>The state of the machine line being entered (EstadoDetalle2): new, or already in the table.</summary>
    Private Enum TipoEdicion
        Ninguno = 0
        Duplicado = 2
    End Enum

    ''' <summary>The screen opens on a new note; the machines' table is empty until a customer's are loaded.</summary>
    Private Sub Debitos_FacturacionElectronica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        dtMaq = New DataTable("dtMaq")
        _Load()
    End Sub

    ''' <summary>The captions that show a record's descriptions start empty (the designer leaves each its own name).</summary>
    Private Sub Texto()
        Vaciar(Label6, Label7, Label19, Label20, Label21, Label29, Label36, Label39, Label41, Label43, Label54, Label56, Label57, Label90,
               lblCorreo, lblDescripSuc, lblSucursalCob, lblTipoComprobante)
    End Sub

    ''' <summary>The header, totals, lines and instalments of the note on screen, as AsignarDataBindsBuscar fills them.</summary>
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Vaciar(TextBox1, TextBox4, TextBox6, TextBox7, TextBox18, TextBox20, TextBox21, TextBox23, TextBox24, TextBox29, txtCliente, txtNumSucursal,
               txtTipoComprobante, txtTimbrado, txtRuc, TxtWhatsapp, Label19, Label20, Label21, Label29, Label36, Label39, Label41, Label43, Label47,
               lblDescripSuc, lblPedido, TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda27)
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
    End Sub

    ''' <summary>The line being entered: the product, its amounts, discount, commission and stock.</summary>
    Private Sub limpiarDetalle()
        Vaciar(TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda18, TxtMoneda19, TxtMoneda20, TxtMoneda21,
               TxtMoneda28, TxtMoneda29, TxtMoneda30, TxtMoneda31)
        EstadoDetalle = 0
        Linea = 0
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    Private Sub eventoRecibi(ByVal cdc As String)
        Mensaje("Documento Electrónico recibido, CDC " & cdc)
    End Sub

End Class
End Namespace
