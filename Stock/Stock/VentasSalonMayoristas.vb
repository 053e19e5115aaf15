' Part of a Windows Forms form: the constructor builds the designer controls, runs the table setup
' routines and limpiar, then passes the form and four panels to Principal.AsignarEventos before
' Configuraciones runs last.
Imports BD
Imports SentVentas
Imports System.Data.Sql

Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

    Private sentVentas As New SentVentas.Ventas
    Private sentIva As New SentIva.IVA
    Private SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim dtDatos As New DataTable
    Public CargarDatos As Boolean = True
    Public Sucursal As String = ""
    Dim Ip As String = ""
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda

    Public Sub New()
        InitializeComponent()
        MakeTable()
        MakeTableFpago()
        MakeTablePresupuestoVenta()
        MakeTableEnvase()
        limpiar()
        ' The form and each panel are passed separately to AsignarEventos.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)
        Principal.AsignarEventos(Panel2)
        Principal.AsignarEventos(Panel3)
        Principal.AsignarEventos(Panel4)
        Configuraciones()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only when disposing is true and it exists; the base
        ' form is always disposed.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
