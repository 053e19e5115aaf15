' Declares the state and controls of a Windows Forms window in the stock namespace. It has two
' groups: private class-level fields that keep values between event handlers, and the Friend
' WithEvents controls placed by the form designer. The Imports bring data-access types, SqlClient
' and several imported types or modules into scope, so their members can be called without
' qualification. Because the class is Partial, every part of the same class can use these fields
' and controls.
Imports BD.Datos
Imports Funcion
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Funcion.Cadenas
Imports sentAutorizacionPresupuesto.AutorizacionPresupuesto
Imports SentIva.Iva
Imports SentAjustes.Ajustes
Imports SentPrecioVenta
Imports SentPresupuestoVenta.Presupuesto


Namespace stock
Partial Public Class AutorizacionPresupuesto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fields declared with Dim at class level are Private and start at their type defaults until
    ''' assigned. The Integer, Long and Decimal fields start at 0, the Boolean at False, and the
    ''' String, reader and grid fields at Nothing.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' Kept in a field, the reader can outlive the method that opened it. It stays open, and keeps
    ''' its connection in use, until it is closed.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' WithEvents lets methods bind to this grid's events through a Handles clause. Assigning a new
    ''' DataGrid to the field moves those handlers to the new instance, and assigning Nothing
    ''' detaches them.
    ''' </summary>
    Dim WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Dim WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim Estado As Integer
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Friend makes these controls reachable from other code in the same assembly, and WithEvents
    ''' lets handlers attach to them through Handles clauses. Renaming one here without updating its
    ''' other uses breaks those clauses and references.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' These two fields are typed as ColorPicker from the ColorPickerEB48 library, not as a
    ''' standard Windows Forms control, so their members come from that type.
    ''' </summary>
    Friend WithEvents TopLeftColor As ColorPickerEB48.ColorPicker
    Friend WithEvents BottomRightColor As ColorPickerEB48.ColorPicker
    ''' <summary>
    ''' TxtMoneda fields are instances of the TxtMoneda.TxtMoneda control type from a separate
    ''' library, not standard TextBoxes. Their properties and events are therefore defined by that
    ''' type.
    ''' </summary>
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Both buttons are declared WithEvents, so their Click handlers can be attached with a Handles
    ''' clause in any part of the class.
    ''' </summary>
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdRechazar As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
#End Region 'Windows Form Designer generated code

End Class
End Namespace
