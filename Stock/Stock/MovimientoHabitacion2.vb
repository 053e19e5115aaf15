' Declares the fields of a room-movement form: designer controls for the payments grid and the
' consumption-detail columns, ticket and invoice buttons, a pnlGracia panel with its labels and
' vacate button, DataTables for products, consumption detail and payments, and the four TIPO_MOTEL
' codes.
Imports BD
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MovimientoHabitacion2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, these controls can have their events wired through Handles clauses on
    ''' methods of this class.
    ''' </summary>
    Friend WithEvents btnEliminarCobro As System.Windows.Forms.Button
    Friend WithEvents dgvCobros As System.Windows.Forms.DataGridView
    Friend WithEvents colCobroCodTipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCobroForma As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCobroImporte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tlpBotones As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnTicket As System.Windows.Forms.Button
    Friend WithEvents btnFactura As System.Windows.Forms.Button
    Friend WithEvents colDetCodProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDetProducto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDetCantidad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDetPrecio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDetImporte As System.Windows.Forms.DataGridViewTextBoxColumn

    Private _detalleHabitacion As DetalleHabitacion
    ''' <summary>
    ''' These controls are plain Private fields without WithEvents, so any event wiring for them has
    ''' to use AddHandler.
    ''' </summary>
    Private pnlGracia As Panel
    Private tlpGracia As TableLayoutPanel
    Private lblGracia As Label
    Private lblGraciaDetalle As Label
    Private btnDesocuparGracia As Button
    ''' <summary>
    ''' These tables start as Nothing and must be assigned before any row or column access.
    ''' </summary>
    Private dtProductosHabitacion As DataTable

    Private dtDetalleConsumo As DataTable
    Private dtCobros As DataTable

    'Casa Central = 1
    'Frigobar = 2
    'Cocina = 3
    'Sex shop = 4

    Private Const TIPO_MOTEL_CASA_CENTRAL As Integer = 1
    Private Const TIPO_MOTEL_FRIGOBAR As Integer = 2
    Private Const TIPO_MOTEL_COCINA As Integer = 3
    Private Const TIPO_MOTEL_SEXSHOP As Integer = 4

    'colores botones ticket / factura


    'Moneda y cotizaciones base

    'Tarifa base y adicionales

    'Dormida disponible

    Private fechaInicioDormidaDisponible As Date
    ''' <summary>
    ''' Unassigned Date fields hold Date.MinValue.
    ''' </summary>
    Private fechaFinDormidaDisponible As Date

    'Datos para pestaña resumen


End Class

End Namespace
