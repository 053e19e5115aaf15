' Declares the controls and form-level state of a Windows Forms window, and overrides Dispose so
' the designer's component container is released with the form. Every control is declared
' WithEvents, so handler methods in the class can attach to them with Handles clauses. The fields
' below the controls live as long as the form instance, so their values persist between events.
' The private Estado enum gives a name to the value 0 of the EstadoDetalle field.
Namespace Stock
Partial Public Class AjusteConsignacion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not from the finalizer, so managed
        ' components are released only in that case.
        If disposing Then
            ' components stays Nothing when no designer component needed a container, so it is
            ' checked before its Dispose is called.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base Form always releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from the rest of the assembly; WithEvents lets Handles
    ''' clauses bind their events, and rebinds them if a field is assigned a new control.
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSucursal As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Textbox4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared WithEvents like the standard controls, so its events can be handled the same way.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' These two ColorPicker fields are declared WithEvents, so color-change handlers can bind to
    ''' them with Handles clauses.
    ''' </summary>
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftcolor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The navigation and editing buttons are listed together here, but each one is wired only
    ''' through its own handler.
    ''' </summary>
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdimprimir As System.Windows.Forms.Button

#Region "Variables Globales"
    ''' <summary>
    ''' Form-level fields are initialised by the language: the Strings and DataTables start as
    ''' Nothing and the numeric fields start at 0 until a method assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    ''' <summary>
    ''' An Integer field starts at 0, which equals Estado.Limpiar, so a newly created form begins in
    ''' that state without any assignment.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' These DataTables are Nothing until assigned, so any code that reads them must run after they
    ''' are filled.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detAjustes As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    ''' <summary>
    ''' Decimal keeps base-ten amounts exact. For example, 0.1 + 0.2 gives exactly 0.3, with no
    ''' binary rounding error.
    ''' </summary>
    Dim costo As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    Dim cantidad As Decimal
    Dim Candecimales As Integer
    Dim Decimales As Integer
    ''' <summary>
    ''' Int64 holds values beyond the Integer range used by the other counters.
    ''' </summary>
    Dim codSucursalPertenece As Int64

#End Region

    ''' <summary>EstadoDetalle's states: Limpiar (0), a new line in the entry fields; 2 is a loaded line being edited.</summary>
    Private Enum Estado
        ''' <summary>
        ''' Set explicitly to 0 so the enum value matches the default of the Integer field that
        ''' stores it.
        ''' </summary>
        Limpiar = 0
    End Enum

End Class
End Namespace
