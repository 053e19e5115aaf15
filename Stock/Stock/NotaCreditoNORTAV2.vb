' Declares per-instance state for one partial part of the NotaCredito form: private working fields
' for amounts, counters and text values, plus control fields in the designer's style. This part
' has no methods, so these values are set and read only by code in the class's other partial
' parts. Each field is an instance member, so two open copies of the form never share these
' values.
Imports Funcion
Imports System.Data.SqlClient
Imports BD.Conexion
Imports APIShopping
Imports SentInformes
Imports EsquemasFacturacionElectronica
Imports FacturacionElectronica

Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes a field Private, so this and the other Dim fields are visible to
    ''' every partial part of NotaCredito but not outside it.
    ''' </summary>
    Dim numero As String

    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Decimal keeps a percentage such as 10 exact in base 10, so multiplying an amount by it adds
    ''' no binary rounding error.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    Dim Linea As Integer
    Dim Linea_2 As Integer 'Cantidad de Lineas en el grid de Detalle de Notas de Credito
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer

    ''' <summary>
    ''' Starts False on each new form instance and changes only when assigned.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Numeric fields start at zero and String fields at Nothing on each new form instance until
    ''' something assigns them.
    ''' </summary>
    Dim codmoneda As Long
    Dim cuentacuota As Long
    ''' <summary>
    ''' Held as a String, so comparing or adding to this date needs an explicit conversion first.
    ''' </summary>
    Dim fechaPV As String
    ''' <summary>
    ''' These sale amounts are also Decimal, so sums and differences of them stay exact to the cent
    ''' instead of drifting as Double values would.
    ''' </summary>
    Dim prelisventa As Decimal
    Dim prenetventa As Decimal
    Dim prebruventa As Decimal
    Dim cosventa As Decimal
    Dim ivaventa As Decimal
    Dim descventa As Decimal
    Dim porcomiventa As Decimal
    Dim cosproventa As Decimal
    Dim decimales As Integer
    Dim tipoCliente As Long
    Dim totalsaldo As Decimal
    Dim totalsaldofactura As Decimal
    Dim impresion As Long
    Dim tipoNC As Long
    Dim puerto As String
    Dim NroTimbrado As String
    Dim nombrereport As String

    ''' <summary>
    ''' Short is a 16-bit type, so this holds only values from -32768 to 32767.
    ''' </summary>
    Dim ModificaPrecioNC As Short
    Dim numCompro As String
    Dim serie As String
    Dim inicioValidezTimbrado As String
    Dim codCompro As Integer
    ''' <summary>
    ''' Stays Nothing until some code assigns a container to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#Region "inicializa"

#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to such
    ''' a field moves those handlers to the new instance automatically.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Friend makes this and the other control fields reachable from any code in the same assembly,
    ''' not only from this form.
    ''' </summary>
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
#End Region

End Class
End Namespace
