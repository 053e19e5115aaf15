Imports TxtMoneda

Namespace Stock
Partial Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtDescuento As TxtMoneda.TxtMoneda
    Friend WithEvents CustomControl12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents lblFormaCobro As MetroFormCustomControls.CustomControl1
    Friend WithEvents CustomControl11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtFormaCobro As System.Windows.Forms.TextBox

    Public Sub New()
        sentPresupuesto = New SentPresupuesto.Presupuesto()
        sentIva = New SentIva.Iva()
        espedido = False
        dtDatos = New System.Data.DataTable()
        CargarDatos = True
        Me.Sucursal = ""
        Ip = ""
        txtPrecio = New TxtMoneda.TxtMoneda()
        cotizacion1 = New TxtMoneda.TxtMoneda()
        cotizacion2 = New TxtMoneda.TxtMoneda()
        InitializeComponent()
        MakeTable()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label3 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    Friend WithEvents TextBox4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label4 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label19 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label20 As MetroFormCustomControls.CustomControl1
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label8 As MetroFormCustomControls.CustomControl1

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
End Class
End Namespace
