' Declares the form-level state and control references of a Windows Forms form, kept as a partial
' class so that its members can be spread over several files. The plain Dim fields are private to
' the class and keep their values between event calls. The Friend WithEvents controls can raise
' events to methods that name them in Handles clauses. No logic runs here, and every field starts
' at its type's default: zero for numbers and Nothing for strings and objects.
Imports CrystalDecisions.CrystalReports.Engine
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports SentOrdenCompra
Imports SentDetallePc
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Namespace stock
Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Dim campo_clave_tablas As String
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    ''' <summary>
    ''' When a Dim list shares one As clause, each name gets that type, so all three here are
    ''' Integer.
    ''' </summary>
    Dim Linea_2, EstadoDetalle, EstadoDetalle2 As Integer

    ''' <summary>
    ''' This is a single form-level reader slot. While a SqlDataReader is open, its connection
    ''' cannot run another command unless multiple active result sets are enabled, so it should be
    ''' closed before this field is reused.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim codmoneda As Long
    Dim tipocliente As Long
    ''' <summary>
    ''' Decimal holds base-10 amounts exactly, so prices, percentages and balances stored this way
    ''' do not pick up binary rounding.
    ''' </summary>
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
    Dim Estado As Integer
    Dim diasVencimiento As Integer
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim madre, madretabla As String
    Dim ultimafila As Integer
    ''' <summary>
    ''' As with the earlier lists, m, con and ban are all Integer.
    ''' </summary>
    Dim m, con, ban As Integer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend lets other code in the same assembly reach these controls, and WithEvents lets
    ''' handler methods bind to their events.
    ''' </summary>
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Nuevo2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents Copiar2 As PictureBox
    Friend WithEvents Zoom2 As PictureBox
    Friend WithEvents Copiar1 As PictureBox
    Friend WithEvents Zoom1 As PictureBox
    Friend WithEvents Nuevo1 As PictureBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents dgDetalle As DataGrid
    Friend WithEvents Linea5 As Label
    Friend WithEvents Linea3 As Label
    Friend WithEvents Linea4 As Label
    Friend WithEvents Linea6 As Label
    Friend WithEvents Linea1 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents rbCotizacion1Venta As RadioButton
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents rbCotizacion2Venta As RadioButton

#End Region

End Class
End Namespace
