' Holds the state of a Windows form partial class: line codes read from Principal, data-access
' objects, named in-memory DataTables for transfers, cards, ranges and equipment kinds, and
' counters, plus construction and disposal.
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In VB these initializers run inside the constructor right after MyBase.New, so each form
    ''' instance copies Principal's values at that moment.
    ''' </summary>
    Dim CodLineaTarjeta As Long = Principal.TARJETAS
    Dim CodLineaDsn As Long = Principal.ESN
    Dim CodLineaSimCard As Long = Principal.SIMCARD
    Dim CodSucursalDestino As Long = 0
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Dim SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim detTransferencias As New DataTable("detTransferencias")
    Dim detTarjeta As New DataTable("Tarjeta")
    Dim detTarjetaModificacion As New DataTable("detTarjetaModificacion")
    Dim detTarjetaUltimo As New DataTable("detTarjetaUltimo")
    Dim detTpy As New DataTable("Tpy")
    Dim CargarDatos As Boolean = True
    Dim dtDatos As New DataTable
    Dim detRango As New DataTable("Rangos")
    Dim detRangoTpy As New DataTable("RangosTpy")
    Dim detDsn As New DataTable("detEsn")
    Dim detEquipoModificacion As New DataTable("detEquipoModificacion")
    Dim detSimcard As New DataTable("SimCard")
    Dim detIndoor As New DataTable("INDOOR")
    Dim detRouter As New DataTable("ROUTER")
    Dim detSwitch As New DataTable("SWITCH")
    Dim detOutdoor As New DataTable("OUTDOOR")
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim CodigoProducto As Long = 0
    Dim contador As Long = 0
    Dim NumeroSugerido As String = ""

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' When disposing is False, only base cleanup runs; MyBase.Dispose is called in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The Nothing check skips release when the designer created no components.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
