' Defines a Windows Forms window whose constructor sets up its state in a fixed order: the
' designer controls are created, then MakeTable, limpiar, event wiring for the form and Panel2,
' and Configuraciones run. Data-access objects, working tables and counters are kept as
' class-level fields that the form's methods share. In Visual Basic, field initializers run after
' MyBase.New and before the rest of the constructor, so those objects already exist when the setup
' calls run. The SqlClient import supplies the type of the shared data reader field.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' InitializeComponent runs before this call, so Panel2 and the other designer fields are
        ' set before any later setup step or AsignarEventos receives them.
        MakeTable()
        limpiar()
        ' Event wiring is applied to the form and to Panel2 as two separate calls.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel2)
        Configuraciones()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only when Dispose is called explicitly (disposing is
        ' True), not when the object is finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed in both cases, after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Windows Forms Designer necesita esto
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' These objects are created once for each form instance and reused by every method of the
    ''' form.
    ''' </summary>
    Dim sentExpedicion As New SentExpedicion.Expedicion
    Dim sentIva As New SentIva.IVA
    ''' <summary>
    ''' dtCodigo and dtDescripcion start as Nothing and must be assigned before use, unlike dtDatos,
    ''' which is created with the form.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    Dim dtDatos As New DataTable
    Dim detPrecio, detExpedicion As DataTable
    Dim Color1, Color2 As String
    ''' <summary>
    ''' CargarDatos starts as True, so any code gated on it runs until something sets it to False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim LimiteCredito As Decimal
    Dim ClienteExento As Integer
    Dim diasVencimiento As Integer
    Dim precioventalista As Decimal
    Dim CargarFormaPago As Integer
    Dim PrecioSinIva As Decimal
    Dim actualizaDetalle As Boolean
    ''' <summary>
    ''' Each Linea variable has an EstadoDetalle counterpart with the same suffix (2, 3, 6, 7), and
    ''' the unsuffixed pair goes together as well.
    ''' </summary>
    Dim Linea, Linea_2, Linea_3, Linea_6, Linea_7 As Integer
    Dim EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle6, EstadoDetalle7 As Integer 'Para probar en que estado esta el dg
    Dim canDecimales As Integer
    Dim codmoneda As Long
    Dim cantidadcuotas, frecuencia, descuentogra, descuentoexe As Decimal
    ''' <summary>
    ''' RetornarPrioridad is the only Public field, so code outside the form can read or set it; the
    ''' other fields declared with Dim are private to the class.
    ''' </summary>
    Public RetornarPrioridad As Integer
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    ''' <summary>
    ''' These TxtMoneda instances are created in code rather than declared among the designer
    ''' controls, and nothing here adds them to the form.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim productoDescuento As Boolean
    Dim canDecimalesCant As Integer
    Dim sumapreciolista, sumapreciobruto As Decimal
    Dim TipoVale As Long
    Dim codventaBase As Long
    ''' <summary>
    ''' Because the field is typed as Object, member calls on this DataSet are resolved at run time
    ''' rather than checked when the code is compiled.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    ''' <summary>
    ''' The reader is held at class level, so one method can open it and another can read or close
    ''' it.
    ''' </summary>
    Dim dr As SqlDataReader

End Class
End Namespace
