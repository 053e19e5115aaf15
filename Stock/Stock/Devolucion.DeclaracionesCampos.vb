' Declares the fields of the Devolucion form for one part of a partial class, holding no logic.
' The first fields are working values: a number, line counters, status flags and the figures of a
' sale price. The rest are the form's controls, declared WithEvents so that handlers in any part
' of the class can bind to them with Handles clauses. Each field starts at its type's default
' until assigned: Nothing, zero or False.
Imports LaMarvin.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Environment
Imports System.Data.SqlClient

Imports stock.BD

Imports Funcion
Imports FacturacionElectronica
Imports SentPrecioVenta
Imports SentDetallePc

Namespace stock
Partial Public Class Devolucion
    Inherits Form

    ''' <summary>
    ''' Being a String, this starts as Nothing rather than an empty string, so calling a member such
    ''' as Length on it throws until something assigns it.
    ''' </summary>
    Dim numero As String
    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Starts at 0, so any tax worked out from it before it is loaded comes out zero.
    ''' </summary>
    Dim porcentaje_Iva As Decimal

    ''' <summary>
    ''' Both Linea and Linea_2 are Integer under the same shared As clause, and both start at 0.
    ''' </summary>
    Dim Linea, Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer

    '*** DataReader ***
    ''' <summary>
    ''' Starts False until set.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean

    'para el precio final teotico
    Dim codmoneda As Long
    Dim cuentacuota As Long
    ''' <summary>
    ''' Kept as text, not a Date, so comparing or sorting two of these values is done on characters
    ''' rather than on calendar order.
    ''' </summary>
    Dim fechaPV As String
    ''' <summary>
    ''' The price figures from here down are Decimal, so sums of money keep exact base-10 fractions
    ''' without binary rounding. Each starts at zero.
    ''' </summary>
    Dim prelisventa As Decimal
    Dim prenetventa As Decimal
    Dim prebruventa As Decimal
    Dim cosventa As Decimal
    Dim ivaventa As Decimal
    Dim descventa As Decimal
    Dim porcomiventa As Decimal
    Dim cosproventa As Decimal

    Dim decimales As Integer   'para saber cuantos decimales utilizar en los textbox del precio deventa

    Dim tipoCliente As Long

    Dim cantidadLineas As Integer
    Dim madre As String
    Dim madretabla As String
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer

    ''' <summary>
    ''' Declared apart from the designer block but still WithEvents, so Handles clauses on it work
    ''' the same way.
    ''' </summary>
    Friend WithEvents cmdEnviarMail As Button
    Dim numtalle As String
    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls below are Friend, so other code in the same assembly can reach them. They are
    ''' WithEvents, so their events can be bound with Handles clauses. Each stays Nothing until an
    ''' instance is created and assigned, and any use before that throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Copiar2 As PictureBox
    Friend WithEvents Zoom2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
    Friend WithEvents Zoom1 As PictureBox
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TopLeftColor As ColorPicker
    Friend WithEvents BottomRightColor As ColorPicker
    Friend WithEvents Linea2 As Label
    Friend WithEvents GroupBox5 As GroupBox
    ''' <summary>
    ''' Being RadioButtons, those that share a parent container uncheck each other, so only one of
    ''' them stays checked at a time.
    ''' </summary>
    Friend WithEvents rbCotizacion1Venta As RadioButton
    Friend WithEvents rbCotizacion1Compra As RadioButton
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents rbCotizacion2Venta As RadioButton
    Friend WithEvents rbCotizacion2Compra As RadioButton
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As Panel
    ''' <summary>
    ''' These buttons are only declared here. A click does nothing unless a Handles clause or
    ''' AddHandler somewhere in the class binds it to a method.
    ''' </summary>
    Friend WithEvents cmdEliminar As Button
    Friend WithEvents cmdPrimero As Button
    Friend WithEvents cmdBuscar As Button
    Friend WithEvents cmdCancelar As Button
    Friend WithEvents cmdModificar As Button
    Friend WithEvents cmdUltimo As Button
    Friend WithEvents cmdSiguiente As Button
    Friend WithEvents cmdAnterior As Button
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Label31 As Label
    Friend WithEvents TxtMonedaTemp As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
End Class

End Namespace
