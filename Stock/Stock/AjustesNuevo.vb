' Declares the fields of a Windows Forms form, one part of a partial class: dates, counters,
' string slots, data tables, a SQL data reader, decimal amounts, and WithEvents references to
' labels, text boxes, buttons, grids, picture boxes and external color, currency and date
' controls. The WithEvents declarations let Handles clauses anywhere in the class bind event
' handlers to these controls. Class-level Dim fields are Private, so only CONT is reachable from
' outside the class.
Imports System
Imports LaMarvin.Windows.Forms
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports BD.BD
Imports System.Runtime.InteropServices

Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One Date type covers all three names, and each starts at Date.MinValue (midnight, January 1
    ''' of year 1) until assigned.
    ''' </summary>
    Dim FECHA, FechaPeriodo1, FechaPeriodo2 As Date
    ''' <summary>
    ''' Stays Nothing until an OpenFileDialog is assigned, so calling ShowDialog before that throws
    ''' a NullReferenceException.
    ''' </summary>
    Private Archivos As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' This is the only Public non-control field, so other forms can read or set it; it starts at
    ''' 0.
    ''' </summary>
    Public CONT As Integer
    ''' <summary>
    ''' All eight strings start as Nothing, so calling an instance method such as Trim on one before
    ''' assignment throws.
    ''' </summary>
    Dim dos, uno, tres, cuatro, cinco, seis, siete, ocho As String
    Dim marca As Boolean
    Dim Linea As Integer
    Dim Color1, Color2 As String
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Both tables stay Nothing until one is created or returned from a query.
    ''' </summary>
    Dim dtCodigo As System.Data.DataTable
    Dim dtDescripcion As System.Data.DataTable
    ''' <summary>
    ''' Integer fields start at 0, so any count read before assignment is zero.
    ''' </summary>
    Dim Candecimales, Decimales As Integer
    Dim numero As String
    Dim actualizaDetalle As Boolean
    Dim tipocliente As Long
    ''' <summary>
    ''' Decimal keeps base-10 values exact; for example, 0.1 + 0.2 gives exactly 0.3, which Double
    ''' would round.
    ''' </summary>
    Dim costo, cotiproducto, cotizacion, cantidad As Decimal
    ''' <summary>
    ''' A SqlDataReader kept as a field must be closed before the same SqlConnection runs another
    ''' command, unless multiple active result sets are enabled on that connection.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim CantidadAux As Decimal
    ''' <summary>
    ''' Seven Integer fields, suffixed 6 through 12, each paired with the matching EstadoDetalle
    ''' field on the next line.
    ''' </summary>
    Dim Linea_6, Linea_7, Linea_8, Linea_9, Linea_10, Linea_11, Linea_12 As Integer
    ''' <summary>
    ''' The trailing underscore continues this single declaration onto the next line.
    ''' </summary>
    Dim EstadoDetalle6, EstadoDetalle7, EstadoDetalle8, EstadoDetalle9, _
    EstadoDetalle10, EstadoDetalle11, EstadoDetalle12 As Integer
    Dim CuatroPrimero, CuatroUltimo As String
    ''' <summary>
    ''' With WithEvents, assigning a new instance moves the Handles-bound handlers from the old
    ''' control to the new one.
    ''' </summary>
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' VB names ignore case, but the leading underscore keeps this name distinct from cantidad
    ''' above, so the two hold separate values.
    ''' </summary>
    Private _Cantidad As Decimal

    ''' <summary>
    ''' Holds components that are disposed together with the form; it is Nothing until a container
    ''' is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Two ColorPicker controls from the LaMarvin.Windows.Forms library imported above.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Ten Button fields follow, each of which can take its own Click handler through WithEvents.
    ''' </summary>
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
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo1 As System.Windows.Forms.PictureBox
    Friend WithEvents Nuevo2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom2 As System.Windows.Forms.PictureBox
    Friend WithEvents Copiar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Zoom1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    ''' <summary>
    ''' System.Windows.Forms.DataGrid shows its rows through a data source, and its TableStyles
    ''' control which columns appear.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Radio buttons inside the same container uncheck each other, so at most one of these two is
    ''' checked at a time when both sit in one parent.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, this field is a Label, so its Text can be set in code but not edited by
    ''' the user.
    ''' </summary>
    Friend WithEvents Textbox4 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents pbEliminarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarDsn As System.Windows.Forms.PictureBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A second grid, declared with the same DataGrid type as dgDetalle.
    ''' </summary>
    Friend WithEvents dgDsn As System.Windows.Forms.DataGrid
    Friend WithEvents CodigoLinea As System.Windows.Forms.TextBox
    Friend WithEvents pbEliminarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents pbAgregarSimcard As System.Windows.Forms.PictureBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    ''' <summary>
    ''' A third grid of the same type, declared alongside its own add and remove picture boxes and
    ''' buttons.
    ''' </summary>
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox

End Class
End Namespace
