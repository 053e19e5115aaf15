Namespace Stock
Partial Class Cobro
    Inherits System.Windows.Forms.Form

    Private sentFuncion As New Funcion.Funcion
    Private Color1 As String
    Private Color2 As String
    Public dtFormaCobro As System.Data.DataTable
    Public dtCheque As System.Data.DataTable
    Public dtTarjeta As System.Data.DataTable
    Public dtNotaCredito As System.Data.DataTable
    Public Fecha1 As String
    Public canDecimales As Integer
    Private funcion As New Funcion.Funcion
    Private sentVentas As New SentVentas.Ventas
    Private codmoneda As Long
    Private Moneda As String
    Private aux As Decimal
    Private importeAuxiliar As Decimal
    Private canDecimalesFormaPago As Integer
    Private aceptar As Boolean = True
    Private codBanco As Long
    Private Banco As String
    Private Cheque As String
    Private Cuenta As String
    Private CodTipoDebito As String
    Private NumTipoDebito As String
    Private CodTipoCheque As String
    Private NumTipoCheque As String
    Private Beneficiario As String
    Private Fecha As String
    Private NumNotaCredito As String
    Private CodTarjeta As Long
    Private NumTarjeta As String
    Private TipoTarjeta As String
    Private Tarjeta As String
    Private CodTipoPago As Long
    Private TipoPago As String
    Private cotizacion1 As New TxtMoneda.TxtMoneda
    Private cotizacion2 As New TxtMoneda.TxtMoneda
    Private importeFormaCobro As New TxtMoneda.TxtMoneda
    Private importeIngresado As Decimal
    Private importeCobro As Decimal
    Private importeTotal As Decimal
    Private canDecimalesFormaCobro As Integer
    Private canDecimalesRedondeo As Integer
    Private canDecimalesRedondeoFormaPago As Integer
    Private lineaCobro As Integer
    Private diferencia As Decimal
    Private vuelto As Decimal
    Private FormaCobro As String
    Private codForCobro As Long
    Private codEstado As Long
    Private Librador As String
    Private modificarFormaCobro As Boolean = False
    Private modificarCheque As Boolean = False
    Private modificarTarjeta As Boolean = False
    Private modificarNotaCredito As Boolean = False
    Private CodDebito As Long
    Private CodigoDebito As Long
    Private codMedida As Long
    Private costoMedida As Decimal
    Private cantidadMedida As Decimal
    Private contenido As Decimal

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgCheque As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents tabIndex4 As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents dgTarjeta As System.Windows.Forms.DataGrid
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents tabIndex5 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents tabIndex3 As System.Windows.Forms.TextBox
    Friend WithEvents dgNotaCredito As System.Windows.Forms.DataGrid
    Friend WithEvents tabIndex6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents dgFormaCobro As System.Windows.Forms.DataGrid
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cmdAceptaFormaCobro As System.Windows.Forms.Button
    Friend WithEvents cmdEliminaFormaCobro As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdSalirFormaCobro As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents btAceptarFp As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTables()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
