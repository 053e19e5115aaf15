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

    Private Sub eventoRecibi(ByVal cdc As String)
        Mensaje("Documento Electrónico recibido, CDC " & cdc)
    End Sub

End Class
End Namespace
