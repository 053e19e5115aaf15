' Holds the private per-instance state and several event-capable controls of a Windows Forms form,
' with no logic of its own.
Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

	Private Linea As Integer

	''' <summary>
	''' These Decimal fields can hold fractional quantities, unlike the Integer fields
	''' CantidadEntregada and CantidadVendida declared below.
	''' </summary>
	Private cantEntregada As Decimal
	Private cantPendiente As Decimal
	Private cantEntrega As Decimal
	Private cantVendida As Decimal

	Private Linea_1 As Integer
	Private Linea_2 As Integer

	Private EstadoDetalle As Integer

    Private codmoneda As Long
    Private NumVentas As Long
    Private ComCodigo As Long
    Private ControlLimite As Integer
    Private CantidadEntregada As Integer
    Private CantidadVendida As Integer
    Private StockNegativo As Integer
	Private decimales As Integer
	Private canDecimales As Integer
	Private NumeroAnterior As Integer
	Private madre As String
	Private madretabla As String
	Private existeCompro As Long
	Private existeVenta As Long
	Private ultimafila As Integer
	Private m As Integer
	Private ban As Integer
	Private EntTotal As String
    Private TipoEliminar As Integer
    Private ultimoent As Decimal
    Private ultimopend As Decimal
    Private sino As String
    Private nrotimb As String
    Private codTransferencia As Integer
    Private factura As Integer
    Private nombrereport As String
    Private ultimoinventario As String
    Private ORDENPREPARACION As String

    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls' events through Handles
    ''' clauses, and Friend exposes them within the assembly.
    ''' </summary>
    Friend WithEvents LblMotivoemision As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents cmdEnviarMail As Button

    Private NroTimbrado As String
    ''' <summary>
    ''' Starts as Nothing; once assigned, it can dispose the components added to it together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
End Namespace
