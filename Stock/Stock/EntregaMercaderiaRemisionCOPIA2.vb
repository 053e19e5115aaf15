' Declares the controls and form-level state of a partial Windows Forms form, along with its
' construction and disposal. The constructor runs InitializeComponent first, so the WithEvents
' controls exist before any other setup touches them. The DataSets and DataTables are created with
' each form instance, live as long as it does, and are shared by every method of the class.
' Dispose releases the designer component container and then defers to the base Form.
Imports Emailer
Imports System.Math
Imports Funcion
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared Private, unlike the Friend controls, so only code inside this class can reach the
    ''' grid.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents cmb_motivoemision As System.Windows.Forms.ComboBox
    Friend WithEvents PanelFE As System.Windows.Forms.Panel
    Friend WithEvents BtnAceptar As System.Windows.Forms.Button
    Friend WithEvents TxtOtromotivo As System.Windows.Forms.TextBox
    Friend WithEvents TxtResponsableremision As System.Windows.Forms.TextBox
    Friend WithEvents TxtResponsablecosto As System.Windows.Forms.TextBox
    Friend WithEvents Lblotromotivo As System.Windows.Forms.Label
    Friend WithEvents LblCondicionnegociacion As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TxtCondicionnegociacion As System.Windows.Forms.TextBox
    Friend WithEvents LblResponsableremision As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents LblResponsablecosto As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDatoComprobanteDE As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Created once per form, so every log call this form makes goes through the same LogFE
    ''' instance.
    ''' </summary>
    Dim log_remision As New FacturacionElectronica.LogFE
    Public sentFuncion As New Funcion.Funcion
    Public sentfuncion2 As New Funcion.Cadenas

    Public sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    ''' <summary>
    ''' Giving the table a name means it keeps a recognizable TableName once added to a DataSet,
    ''' where tables can be looked up by that name.
    ''' </summary>
    Dim detEntrega As New DataTable("detEntrega")
    Dim iniciovigencia As String
    Dim CODIGO As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so comparisons and concatenation on it need
    ''' no null check.
    ''' </summary>
    Dim NroSerie As String = ""
    Dim detEntregaDetVentas As New DataTable("detEntregaDetVentas")
    Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
    Dim aux3 As New TxtMoneda.TxtMoneda
    Dim aux4 As New TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Initialized True for each new form and keeps that value until a method of the class changes
    ''' it.
    ''' </summary>
    Private CargarDatos As Boolean = True

    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet

#Region ""
    Dim Nuevo As Boolean = False
    ''' <summary>
    ''' CStr(0) yields the string "0", so condiciones starts as "0", not as an empty string.
    ''' </summary>
    Dim condiciones As String = CStr(0)
    Dim dtTimbradoElectroncio As New DataTable
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Integer fields with no initializer, so venta, presu and transf each start at 0.
    ''' </summary>
    Dim venta, presu, transf As Integer
#End Region

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; during finalization
        ' (disposing False) other managed objects may already be collected, so they are left
        ' alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases and after the components, so the base Form's own resources are
        ' released last.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to the events of these controls.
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
End Class
End Namespace
