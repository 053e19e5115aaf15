' Declares the state of a Windows Forms window in the Stock namespace: six DataTable fields, a
' long run of String fields, several Integer and Decimal fields, a Boolean flag, one held DataRow,
' and the designer-declared controls inside the generated-code region. Every field is Private or
' Friend, so all of this state is shared by members of this one class. No field is initialized at
' its declaration, so each starts at its type's default value until code assigns it.
Imports System.Data.DataRow
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports System.Management
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Stock
    Partial Public Class PlanillaOrdenTrabajoExcel
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' These DataTable fields start as Nothing, so reading Rows or Columns from one before it
        ''' is assigned raises a NullReferenceException.
        ''' </summary>
        Private dtCodigo As System.Data.DataTable
        Private dtDescripcion As System.Data.DataTable
        Private dtDetalle As System.Data.DataTable
        Private dtDuplicado As System.Data.DataTable
        Private dtLinea As System.Data.DataTable
        Private dtLin As System.Data.DataTable
        ''' <summary>
        ''' String fields default to Nothing, so calling an instance method on one before assignment
        ''' throws.
        ''' </summary>
        Private Color1 As String
        Private Color2 As String
        ''' <summary>
        ''' Integer fields start at 0.
        ''' </summary>
        Private linea As Integer
        Private estadoDetalle As Integer
        ''' <summary>
        ''' Holds a reference to one row between calls; it is Nothing until assigned.
        ''' </summary>
        Private newRow1 As System.Data.DataRow
        ''' <summary>
        ''' A class-level counter shared by every member, so if one member loops on it and calls
        ''' another member that also changes it, the loop sees the changed value.
        ''' </summary>
        Private i As Integer
        Private canDecimales As Integer
        ''' <summary>
        ''' Decimal fields default to 0 and keep exact base-10 values, so sums of amounts do not
        ''' pick up binary rounding. A result beyond the Decimal range throws OverflowException
        ''' instead of wrapping.
        ''' </summary>
        Private dias As Decimal
        Private dos As String
        Private uno As String
        Private tres As String
        Private cuatro As String
        Private cinco As String
        Private seis As String
        Private siete As String
        Private ocho As String
        Private cero As String
        Private nueve As String
        Private diez As String
        Private once As String
        Private doce As String
        Private trece As String
        Private catorce As String
        Private quince As String
        Private dieciseis As String
        ''' <summary>
        ''' Starts as False until code sets it.
        ''' </summary>
        Private actualizaDetalle As Boolean
        Private fac As Decimal
        Private des As Decimal
        Private ret As Decimal
        Private apa As Decimal
        Private sal As Decimal
        Private com As Decimal
        Private facant As Decimal
        Private desant As Decimal
        Private salant As Decimal
        Private pago As Decimal
        Private desPlanilla As Decimal
        Private antes As Decimal
        Private adelant As Decimal
        Private mult As Decimal
        Private Adelanto As Decimal
        Private adelSistema As Decimal

#Region " Windows Form Designer generated code "

        ''' <summary>
        ''' Container the designer uses for non-visual components created with the form.
        ''' </summary>
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' WithEvents lets methods bind to these controls' events with Handles clauses. Assigning a
        ''' new object to one of these fields moves those handlers to the new object and detaches
        ''' them from the old one.
        ''' </summary>
        Friend WithEvents WinPopup1 As WinPopup.WinPopup
        Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
        Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
        Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
        Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
        Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
        Friend WithEvents Label28 As System.Windows.Forms.Label
        Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents Panel2 As System.Windows.Forms.Panel
        Friend WithEvents cmdEliminar As System.Windows.Forms.Button
        Friend WithEvents cmdCancelar As System.Windows.Forms.Button
        Friend WithEvents cmdGrabar As System.Windows.Forms.Button
        Friend WithEvents cmdModificar As System.Windows.Forms.Button
        Friend WithEvents cmdNuevo As System.Windows.Forms.Button
        Friend WithEvents cmdPrimero As System.Windows.Forms.Button
        Friend WithEvents cmdBuscar As System.Windows.Forms.Button
        Friend WithEvents cmdUltimo As System.Windows.Forms.Button
        Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
        Friend WithEvents cmdAnterior As System.Windows.Forms.Button
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
        Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
        ''' <summary>
        ''' DataGrid shows whatever DataSource and DataMember are bound to it; its rows reflect the
        ''' bound table.
        ''' </summary>
        Friend WithEvents dgdetalle As System.Windows.Forms.DataGrid
        Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
        Friend WithEvents cmdverificar As System.Windows.Forms.Button
        Friend WithEvents DgDetalle2 As System.Windows.Forms.DataGrid
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
        Friend WithEvents Label27 As System.Windows.Forms.Label
        Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
        Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
        ''' <summary>
        ''' A TextBox declared alongside the input controls; its events can be handled like any
        ''' other WithEvents field.
        ''' </summary>
        Friend WithEvents TxtFocus As System.Windows.Forms.TextBox
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents Label10 As System.Windows.Forms.Label
        Friend WithEvents Panel3 As System.Windows.Forms.Panel
        Friend WithEvents Label11 As System.Windows.Forms.Label
        Friend WithEvents Fecha2 As Fecha.Fecha
        Friend WithEvents Fecha1 As Fecha.Fecha
        Friend WithEvents Label43 As System.Windows.Forms.Label
        Friend WithEvents Label41 As System.Windows.Forms.Label
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
        Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
        Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
        Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
        Friend WithEvents Label12 As System.Windows.Forms.Label
        Friend WithEvents Label13 As System.Windows.Forms.Label
        ''' <summary>
        ''' A ContextMenu shows its MenuItem entries when attached to a control's ContextMenu
        ''' property and the user right-clicks that control.
        ''' </summary>
        Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
        ''' <summary>
        ''' After ShowDialog returns DialogResult.OK, SelectedPath holds the folder the user picked;
        ''' on Cancel it keeps its previous value.
        ''' </summary>
        Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
        Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
        Friend WithEvents Button1 As System.Windows.Forms.Button
        Friend WithEvents Panel4 As System.Windows.Forms.Panel
        Friend WithEvents Label16 As System.Windows.Forms.Label
        Friend WithEvents Label14 As System.Windows.Forms.Label
        Friend WithEvents Label15 As System.Windows.Forms.Label
        Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
        Friend WithEvents Label17 As System.Windows.Forms.Label
        Friend WithEvents Label18 As System.Windows.Forms.Label
        Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
        Friend WithEvents Label19 As System.Windows.Forms.Label
        Friend WithEvents Label20 As System.Windows.Forms.Label
        Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
        Friend WithEvents Label21 As System.Windows.Forms.Label
        Friend WithEvents Label22 As System.Windows.Forms.Label
        Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
        Friend WithEvents Label23 As System.Windows.Forms.Label
        Friend WithEvents Label24 As System.Windows.Forms.Label
        Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
        Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
        Friend WithEvents Button2 As System.Windows.Forms.Button
        Friend WithEvents Button4 As System.Windows.Forms.Button

#End Region

    End Class

End Namespace
