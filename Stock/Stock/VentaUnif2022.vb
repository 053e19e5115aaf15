' Holds the state of a Windows Forms form: private per-instance number, string and decimal fields,
' two SQL data readers, and Friend WithEvents references to its text boxes, currency boxes,
' labels, buttons, grid and numeric spinner. No methods or initializers appear here, so every
' field starts at its type's default (zero or Nothing) until a method of the class assigns it. The
' Crystal Reports and BD.Datos imports make those namespaces available to the class's code without
' qualification.
Imports BD.Datos
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class VentaUnif2022
#Region "Declraciones Area"
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Dim at class level makes the field Private to the class and separate for each open
    ''' instance of the form, so two open copies never share these values.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Dim Codindicadorpresencia As Long
    Dim CargarFormaPago As Short
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' One As clause after a comma-separated list types every name in it, so both are Long, and the
    ''' next declaration likewise yields three Decimals.
    ''' </summary>
    Dim codmoneda, tipocliente As Long
    Dim precioventalista, ultimocostociva, preciofinal As Decimal
    ''' <summary>
    ''' Each name here has its own As clause, so the two fields get different types in a single
    ''' statement.
    ''' </summary>
    Dim VencimientoFactura As Integer, PorcientoDescuento As Decimal
    Dim LimiteCredito, totalsaldo As Decimal
    Dim ControlLimite, ModificaPrecio, StockNegativo As Integer
    Dim cuentacuota As Long, fechaPV As String
    Dim canDecimales As Integer
    Dim numero As String
    Dim Estado, diasVencimiento As Integer
    Dim cantidadcuotas, frecuencia As Decimal
    ''' <summary>
    ''' Const is fixed at compile time and implicitly Shared, so the value 5 is the same for every
    ''' instance and cannot be assigned at run time.
    ''' </summary>
    Const CantidadDatos As Short = 5
    Dim ultimaLinea As Integer
    Dim tipoprecio As Integer
    Dim existeCompro As Long
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until Close is called, so this reader and dr
    ''' must be closed before another command runs on the same connection, unless multiple active
    ''' result sets are enabled.
    ''' </summary>
    Dim drVentas As SqlClient.SqlDataReader
    Dim codcompro As Long
    Dim numcompro As String
    Dim minimafecha As String
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal
    Dim porcen As Decimal
    Dim UsuarioVenta As Long
    Dim porcencomision As Decimal
    Dim sino As String
    Dim ultimocosto, costopro As Decimal
    Dim rango1, rango2 As String
    Dim ultimoinventario As String
    Dim ruc As String
    Dim cedula As String
    Dim dirCliente As String
    Dim telCliente As String
    Dim preciobrutociva As Decimal
    Dim precionetociva As Decimal
    Dim Timbrado As String
    Dim iniciovigencia As String
    Dim finvigencia As String
    Dim ModalidadPago As Short
    Dim FormatoDecimales As String
    Dim CONSULTADESC As Decimal
    Dim dr As SqlClient.SqlDataReader


#End Region

#Region "Controles Visuales WindowsForms"

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' assigning a new control to the field moves those handlers to it; Friend exposes the fields
    ''' to the whole assembly.
    ''' </summary>
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalAnticipo As TxtMoneda.TxtMoneda
    Friend WithEvents Label35 As System.Windows.Forms.Label

    ''' <summary>
    ''' Non-visual components added to this container can be disposed together with it; the field
    ''' stays Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtCodventa As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Tipocomprobante As System.Windows.Forms.Label
    Friend WithEvents Lbl_Numero As System.Windows.Forms.Label
    Friend WithEvents TxtTipoComprobante As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumVenta As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Fecha As System.Windows.Forms.Label
    Friend WithEvents TxtFechaVenta As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Cotizacion1 As System.Windows.Forms.Label
#End Region

End Class
End Namespace
