' Declares a Windows form's shared state: public helper objects and empty, named DataTables that
' its code can read or fill, a flag and a counter. Its constructor builds the designer controls,
' and Dispose releases the component container before the base form.
Imports SentOTFennobex
Imports SentAjustes
Imports SentRangoComprobanteDetalle
Imports SentTransferencias
Imports SentProductosucursal

Namespace Stock
Partial Public Class AjustesNuevo

    Inherits System.Windows.Forms.Form

    Dim directorio As String = ""

    Public SentOrdenTrabajo As New SentOTFennobex.Orden
    Public sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Public sentAjustes As New SentAjustes.Ajustes
    Dim SentTransferencias As New SentTransferencias.Transferencias
    Public CargarDatos As Boolean = True

    ''' <summary>
    ''' Each table is created empty, with only its TableName set and no columns or rows.
    ''' </summary>
    Public detAjustes As New DataTable("detAjustes")
    Public detDsn As New DataTable("detEsn")
    Public detSimcard As New DataTable("SimCard")
    Public detTarjetas As New DataTable("Tarjetas")
    Public detRango As New DataTable("Rangos")
    Public detindoor As New DataTable("INDOOR")
    Public detRouter As New DataTable("ROUTER")
    Public detOutdoor As New DataTable("OUTDOOR")
    Public detSwitch As New DataTable("SWITCH")
    ''' <summary>
    ''' Starts at zero for each new form instance.
    ''' </summary>
    Dim contador As Int64 = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose call, where disposing is
        ' True, not from the finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed in both cases, after the components.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
