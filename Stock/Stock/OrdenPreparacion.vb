' Defines the fields, constructor and disposal of a partial Windows Forms form class. It creates
' helper objects from several libraries, in-memory DataSets and DataTables, two TxtMoneda
' instances and some state flags. It also declares the designer controls. The constructor runs
' InitializeComponent only after the base form is built and every field initializer has run, so
' those objects already exist when the controls are set up.
Imports System.Data.SqlClient

Namespace stock
Partial Public Class OrdenPreparacion
   Inherits System.Windows.Forms.Form


#Region "Declaración de Objetos"
   ''' <summary>
   ''' These helpers are created once for each form instance by field initializers. The initializers
   ''' run right after MyBase.New, before the rest of the constructor body.
   ''' </summary>
   Dim sentFuncion As New Funcion.Funcion
   Dim sentfuncion2 As New Funcion.Cadenas
   Dim sentVentas As New SentVentas.Ventas
   Dim sentOrdenPreparacion As New SentOrdenPreparacion.OrdenPreparacion
   Dim sentdetpc As New SentDetallePc.DetPc
   ''' <summary>
   ''' Because this field is WithEvents, Handles clauses can attach to its events. It has no
   ''' initializer, so it stays Nothing until something assigns it.
   ''' </summary>
   Private WithEvents myDataGrid As DataGrid


#End Region


#Region "Inicialización de Datos"
   ''' <summary>
   ''' Each DataSet and DataTable gets its name from its constructor argument, and they all start
   ''' empty.
   ''' </summary>
   Dim myDataSet As New DataSet("myDataSet")
   Dim myDataSet2 As New DataSet("myDataSet2")
   Dim detPreparar As New DataTable("detPreparar")
   Dim detPrepararDetVentas As New DataTable("detPrepararDetVentas")
   Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
   Dim detORPreparacion As New DataTable("detORPreparacion")
   Dim aux3 As New TxtMoneda.TxtMoneda
   Dim aux4 As New TxtMoneda.TxtMoneda
   ''' <summary>
   ''' This flag starts as False because it has no initializer.
   ''' </summary>
   Dim anulacionMod As Boolean
   Dim CargarDatos As Boolean = True
   Dim dsRecorrer As New DataSet
   Dim dsMoverVentas As New DataSet


   ''' <summary>
   ''' New records are not assumed when the form opens.
   ''' </summary>
   Private Nuevo As Boolean = False

   ''' <summary>
   ''' The Integer from CInt(0) is converted implicitly to a String, so condiciones starts as the
   ''' text "0" and not as an empty string.
   ''' </summary>
   Dim condiciones As String = CInt(0)
#End Region


#Region "Código generado por el Diseñador de Windows Forms "
   ''' <summary>
   ''' The order is base form first, then field initializers, then InitializeComponent, then any
   ''' code added after it.
   ''' </summary>
   Public Sub New()
      MyBase.New()


      'El Diseñador de Windows Forms requiere esta llamada.
      InitializeComponent()

      'Agregar cualquier inicialización después de la llamada a InitializeComponent()

   End Sub

   'Form reemplaza a Dispose para limpiar la lista de componentes.
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' When disposing is False, the call comes from finalization, so managed components are
      ' skipped.
      If disposing Then
         ' The components container may never have been created, and this check guards the Dispose
         ' call against Nothing.
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      ' The base form is disposed in both cases so its own resources are released.
      MyBase.Dispose(disposing)
   End Sub

   ''' <summary>
   ''' These controls are declared WithEvents so event handlers can bind to them through Handles
   ''' clauses once they are assigned.
   ''' </summary>
   Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
   Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
   Friend WithEvents WinPopup1 As WinPopup.WinPopup
   Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
   Friend WithEvents Panel2 As System.Windows.Forms.Panel
   Friend WithEvents cmdGrabar As System.Windows.Forms.Button
   Friend WithEvents cmdEliminar As System.Windows.Forms.Button
   Friend WithEvents cmdPrimero As System.Windows.Forms.Button
   Friend WithEvents cmdBuscar As System.Windows.Forms.Button
   Friend WithEvents cmdCancelar As System.Windows.Forms.Button
   Friend WithEvents cmdUltimo As System.Windows.Forms.Button
   Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
   Friend WithEvents cmdAnterior As System.Windows.Forms.Button
   Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
   Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
   Friend WithEvents Label32 As System.Windows.Forms.Label
   Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
   Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label28 As System.Windows.Forms.Label
   Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
   Friend WithEvents Label29 As System.Windows.Forms.Label
   Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
   Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
   Friend WithEvents Linea5 As System.Windows.Forms.Label
   Friend WithEvents Linea3 As System.Windows.Forms.Label
   Friend WithEvents Linea4 As System.Windows.Forms.Label
   Friend WithEvents Linea6 As System.Windows.Forms.Label
   Friend WithEvents Linea1 As System.Windows.Forms.Label
   Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
   Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
   Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
   Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
   Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
   Friend WithEvents Linea2 As System.Windows.Forms.Label
   Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
   Friend WithEvents Label31 As System.Windows.Forms.Label
   Friend WithEvents Label19 As System.Windows.Forms.Label
   Friend WithEvents Label20 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents txtFocus As System.Windows.Forms.TextBox
   Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
   Friend WithEvents Label5 As System.Windows.Forms.Label

#End Region

   Dim ds As New DataSet
   Dim DsMover As New DataSet
   ''' <summary>
   ''' Declared as Long and starting at zero.
   ''' </summary>
   Dim autorizarMod As Long = 0


End Class
End Namespace
