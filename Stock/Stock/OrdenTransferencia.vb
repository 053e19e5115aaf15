' Declares the shared state of a Windows Forms form: scalar fields for amounts, terms, counters
' and flags, followed by the form's controls. All fields belong to the class instance, so every
' method in the partial class reads and writes the same values. The controls are declared
' WithEvents so that methods with Handles clauses can react to their events.
Namespace stock
Partial Public Class OrdenTransferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In VB.NET the As clause applies to every name in the list, so both variables are String.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    ''' <summary>
    ''' A data reader held in a field reads forward only and keeps its connection busy until it is
    ''' closed, so it must be closed before that connection runs another command.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim codmoneda As Long
    Dim tipocliente As Long
    ''' <summary>
    ''' Decimal stores amounts in base ten, so prices, discounts and balances such as 0.1 add
    ''' without binary rounding error.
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
    Dim madre As String
    Dim madretabla As String
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer

    ''' <summary>
    ''' Container for non-visual components; disposing it disposes every component added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles-clause
    ''' handlers off the old instance and onto the new one.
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
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid control, distinct from DataGridView.
    ''' </summary>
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
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents rbCotizacion1Venta As RadioButton
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents rbCotizacion2Venta As RadioButton

End Class
End Namespace
