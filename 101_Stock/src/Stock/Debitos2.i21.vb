Namespace Stock
''' <summary>
''' What the second debit note screen calls and its files do not hold, as the electronic one
''' (Debitos_FacturacionElectronica) does it under its later names: its start joined to its Load,
''' its captions, its header and line cleared, its bindings cleared and its buttons' two states
''' (Pantallas), its messages, and the rounding of a line's unit cost and VAT.
''' </summary>
Partial Public Class Debitos2

    ''' <summary>The screen opens on a new note; the machines' table is empty until a customer's are loaded.</summary>
    Private Sub Debitos2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        dtMaq = New DataTable("dtMaq")
        _Load()
    End Sub

    ''' <summary>The captions that show a record's descriptions start empty (the designer leaves each its own name).</summary>
    Private Sub Texto()
        Vaciar(Label6, Label7, Label19, Label20, Label21, Label29, Label36, Label39, Label41, Label43, Label54, Label56, Label57, Label90, Label140,
               lblCorreo, lblDescripSuc)
    End Sub

    ''' <summary>The header, totals, lines and instalments of the note on screen, as AsignarDataBindsBuscar fills them.</summary>
    Private Sub limpiar()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, TextBox18, TextBox20, TextBox21, TextBox23, TextBox24, TextBox29, TextBox45,
               txtNumSucursal, TxtWhatsapp, txtbcocliente, Label19, Label20, Label21, Label29, Label36, Label39, Label41, Label43, Label47, lblDescripSuc,
               lblPedido, TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda27)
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

    Private Sub Mensaje(ByVal texto As String, Optional ByRef popup As WinPopup.WinPopup = Nothing)
        Principal.Mensaje(texto, popup)
    End Sub

    ''' <summary>The amount rounded to the decimals, as the electronic screen rounds a line's unit cost and VAT.</summary>
    Private Shared Function TruncaRedondea(ByVal valor As Decimal, ByVal decimales As Integer) As Decimal
        Return Math.Round(valor, decimales)
    End Function

End Class
End Namespace
