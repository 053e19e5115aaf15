' Declares the fields of a Windows Forms form that works with credit-note and sales detail data:
' helper objects from several data-access namespaces, a named DataSet with named detail tables,
' grids, text boxes, picture boxes and buttons. The constructor calls MyBase.New, which runs the
' field initializers, and then InitializeComponent, so every helper object and table exists before
' the designer code sets up the controls. Dispose releases the designer component container before
' passing control to the base form.
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion
Imports System.Drawing.Printing
Imports SentVentas
Imports SentDetallePc
Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents on these grids lets handlers in the class attach to their events through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    ''' <summary>
    ''' Each helper below is created once per form instance and shared by all of its methods, so any
    ''' state it keeps lasts for the life of the form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentNotaCredito As New SentNotaCredito.NotaCredito
    Dim sentVentas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim ZalroRex As New ZalroRex.Cobranzas
    ''' <summary>
    ''' The name given here becomes the DataSet's DataSetName. The detail tables are named so that,
    ''' once added to a DataSet, they can be looked up by name, where the names must not clash.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim detNotaCredito As New Data.DataTable("NotaCreditoDetalle")
    Dim detVentas As New DataTable("VentasDetalle")
    Dim detPaganza As New DataTable("PaganzaDetalle")
    ''' <summary>
    ''' Unlike the three tables above, this one is created without a name.
    ''' </summary>
    Dim detPrecio As New DataTable()
    Dim sentinformes As New SentInformes.Informes
    Dim sentAPIShopping As New APIShopping.APIShopping
    ''' <summary>
    ''' Starts as True for each new form instance.
    ''' </summary>
    Dim CargarDatos As Boolean = True


#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, when disposing is True. During
        ' finalization the managed objects may already be finalized, so only the base class
        ' cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called on both paths so the base form always releases its own resources, including its
        ' window handle.
        MyBase.Dispose(disposing)
    End Sub


    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' These two DataSets are fields rather than locals, so their contents persist between calls on
    ''' the same form.
    ''' </summary>
    Dim dsRecorrer As New DataSet
    Dim dsMoverNotaCredito As New DataSet
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    ''' <summary>
    ''' These are Long fields rather than constants, so code in the class could reassign them.
    ''' </summary>
    Dim CodModulo As Long = 104
    Dim CodSistemas As Long = 2
    Friend WithEvents cmdEnviarMail As System.Windows.Forms.Button
    Friend WithEvents lblDatoComprobanteDE As System.Windows.Forms.LinkLabel
    Friend WithEvents chkAnulado As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Created here with New but not declared WithEvents, so its events cannot be bound with
    ''' Handles clauses. It appears on the form only if code adds it to a Controls collection.
    ''' </summary>
    Dim txtPrecio As New TxtMoneda.TxtMoneda

    Friend WithEvents btnReenviarWebService As System.Windows.Forms.Button

#End Region

End Class
End Namespace
