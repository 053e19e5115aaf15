' Holds the state of a purchase's payment-method form. Public fields carry the purchase totals,
' supplier, currency and detail tables for payment lines, cheques, cards, credit notes and
' retentions. Private fields hold per-entry values such as bank, cheque, card, retention, cash-box
' and concept data, plus decimal-place counts. Construction builds the designer controls first,
' then runs event assignment, Texto and Limpiar in that order. Dispose releases the component
' container together with the form.
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Public modificar As Integer
    Public canDecimales As Integer
    Public TotalImporte As Decimal
    Public CodigoCompra As Long
    Public Origen As Long
    ''' <summary>
    ''' These ...Datos tables stay Nothing until something assigns them, unlike detFormaPago and the
    ''' dt... tables below, which exist empty from construction.
    ''' </summary>
    Public detFormaPagoDatos As DataTable
    Public detChequeDatos As DataTable
    Public detTarjetaDatos As DataTable
    Public detNotaCreditoDatos As DataTable
    Public detRetencionDatos As DataTable
    Public Fecha1 As New Fecha.Fecha
    Public Moneda As String
    Public NumMoneda As String
    Public CodProveedor As Long
    Public DesProveedor As String
    Dim codmoneda As Long
    Public detFormaPago As New DataTable
    Public dtCheque As New DataTable
    Public dtTarjeta As New DataTable
    Public dtNotaCredito As New DataTable
    Public dtRetencion As New DataTable
    Dim aux As Decimal
    Dim importeAuxiliar As Decimal
    Public TipoComprobante As Long
    Dim canDecimalesFormaPago As Integer
    Dim aceptar As Boolean = True
    Dim codBanco As Long
    Dim Banco As String 'Banco de Cheque
    Dim Cheque As String 'Numero de Cheque
    Dim Cuenta As String 'Cuenta Bancaria del Cheque
    Dim CodTipoDebito As String
    Dim NumTipoDebito As String
    Dim DesTipoDebito As String
    Dim CodTipoCheque As String
    Dim NumTipoCheque As String
    Dim DesTipoCheque As String
    Dim Beneficiario As String
    Dim NumNotaCredito As String
    Dim CodTarjeta As Long
    Dim TipoTarjeta As String 'Descripcion de TipoTarjeta
    Dim Tarjeta As String 'Descripcion de Tarjeta
    Dim CodTipoPago As Long
    Dim TipoPago As String 'Descripcion de Tipo de Pago
    Dim CodComprobanteRet As Long
    Dim NumComprobanteRet As String
    Dim DesComprobanteRet As String
    Dim CodigoRet As String
    Dim NumeroRet As String
    Dim FechaRet As String
    Dim NumCaja As Long
    Dim NumeroCaja As String
    Dim CodConcepto As Long
    Dim NumConcepto As String
    Dim DesConcepto As String
    Dim NumeroEgreso As String = ""
    ''' <summary>
    ''' These TxtMoneda instances are created in field initializers, which VB runs before the
    ''' constructor body, so they already exist when Texto and Limpiar run.
    ''' </summary>
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim TxtImporteFormaPago As New TxtMoneda.TxtMoneda
    Dim TxtImporteIngresado As New TxtMoneda.TxtMoneda
    Public TxtMonedaC1 As New TxtMoneda.TxtMoneda
    Public TxtTotalFormaPago As New TxtMoneda.TxtMoneda
    Dim TxtMonedaVuelto As New TxtMoneda.TxtMoneda
    Public importeTotal As Decimal
    Public TxtTotalImporteRetencion As New TxtMoneda.TxtMoneda
    Public Fecha3 As New Fecha.Fecha
    Dim importeIngresado As Decimal
    Dim importePago As Decimal
    Dim canDecimalesRedondeo As Integer
    Dim canDecimalesRedondeoFormaPago As Integer
    Dim lineaPago As Integer
    Dim diferencia As Decimal
    Dim vuelto As Decimal
    ''' <summary>
    ''' All five modificar... flags start False and aceptar starts True, so a fresh form begins in
    ''' that state until some method changes them.
    ''' </summary>
    Dim modificarFormaPago As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
    Dim modificarRetencion As Boolean = False
    Dim actualizarStock As Integer
    Dim CodDebito As Long
    Dim CodigoDebito As Long
    Dim linea_6 As Long

    Private linea As Long

    Dim newRow1 As DataRow

    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must run first so the controls exist before events are assigned and
        ' before Texto and Limpiar run on the form.
        Principal.AsignarEventos(Me)
        Texto()
        Limpiar()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so the component container is
        ' released only then, while the base form is disposed in every case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers for the accept button and the two color pickers attach through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker

End Class
End Namespace
