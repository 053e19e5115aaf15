' A Windows Forms class that holds a budget helper, a VAT helper, a data table and several
' currency text boxes. The constructor builds the designer controls first and then runs MakeTable,
' limpiar, Principal.AsignarEventos on the form and on Panel2, and Configuraciones, in that order.
' Dispose releases the designer components before handing off to the base form.
Imports Funcion
Imports TxtMoneda
Imports SentPresupuesto2
Imports SentIva

Namespace Stock
Partial Public Class Boda
        Inherits System.Windows.Forms.Form

    Friend WithEvents paneleleccionimpresora As Panel
    Friend WithEvents lblcomprobante As Label
    Friend WithEvents codigopresupuesto As Label
    Friend WithEvents btncambiar As Button
    Friend WithEvents btnimprimirdirecto As Button
    Friend WithEvents panelcambiarimpresoras As Panel
    Friend WithEvents btncancelartodo As Button
    Friend WithEvents btnimprimirimpresora As Button
    Friend WithEvents comboimpresoras As ComboBox
    Friend WithEvents Label68 As Label

    ''' <summary>
    ''' Field initializers run before the constructor body, so both helpers and dtDatos exist by the
    ''' time MakeTable and limpiar run.
    ''' </summary>
    Dim sentPresupuesto As New SentPresupuesto2.Presupuesto
    Dim sentIva As New SentIva.IVA
    Dim dtDatos As New DataTable
    Public CargarDatos As Boolean = True
    ''' <summary>
    ''' Defaults to an empty string rather than Nothing, so string operations on it do not meet a
    ''' null.
    ''' </summary>
    Property Sucursal As String = ""
    Dim Ip As String = ""
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' In Visual Basic, "Dim a, b As New T" creates a separate TxtMoneda instance for each
    ''' variable, not one shared object.
    ''' </summary>
    Dim cotizacion1, cotizacion2 As New TxtMoneda.TxtMoneda

    ''' <summary>
    ''' InitializeComponent must come first because the later calls pass Panel2, which does not
    ''' exist until the designer code has run.
    ''' </summary>
    Sub New()
        InitializeComponent()
        MakeTable()
        limpiar()
        Call Principal.AsignarEventos(Me)
        Call Principal.AsignarEventos(Panel2)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' When disposing is False, only the base class cleanup runs and components is left alone.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtFocus As TextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Volcar2 As PictureBox
    Friend WithEvents Volcar1 As PictureBox
    Friend WithEvents Borrar2 As PictureBox
    Friend WithEvents Borrar1 As PictureBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda

End Class
End Namespace
