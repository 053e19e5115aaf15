Imports System.Data.SqlClient
Imports BaseDeDatos
Imports Funcion
Imports System.Math
Imports vb = Microsoft.VisualBasic
Namespace Stock
Partial Public Class MovimientoHabitacion2
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    ''' <summary>
    ''' Copied once when the form is created, so a later change to Principal.TIEMPOGRACIA does not
    ''' reach a form that is already open.
    ''' </summary>
    Private MINUTOS_GRACIA As Integer = Principal.TIEMPOGRACIA
    Private sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' WithEvents lets handler methods bind to the timer's events through Handles.
    ''' </summary>
    Private WithEvents tmrMovimiento As New Timer

    Private cargandoControles As Boolean = False

    '*Base
    Private codFamiliaActual As Long = 0
    Private tipoMotelActual As Integer = 0
    Private codSucursalStockActual As Long = 0

    Private _esTicket As Boolean = False


    Private ReadOnly COLOR_TICKET As Color = Color.FromArgb(12, 138, 65)
    Private ReadOnly COLOR_FACTURA As Color = Color.FromArgb(16, 76, 181)
    Private ReadOnly COLOR_BOTON_DESHABILITADO As Color = Color.Gray


    '*Moneda
    Private codMonedaPredeterminada As Long = 0
    Private numMonedaPredeterminada As String = ""
    Private desMonedaPredeterminada As String = ""
    Private cotizacion1Predeterminada As Decimal = 0
    Private cotizacion2Predeterminada As Decimal = 0

    '*San Lorenzo: Tiene precio base distinto al aplicado (minuto adicional prorrateado)
    Private precioBase As Decimal = 0
    Private precioAplicado As Decimal = 0

    '*Asunción: Carga nueva misma habitación, primer precio segundo minuto en adelante
    Private tiempoBase As Integer = 0
    Private tiempoAdicional As Integer = 0
    Private precioAdicional As Decimal = 0

    '*Dormida Asunción
    Private precioDormida As Decimal = 0
    Private dormidaDisponible As Boolean = False
    ''' <summary>
    ''' MinValue means no overnight-rate check has been recorded yet.
    ''' </summary>
    Private ultimaVerificacionDormida As DateTime = DateTime.MinValue

    '*Totales Acumulados
    Private cantidadAdicionalesActual As Integer = 0
    Private importeAdicionalesActual As Decimal = 0
    Private totalHabitacion As Decimal = 0
    Private totalConsumo As Decimal = 0
    Private totalGeneral As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is still disposed even if disposing the components
        ' throws.
        Try
            ' components stays Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
