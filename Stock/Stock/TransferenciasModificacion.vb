' Holds the state of a Windows Forms form that is declared as a partial class: the controls it
' creates and wires for events, plus form-level variables. These variables are grid line counters
' and states, data tables, a SQL data reader, code and range values, dates and quantity text. The
' methods of the class share them between calls. No logic is in this file.
Imports System.Management

Imports BD.Win.Datos
Imports BD.Win
Imports Funcion.Matematica
Imports Funcion.Fecha
Imports Funcion.Configuracion

Imports Reportes

Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms


Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes this a Private field. As a Boolean it starts as False until some
    ''' code sets it.
    ''' </summary>
    Dim actualizaDetalle As Boolean

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' Friend makes each control reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    ''' <summary>
    ''' This color picker type and the one below come from an external library referenced by the
    ''' project. They are declared with WithEvents like the standard controls.
    ''' </summary>
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Fecha1, TxtMoneda1, TxtMoneda2, TxtMoneda9, WinPopup1 and FlatCheckBox1 are custom control
    ''' types, named by their namespace and class.
    ''' </summary>
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' dgDetalle, dgSimcard, dgActual and dgEquipoActual use the older DataGrid control rather than
    ''' DataGridView.
    ''' </summary>
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents dgSimcard As System.Windows.Forms.DataGrid
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents cmddisponible As System.Windows.Forms.Button
    Friend WithEvents dgActual As System.Windows.Forms.DataGrid
    Friend WithEvents dgEquipoActual As System.Windows.Forms.DataGrid
    Friend WithEvents cmdEquipoDisponible As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label


    'Data.DataTable

    'Detalle
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Every name in this one Dim statement is typed Integer. So each line counter and each
    ''' EstadoDetalle value starts at 0 and persists across calls until code reassigns it.
    ''' </summary>
    Dim Linea, Linea_2, Linea_6, Linea_7, Linea_9, Linea_10, Linea_11, Linea_12, EstadoDetalle, EstadoDetalle2, EstadoDetalle6, EstadoDetalle7, EstadoDetalle9, EstadoDetalle10, EstadoDetalle11, EstadoDetalle12 As Integer

    'Tarjeta
    Dim dtCodigo As System.Data.DataTable
    ''' <summary>
    ''' dtCodigo and dtDescripcion start as Nothing. Code that reads them before assigning a table
    ''' will raise a NullReferenceException.
    ''' </summary>
    Dim dtDescripcion As System.Data.DataTable

    Dim Candecimales As Integer
    Dim decimales As Integer
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy while open. Because this one is shared at form
    ''' level, it must be closed before the field is reused or another command runs on the same
    ''' connection.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim Estado As Integer

    Dim CuatroPrimero As String '*****Variables utilizadas para completar los 4 primeros espacios*******
    Dim CuatroUltimo As String '****Variables utilizadas para completar los 4 ultimos espacios**********
    ''' <summary>
    ''' Decimal keeps exact base-10 quantities, so values like 0.1 add without binary rounding
    ''' drift.
    ''' </summary>
    Dim CantidadAux As Decimal

    ''' <summary>
    ''' CodigProducto and CodProducto are two separate Long fields. Assigning one does not change
    ''' the other.
    ''' </summary>
    Dim CodigProducto As Long

    ''' <summary>
    ''' Rango1 and Rango2 are strings. Comparing them orders them by text, so "10" sorts before "9"
    ''' unless they are converted to numbers first.
    ''' </summary>
    Dim Rango1 As String
    Dim Rango2 As String
    Dim CodTpy As Long
    Dim CodProducto As Long


    '*********************** TARJETAS
    Dim FECHA_temp As System.DateTime
    ''' <summary>
    ''' Unassigned DateTime fields hold DateTime.MinValue, not Nothing. An empty check must compare
    ''' against that value.
    ''' </summary>
    Dim FechaPeriodo1 As System.DateTime
    Dim FechaPeriodo2 As System.DateTime
    Dim HOY As System.DateTime

    ''' <summary>
    ''' FecValidez is typed as a date, while validez is kept separately as text.
    ''' </summary>
    Dim FecValidez As System.DateTime
    Dim validez As String



    ''' <summary>
    ''' The quantity is stored as a String. Arithmetic on it needs a conversion, which throws on
    ''' empty or non-numeric text.
    ''' </summary>
    Dim cantidad As String

    Dim NumTpy As String

    ''' <summary>
    ''' cantidadmaxima is also text. Comparing it with cantidad as strings orders by characters, not
    ''' by numeric size.
    ''' </summary>
    Dim cantidadmaxima As String

End Class
End Namespace
