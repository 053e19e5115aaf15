' Declares, for the Windows Forms form MovimientoHabitacion, its private working state (service
' objects, three DataTables, flags, counters and decimal amounts) and the Friend WithEvents
' controls placed on it, so every event handler of the form reads and writes the same values for
' as long as the form instance lives.
Namespace Stock
Partial Public Class MovimientoHabitacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes each field Private to this form and keeps its value between event
    ''' handler calls.
    ''' </summary>
    Dim sentMovimiento As SentMovimientoHabitacion.MovimientoHabitacion
    ''' <summary>
    ''' A Boolean field starts as False until some code sets it.
    ''' </summary>
    Dim CargarDatos As Boolean
    Dim sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' The DataTable fields start as Nothing, so any use before assignment raises a
    ''' NullReferenceException.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dtDetalle As DataTable
    Dim Color1 As String
    Dim Color2 As String
    Dim estadoDetalle As Integer
    Dim linea As Integer
    Dim newRow1 As DataRow
    ''' <summary>
    ''' Integer fields start at 0, and because this counter is shared by the whole form, nested
    ''' loops that use it overwrite each other's value.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Long holds 64-bit whole numbers, unlike the 32-bit Integer fields above.
    ''' </summary>
    Dim CODAFECTADA As Long
    Dim CODEMPLEADO As Long
    Dim CODVENTA As String
    Dim NUMEROCUOTA As String
    Dim TIPO As String
    Dim canDecimales As Integer

    ''' <summary>
    ''' Decimal keeps values in base ten, so 0.1 + 0.2 gives exactly 0.3 with no binary rounding
    ''' residue; every one of these fields starts at 0.
    ''' </summary>
    Dim dias As Decimal
    Dim importe As Decimal
    Dim importe1 As Decimal
    Dim importe2 As Decimal
    Dim control As Decimal
    Dim porcentaje As Decimal
    Dim impor As Decimal
    Dim precio As Decimal
    Dim preciolista As Decimal
    Dim horasempl As Decimal
    Dim actualizaDetalle As Boolean

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend exposes each control to the whole assembly, and WithEvents lets any method of this
    ''' class handle its events through a Handles clause.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid control, not DataGridView.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
End Class
End Namespace
