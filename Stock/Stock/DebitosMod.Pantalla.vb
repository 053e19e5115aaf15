Namespace Stock
''' <summary>
''' What the earlier debit note screen calls and its files do not hold, as the electronic one
''' (Debitos_FacturacionElectronica) does it under its later names: its start, its header and line
''' cleared, its bindings cleared and its buttons' two states (Pantallas), and its messages.
''' </summary>
Partial Public Class DebitosMod

    ''' <summary>
    ''' Its data classes and the lines' table are made before the designer's boxes are, whose
    ''' handlers already read them.
    ''' </summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion
        sentfuncion2 = New Funcion.Cadenas
        sentVentas = New SentVentas.Ventas
        sentIva = New SentIva.IVA
        SentSaldoCliente = New SentSaldoCliente.SaldoCliente
        sentautorizacion = New SentAutorizacion.Autorizacion
        sentdetpc = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
        SentMaquinaDetalle = New SentMaquinas.MaquinaCliente
        myDataSet2 = New DataSet
        dtMaq = New DataTable("dtMaq")
        MakeTable()
        InitializeComponent()
    End Sub

    ''' <summary>The screen opens on a new note, with its tables made, as its save and cancel start it again.</summary>
    Private Sub Ventas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        HabilitarBotones()
        Panel5.Visible = False
        Panel4.Visible = True
        Panel4.BringToFront()
        lbl()
        MoverLinea(Me, False)
        CargarDatos = True
        IvaPredeterminado()
        Me.Text = "Débitos"
        nombrereport = "infactura"
        cantidadLineas = 19
        MakeTable()
        MakeTableCheque()
        MakeTableFormaCobro()
        MakeTableNotaCredito()
        MakeTableTarjeta()
        MakeTableMaquina()
        Nuevo()
        CantidadesNeg()
        WinPopup1.BringToFront()
    End Sub

    ''' <summary>The header, totals, lines and instalments of the note on screen, as AsignarDataBindsBuscar fills them (Pantallas.VaciarNota).</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        If detVentas IsNot Nothing Then detVentas.Rows.Clear()
        If detCobranza IsNot Nothing Then detCobranza.Rows.Clear()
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

End Class
End Namespace
