' Declares the state of a Windows Forms form. It holds private working fields that the form's
' event handlers share, and WithEvents references to the controls and components placed on it. The
' Imports line brings SqlDataReader into scope for the shared reader field. Because every control
' is declared WithEvents, any method of the class can handle its events with a Handles clause.
' Those handlers read and write the private fields, so their values carry over from one event to
' the next for as long as the form instance lives.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is held as text rather than as a number, so leading zeros or formatting in the value
    ''' are kept exactly as assigned.
    ''' </summary>
    Private numero As String
    Private CargarFormaPago As Integer

    ''' <summary>
    ''' Decimal keeps base-ten fractions such as 0.1 exact, so a rate applied to an amount does not
    ''' pick up binary floating-point rounding error.
    ''' </summary>
    Private porcentaje_Iva As Decimal

    Private Color1 As String
    Private Color2 As String

    'Variables auxiliares para el ingreso de valores al detalle de los pedidos
    Private Linea As Integer
    ''' <summary>
    ''' Like the other Integer fields here, these start at 0 and keep that value until code assigns
    ''' them.
    ''' </summary>
    Private Linea_2 As Integer
    Private EstadoDetalle As Integer
    Private EstadoDetalle2 As Integer


    ''' <summary>
    ''' One reader is shared by the whole class. A SqlDataReader keeps its connection busy until it
    ''' is closed, so it must be closed before another command runs on the same connection, unless
    ''' that connection allows multiple active result sets.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' This starts False when the form is created and keeps whatever value it is given for the rest
    ''' of the form's life.
    ''' </summary>
    Private TablesAlreadyAdded As Boolean

    Private codmoneda As Long

    Private tipocliente As Long 'Variable para tipo de cliente si es minorista o por mayor/
    Private preciotransferencialista As Decimal 'PRECIO DE VENTA SEGUN LA LISTA DE PRECIO ASIGNADA A CADA CLIENTE
    Private VencimientoFactura As Integer
    ''' <summary>
    ''' Several percentages can share this one string, so it has to be split and converted before
    ''' any of them can be used in arithmetic.
    ''' </summary>
    Private PorcientoDescuento As String 'Guarda la cadena de texto que pueden ser varios porcientos de descuentos
    Private ControlLimite As Integer
    Private cuentacuota As Long 'Variable para el identificador de la ultima fila de las cuentas corrientes
    ''' <summary>
    ''' This is stored as a String, so any comparison with another date works on the text unless the
    ''' value is converted first.
    ''' </summary>
    Private fechaPV As String 'fecha de vigencia del precio de venta
    Private decimales As Integer
    Private candecimales As Integer
    Private costopro As Decimal
    Private ultimoinventario As String
    ''' <summary>
    ''' Decimal lets a quantity carry fractional units without binary rounding error.
    ''' </summary>
    Private CantidadTransferida As Decimal
    ''' <summary>
    ''' Handles clauses in this class can handle events of controls declared WithEvents. If one of
    ''' these references is replaced with another instance, the handlers detach from the old object
    ''' and attach to the new one.
    ''' </summary>
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents btnRemision As MetroFormCustomControls.CustomButton
    Friend WithEvents lblRemision As System.Windows.Forms.Label
    Friend WithEvents lblDatoComprobanteDE As System.Windows.Forms.LinkLabel
    Friend WithEvents btnEliminarRemision As Button
    Private usuarioTransferencia As Long 'Codigo de empleado que verificara si se puede realizar o no la transferencia

    ''' <summary>
    ''' This is the designer container; components registered in it are disposed together with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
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
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid shows whatever DataTable, DataView or DataSet its DataSource points to, so the
    ''' grid's content follows that source rather than being stored in the control itself.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents VsNetMenuProvider1 As vbWindowsUI.VSNetMenuProvider
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Declaring these buttons WithEvents only makes their references available. A click does
    ''' nothing until a method names one of them in a Handles clause.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like every control field here, these stay Nothing until an instance is assigned, so any use
    ''' before then raises a NullReferenceException.
    ''' </summary>
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox

End Class
End Namespace
