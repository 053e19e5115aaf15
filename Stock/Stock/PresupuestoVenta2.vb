' Declares the private working state and the designer-managed controls of a MetroFramework form
' class in the Stock namespace, with no methods of its own. The state fields are plain Dim
' members, so they are private, start at zero, False or Nothing, and keep their values for the
' life of each form instance rather than for a single call. The controls are Friend WithEvents
' fields, so any code in the assembly can reach them, and Handles clauses bind to whichever
' control is currently assigned.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class PresupuestoVenta2
    Inherits MetroFramework.Forms.MetroForm


    'Agregado 13/11/11

    Dim CargarFormaPago As Integer
    ''' <summary>
    ''' Amounts, rates and percentages are Decimal so they stay exact in base ten. Changing them to
    ''' Double would let binary rounding drift into totals, discounts and balances.
    ''' </summary>
    Dim porcentaje_Iva As Decimal
    ''' <summary>
    ''' Color1 and Color2 are typed as String rather than System.Drawing.Color, so they start as
    ''' Nothing and hold only text until they are assigned.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    ''' <summary>
    ''' Int32 and Integer name the same 32-bit type, so EstadoDetalle and EstadoDetalle2 behave
    ''' exactly like Linea and Linea_2 above.
    ''' </summary>
    Dim EstadoDetalle As Int32
    Dim EstadoDetalle2 As Int32
    ''' <summary>
    ''' A reader kept in a field stays open across calls until it is closed. While it is open, its
    ''' connection cannot run any other command unless multiple active result sets are enabled, so
    ''' close it before reusing the connection.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Starts as False for each new instance of the form, and nothing here resets it between uses
    ''' of the same instance.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    ''' <summary>
    ''' Long is 64-bit, so codmoneda and tipocliente can hold values above Integer's limit of
    ''' 2,147,483,647 without overflow.
    ''' </summary>
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim tipoPrecio As Integer
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer

    Dim numero As String
    Dim NumeroAnterior As Integer
    Dim diasVencimiento As Integer
    Dim existePXsucursal As Boolean
    ''' <summary>
    ''' cantidadcuotas and frecuencia are Decimal, so a value such as 2.5 is kept as is. Assigned to
    ''' an Integer instead, 2.5 would become 2 and 3.5 would become 4, because Visual Basic rounds
    ''' halves to even.
    ''' </summary>
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal

    Dim madre As String
    Dim madretabla As String

    Dim ultimafila As Int32
    Dim ivaprueba As Decimal

    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Dim porcen As Decimal
    Dim cotizacionMP As Decimal

    Dim sino As String
    Dim ultimocosto As Decimal
    Dim sinodesc As String
    Dim listaprecio As Long
    Dim NUMPRECIOLISTA As String
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim costopro As Decimal
    Dim costoacumulado As Decimal
    Dim costoahora As Decimal
    Dim costoproorigen As Decimal
    Dim ClienteActi As Long

    ''' <summary>
    ''' Components added to this container are disposed together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label7 As MetroFormCustomControls.CustomControl1
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label20 As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' One ToolTip component serves every control, and each control's text is set through
    ''' ToolTip1.SetToolTip rather than on the control itself.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A PictureBox raises Click but cannot take keyboard focus, so Tab never reaches these image
    ''' controls.
    ''' </summary>
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' dgDetalle is the older DataGrid control, not DataGridView, so it has no Rows collection and
    ''' shows whatever its DataSource supplies.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label9 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label8 As MetroFormCustomControls.CustomControl1
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons exclude each other automatically only among those that share one parent
    ''' container.
    ''' </summary>
    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda

End Class
End Namespace
