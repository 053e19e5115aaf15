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

    ''' <summary>The captions that show a record's descriptions start empty (Pantallas.SinRotulos).</summary>
    Private Sub Texto()
        SinRotulos(Me)
    End Sub

    ''' <summary>The header, totals, lines and instalments of the note on screen, as AsignarDataBindsBuscar fills them (Pantallas.VaciarNota).</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
    End Sub

    ''' <summary>The line being entered: the product, its amounts, discount, commission and stock.</summary>
    Private Sub limpiarDetalle()
        VaciarNota(Me, True)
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
