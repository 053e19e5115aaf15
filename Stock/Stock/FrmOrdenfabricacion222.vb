' Declares the fields of the Windows Forms class FrmOrdenfabricacion222: two data-access objects,
' a set of DataTables and one DataSet used as in-memory working data, Decimal fields for amounts,
' counters for decimal precision, mode flags, and the controls of the form. Because the class is
' declared Partial, the compiler merges these declarations with any other Partial declaration of
' the same class in the Stock namespace, so every field here is shared by all of the class's
' methods. No reference field is created here, so each DataTable, the DataSet and both data-access
' objects stay Nothing until some code assigns them.
Namespace Stock
Partial Public Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private sentOrdenFabricacion222 As SentOrdenfabricacion222.Ordenfabricacion222
    ''' <summary>
    ''' Like every DataTable field in this class, this starts as Nothing, so reading its Rows or
    ''' Columns before a table is assigned throws a NullReferenceException.
    ''' </summary>
    Private dtCurva As DataTable
    ''' <summary>
    ''' Both colors are kept as String rather than System.Drawing.Color, so code that reads them has
    ''' to convert the text itself before using it as a color.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Starts at 0 until some code assigns it.
    ''' </summary>
    Private Linea As Integer
    ''' <summary>
    ''' Starts as False until some code sets it.
    ''' </summary>
    Private CargarDatos As Boolean
    ''' <summary>
    ''' Because an Integer defaults to 0, a newly created form reads as inserting a line until this
    ''' field is set to 1, and any value other than 0 or 1 matches neither case.
    ''' </summary>
    Private EstadoDetalle As Integer ' Para saber si estamos insertando 0 o modificando 1 una linea del detalle del grid
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detAjustes As DataTable
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    ''' <summary>
    ''' One declaration makes all three Decimal, each starting at 0, and Decimal stores base-10
    ''' digits exactly, so a value such as 0.1 carries no binary rounding error through sums and
    ''' products.
    ''' </summary>
    Private costo, cotiproducto, cotizacion As Decimal
    Private dt As DataTable
    ''' <summary>
    ''' A DataSet can hold several named DataTables, and it also starts as Nothing.
    ''' </summary>
    Private myDataSetCurvaTalle As DataSet
    Private DetcurvaTalle As DataTable 'para insertar los dato en la tabla teporal.
    Private DetcurvaTalle2 As DataTable 'para mostrar en el detalle de la curva de talle por color.
    Private DetcolorTela As DataTable
    Private dtCombinado As DataTable
    Private dtProduccion As DataTable
    Private dtShop As DataTable
    ''' <summary>
    ''' Declared Decimal rather than Integer, so fractional quantities can be held without
    ''' truncation.
    ''' </summary>
    Private cantidad As Decimal
    ''' <summary>
    ''' With the default of 0, no decimal places apply until a value is assigned.
    ''' </summary>
    Private Candecimales As Integer 'para tomar la cantidad de decimales que puede tener un producto segun su tipo de unidad.
    Private Decimales As Integer   ' para la cantidad de decimales para moneda de el ejercicio
    ''' <summary>
    ''' Declared Long, so codes beyond the Integer range still fit, and it starts at 0.
    ''' </summary>
    Private codSucursalPertenece As Long

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Friend makes the control reachable from anywhere in the assembly, and WithEvents lets
    ''' methods attach to its events with Handles clauses, which Visual Basic re-attaches whenever
    ''' the field is assigned a new object.
    ''' </summary>
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmdVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda67 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda66 As TxtMoneda.TxtMoneda
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid, which shows whatever table or DataSet member is
    ''' bound through its DataSource and DataMember properties.
    ''' </summary>
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda24 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents DataGrid2 As System.Windows.Forms.DataGrid
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda69 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda70 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda71 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda72 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Dim at class level declares a Private field, and without WithEvents its events cannot be
    ''' bound with Handles clauses.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Private, unlike the Friend controls around it, so only this class can reach the container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' These picture boxes are declared WithEvents like the buttons, so their clicks can be handled
    ''' by methods with Handles clauses.
    ''' </summary>
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

#End Region

End Class
End Namespace
