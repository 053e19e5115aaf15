' Declares a Windows Forms form, its constructor and disposal, its designer-managed controls, and
' the form-level state that its event code shares. The constructor builds the base form first and
' then calls InitializeComponent, so every control field is set up only after that call returns.
' Dispose releases the designer's component container before handing off to the base form. The
' fields after the region keep their values for the life of the form instance and are visible to
' every method of the partial class, so code in other parts of the class reads and writes the same
' tables, counters and flags.
Imports Funcion

Namespace Stock
Partial Public Class PedidoResposicion

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New must run first so the underlying Form exists before InitializeComponent adds
    ''' controls to it. Field initializers such as the New DataTable declarations run after
    ''' MyBase.New and before InitializeComponent.
    ''' </summary>
    Public Sub New()
        ' Any code that touches a control must run after this constructor. Until
        ' InitializeComponent assigns them, the WithEvents control fields are Nothing.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On a finalizer pass it is False, and
        ' other managed objects must not be touched then.
        If disposing Then
            ' components stays Nothing when the form holds no designer components, so the check
            ' avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether disposing is True or False, so the base Form always releases its own handle
        ' and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend gives other code in the same assembly direct access to these controls. WithEvents
    ''' lets methods attach with Handles clauses, and assigning a new instance to one of these
    ''' fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMoneda37 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda34 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared like the other controls, so it is set up only by the designer initialization and
    ''' not by this declaration.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgVencimientos As System.Windows.Forms.DataGrid
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda38 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda39 As TxtMoneda.TxtMoneda
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda40 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtMoneda41 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda36 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda42 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda35 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdBuscarCodigo As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda43 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda44 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda33 As TxtMoneda.TxtMoneda
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda31 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Two pickers of the same type, kept as separate fields so each can be read or changed on its
    ''' own.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda29 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda28 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda27 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda

#End Region

    ''' <summary>
    ''' Created once per form when it is constructed and shared by every method that uses them,
    ''' rather than created anew for each call.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentcadena As New Cadenas
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' These tables start with no columns and no rows. Code must add columns or fill them before it
    ''' reads rows, or Rows.Count is simply zero.
    ''' </summary>
    Dim dtDetalle As New DataTable
    Dim dtStock As New DataTable
    Dim dtVenta As New DataTable
    Dim dtSaldo As New DataTable
    Dim dtVencimiento As New DataTable
    ''' <summary>
    ''' A form-level Integer that starts at 0 and keeps its last value between calls. A method that
    ''' uses it as a loop counter and then calls another method that also uses it will see that
    ''' other method's value.
    ''' </summary>
    Dim I As Integer
    Dim cantidad As Integer
    Dim condicionCR As String
    Dim condicionMod As String
    Dim condicionCCR As String
    ''' <summary>
    ''' Unlike the tables above, these two are declared without New, so they are Nothing until some
    ''' method assigns a table to them.
    ''' </summary>
    Dim detConci As DataTable
    Dim detVencimiento As DataTable
    Dim Boleta As String
    Dim FechaEmision As String
    Dim Desbanco As String
    Dim FechaVencimiento As String
    Dim TipoCheque As String
    Dim Importe As String
    Dim moneda As String
    ''' <summary>
    ''' Starts False and keeps whatever value the last assignment gave it until the form is closed.
    ''' </summary>
    Dim conciliar As Boolean = False
    Dim TipoDebito As String
    Dim Tipo As String
    Dim codbanco As String
    Dim Coddebito As String
    Dim Beneficiario As String
    Dim Cobradorcheque As String
    Dim obscheque As String
    Dim codcobrador As String
    Dim codmoneda As String
    Dim incluirsaldo As String
    Dim cant As Integer
    ''' <summary>
    ''' The four Decimal totals start at 0 and keep accumulating across calls unless code resets
    ''' them.
    ''' </summary>
    Dim acumulado As Decimal
    Dim stockacumulado As Decimal
    Dim ventaacumulado As Decimal
    Dim saldoacumulado As Decimal
    ''' <summary>
    ''' These String fields start as Nothing, not as an empty string, so string comparisons and
    ''' concatenation treat them as Nothing until they are first assigned.
    ''' </summary>
    Dim cantcompra As String
    Dim cantcanje As String
    Dim cantenviocanje As String
    Dim Linea As Integer
    Dim manejavenc As String
    ''' <summary>
    ''' Holds a single DataRow reference and is Nothing until a method assigns one. The row belongs
    ''' to whichever table created it.
    ''' </summary>
    Dim newRow1 As DataRow
    Dim FechaConcilia As String
    ''' <summary>
    ''' Starts at 0. Any other value comes only from assignments made by the form's own methods.
    ''' </summary>
    Dim estado As Integer = 0
    ''' <summary>
    ''' Two separate DataSets, each created empty, so tables added to one do not appear in the
    ''' other.
    ''' </summary>
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Starts True. Code that tests it sees True until some method sets it to False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' The type name repeats its namespace, so it is written fully qualified to resolve to the
    ''' class rather than the namespace.
    ''' </summary>
    Dim SentEstadistico As New SentEstadistico.SentEstadistico
    Dim EstadoDetalle As Integer
    Dim tipoproveedor As String
    Dim sumacantidades As Decimal
    Dim codestadisticosaldo As String
    ''' <summary>
    ''' LineaModificada and EstadoDetalleModificado are kept next to Linea and EstadoDetalle, so an
    ''' earlier position and state can be held while the current ones change.
    ''' </summary>
    Dim LineaModificada As Integer
    Dim EstadoDetalleModificado As Integer
    ''' <summary>
    ''' These four values are kept as Strings, so any numeric or date use requires a conversion that
    ''' fails on text that does not parse.
    ''' </summary>
    Dim codproductoVEN As String
    Dim sucursalVEN As String
    Dim cantidadVEN As String
    Dim vencimientoVEN As String

End Class
End Namespace
