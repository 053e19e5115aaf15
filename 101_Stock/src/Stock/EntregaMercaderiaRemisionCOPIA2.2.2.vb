Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent assigns them, so nothing may
    ''' touch a control before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the component container only on an explicit Dispose call; on the finalizer path
    ''' (disposing False) those objects may already be finalized, so only the base cleanup runs.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Dim sentVentas As New SentVentas.Ventas
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim myDataSet As DataSet = New DataSet("myDataSet")
    Dim myDataSet2 As DataSet = New DataSet("myDataSet2")
    ''' <summary>
    ''' A table's name becomes its key in a DataSet's Tables collection once added, so lookups by
    ''' name depend on these strings.
    ''' </summary>
    Dim detEntrega As DataTable = New DataTable("detEntrega")
    Dim detEntregaDetVentas As DataTable = New DataTable("detEntregaDetVentas")
    Dim DetEntregaVentas As DataTable = New DataTable("DetEntregaVentas")

    ''' <summary>
    ''' Converting 0 gives the text "0", not an empty string.
    ''' </summary>
    Dim condiciones As String = CType(0, String)

    Dim ds As DataSet = New DataSet
    Dim DsMover As DataSet = New DataSet
    Dim NroSerie As String = ""
    ''' <summary>
    ''' These flags hold the text "SI" or "NO" rather than a Boolean, so tests against them must use
    ''' those exact strings.
    ''' </summary>
    Private CargarOP As String = "SI"
    Private CargarSINOP As String = "NO"

End Class
End Namespace
