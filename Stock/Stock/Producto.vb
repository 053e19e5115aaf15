' Declares one part of a Windows Forms form in the stock namespace. The form inherits Form and
' holds its state fields and its controls; no methods are defined in this part. The state covers
' helper objects from the Funcion, SentProducto, SentPrecioVenta, SentVentas and SentIva
' namespaces, DataSet and DataTable holders, string codes and numbers, and image buffers. Because
' the class is Partial, the compiler merges these declarations with the class's other parts into
' one type, so every part shares these fields.
Imports System.Data.SqlClient
Imports System.Data
Imports MetroFramework
Namespace stock
Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A class-level Dim declares a Private field, so sentFuncion, VerPaginas, conectar, ann,
    ''' CargarDatos, ds and dsdatos are just as private as the fields marked Private.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion
    Private sentProducto As SentProducto.Producto
    Private sentprecioventa As SentPrecioVenta.PrecioVenta
    Private sentVentas As SentVentas.Ventas
    Private sentiva As SentIva.Iva
    Dim VerPaginas As Integer
    ''' <summary>
    ''' conectar has the same type as sentFuncion, but the two are separate fields. They point at
    ''' the same object only if code assigns them that way.
    ''' </summary>
    Dim conectar As Funcion.Funcion
    Dim ann As Funcion.Sistema
    ''' <summary>
    ''' CargarDatos is a Boolean, so it reads False until code sets it.
    ''' </summary>
    Dim CargarDatos As Boolean
    ''' <summary>
    ''' ds, DsMover and dsdatos are three independent DataSet references. Each is Nothing until
    ''' assigned, so any use before assignment raises a NullReferenceException.
    ''' </summary>
    Dim ds As DataSet
    Private DsMover As DataSet
    Dim dsdatos As DataSet
    ''' <summary>
    ''' These code and number fields are Strings and start as Nothing, not as text. Any numeric use
    ''' of them depends on a conversion where they are read.
    ''' </summary>
    Private CodFamilia As String
    Private CodLinea As String
    Private CodRubro As String
    Private CodMedida As String
    Private CodIva As String
    Private CodEstadoProducto As String
    Private CodMoneda As String
    Private CodDescuento As String
    Private CodCtaMercaderia As String
    Private CodCtaVenta As String
    Private CodCtaCosto As String
    ''' <summary>
    ''' The cost, entry date, commission and stock limit values are kept as String rather than
    ''' numeric or date types. Arithmetic or comparison on them therefore relies on conversion at
    ''' the point of use, and that conversion throws on text that does not parse.
    ''' </summary>
    Private costoAnterior As String
    Private ultimoCosto As String
    Private fechaIngreso As String
    Private Comision As String
    Private stockMinimo As String
    Private stockMaximo As String
    Private numfamilia As String
    Private numLinea As String
    Private numRubro As String
    Private numMedida As String
    Private numIva As String
    Private numEstadoProducto As String
    Private numMoneda As String
    Private numDescuento As String
    Private NumColor As String
    Private NumTalle As String
    ''' <summary>
    ''' col_codempresa and tal_codempresa are Long, so they read 0 until set. Being value types,
    ''' they cannot hold Nothing.
    ''' </summary>
    Private col_codempresa As Long
    Private tal_codempresa As Long
    Private color1 As String
    Private color2 As String
    Private direccionImagen As String
    Private direccionTemporal As String
    ''' <summary>
    ''' MemoryFile and the datos byte array both start as Nothing. datos has no length until an
    ''' array is assigned to it or it is ReDim'd.
    ''' </summary>
    Private MemoryFile As System.IO.MemoryStream
    Private datos() As Byte
    ''' <summary>
    ''' decimales and candecimales are Integers that default to 0 until code assigns them.
    ''' </summary>
    Private decimales As Integer
    Private candecimales As Integer
    ''' <summary>
    ''' chkModificaPrecioNC is declared WithEvents among the plain fields. Assigning it a new
    ''' CheckBox detaches any Handles-bound methods from the old instance and attaches them to the
    ''' new one.
    ''' </summary>
    Friend WithEvents chkModificaPrecioNC As CheckBox
    Private dtcodigo As DataTable
    ''' <summary>
    ''' components is the container conventionally used to hold components that are disposed
    ''' together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls from here on are Friend WithEvents. Code anywhere in the same assembly can
    ''' reach them directly, and methods in any part of this class can bind to their events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdbuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    ''' <summary>
    ''' Tool is a ToolTip component; its text is set per control with SetToolTip rather than through
    ''' a property on each control.
    ''' </summary>
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents TxtConta1 As TextConta.TxtConta
    Friend WithEvents TxtConta2 As TextConta.TxtConta
    Friend WithEvents TxtConta3 As TextConta.TxtConta
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' DataGrid1 is the older Windows Forms DataGrid control, not DataGridView. It binds through
    ''' its DataSource and DataMember properties.
    ''' </summary>
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label40 As System.Windows.Forms.Label
End Class
End Namespace
