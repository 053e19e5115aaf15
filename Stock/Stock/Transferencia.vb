' Declares the state of a Windows Forms form class that is split across partial files: data helper
' objects built when the form is constructed, datasets and tables, a data reader, scalar fields
' for numbers, colors, line counters and document data, and the form's controls. Fields declared
' with Dim are Private, so only the class's own partial parts can read or change them. Controls
' marked Friend WithEvents can be reached from anywhere in the assembly and can be bound to
' handlers through Handles clauses.
Imports System.Data.SqlClient
Imports Funcion
Imports Funcion.Configuraciones
Imports System.Math
Imports System.Drawing.Printing

Namespace stock
Partial Public Class Transferencia

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The data helpers are created with the form, as Load and Nuevo use them at once.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim senttransferencia As New SentTransferencia.transferencia
    Dim sentNotaCredito As New SentNotaCredito.NotaCredito
    Dim sentventas As New SentVentas.Ventas
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim numero As String
    ''' <summary>
    ''' Both names are typed Object, so members used through them are bound at run time, and a wrong
    ''' member name fails only when that line executes.
    ''' </summary>
    Dim myDataSet, myDataSet2 As Object
    ''' <summary>
    ''' One As clause covers both names, so each is a DataTable, and each is Nothing until assigned.
    ''' </summary>
    Dim dettransferencia, detcobranza As DataTable
    Dim CargarFormaPago As Integer


    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean
    Dim dsRecorrer As DataSet
    Dim dsMovertransferencia As DataSet
    ''' <summary>
    ''' While a reader stored here is open it occupies its SqlConnection, so it has to be closed
    ''' before that connection runs another command, unless multiple active result sets are enabled.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' WithEvents lets methods declared with Handles on these grids receive their events; assigning
    ''' a new grid to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents myDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents mydatagrid2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Starts as False, like every Boolean field, until code sets it.
    ''' </summary>
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim preciotransferencialista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As String
    ''' <summary>
    ''' Both names are Strings and are Nothing until assigned.
    ''' </summary>
    Dim InicioValidezTimbrado, Serie As String
    Dim ControlLimite As Integer
    Dim cuentacuota As Long
    Dim fechaPV As String
    Dim activotxt As TextBox
    ''' <summary>
    ''' One As clause makes both names Integer, and both start at 0.
    ''' </summary>
    Dim decimales, candecimales As Integer
    Dim costopro As Decimal
    Dim ultimoinventario As String
    Dim StockNegativo As Integer
    Dim men As String
    Dim ultimafila As Integer
    Dim detPrecio As DataTable

    ''' <summary>
    ''' Every name in the list is a String and is Nothing until assigned.
    ''' </summary>
    Dim NombreChofer, DireccionChofer, Chapa, RucEmpresa, CedulaChofer As String

    ''' <summary>
    ''' Same rule as the line above: three Strings, each Nothing until set.
    ''' </summary>
    Dim Direccion1, Direccion2, NroTimbrado As String

    Friend WithEvents lblDatoComprobanteDE As LinkLabel


    Dim Rua As String

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The designer-style control fields below are Friend, so other code in the same assembly can
    ''' reach them, and WithEvents allows Handles clauses on each.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents VsNetMenuProvider1 As vbWindowsUI.VSNetMenuProvider
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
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
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents Button1 As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label13 As Label

    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda

End Class
End Namespace
