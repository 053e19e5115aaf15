' Holds the fields of a Windows Forms form: helper objects, DataSets and DataTables, flags,
' counters and the WithEvents controls. The constructor builds the controls, and Dispose releases
' them. No field is read or changed by the code here, so each one keeps its starting value until
' another part of the class uses it.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Reportes

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers like this one run each time the form is created, before the constructor
    ''' body calls InitializeComponent, so these objects already exist when the controls are built.
    ''' </summary>
    Dim log_remision As New FacturacionElectronica.LogFE


    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentEntregaMercaderia As New SentEntregaMercaderiaManualDE.EntregaMercaderiaManualDE
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim serie As String
    Dim Timbrado As String
    Dim numSucursalPertenece As String
    Dim codcompro As Integer
    ''' <summary>
    ''' The name given to each DataSet becomes its DataSetName, which is used for example as the
    ''' root element name when the set is written as XML.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim myDataSet2 As New DataSet("myDataSet2")
    ''' <summary>
    ''' Because the field is declared WithEvents, any Handles clause on it attaches to whichever
    ''' grid is assigned to this field and moves when the field is reassigned.
    ''' </summary>
    Private WithEvents myDataGrid As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' These three tables are created standalone with their TableName set, and none is added to a
    ''' DataSet by the code here.
    ''' </summary>
    Dim detEntrega As New DataTable("detEntrega")
    Dim detEntregaDetVentas As New DataTable("detEntregaDetVentas")
    Dim DetEntregaVentas As New DataTable("DetEntregaVentas")
    Dim aux3 As New TxtMoneda.TxtMoneda
    Dim aux4 As New TxtMoneda.TxtMoneda


    '=============================
    '==================agregado 14 01 09
    Dim DatosCargados As Boolean
    Dim ClienteObservaciones As String

    ''' <summary>
    ''' CargarDatos starts True, while DatosCargados starts at the Boolean default of False.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    Dim dsRecorrer As New DataSet
    Dim dsMoverVentas As New DataSet

    '=====================paso Total 02/02/09
    Dim Nuevo As Boolean = False

    ''' <summary>
    ''' The integer literal 0 is converted implicitly, so this String field starts as "0" rather
    ''' than Nothing.
    ''' </summary>
    Dim condiciones As String = 0

    Dim dtTimbradoElectroncio As New DataTable


    Dim codNotaDebito As Long = 0


    'agregado 09-02-11
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Together with presu and transf, this counter starts at zero.
    ''' </summary>
    Dim venta As Integer = 0
    Dim presu As Integer = 0
    Dim transf As Integer = 0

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
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtnrochapa As System.Windows.Forms.TextBox
    Friend WithEvents btn_consultarNDObvatro As System.Windows.Forms.Button
    Friend WithEvents txt_Obvatro As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents txt_totalRem As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdenviarmail As System.Windows.Forms.Button

    ''' <summary>
    ''' InitializeComponent creates the designer controls, and the WithEvents control fields stay
    ''' Nothing until it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called explicitly and False when called from the
        ' finalizer, so the managed components container is released only in the first case.
        If disposing Then
            ' components stays Nothing when the designer added no components, so the check avoids
            ' a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run whether or not disposing is True, because it releases the form's
        ' own window resources.
        MyBase.Dispose(disposing)
    End Sub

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

End Class
End Namespace
