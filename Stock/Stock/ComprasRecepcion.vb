' Declares the state of a Windows Forms form whose class is split across partial parts. It holds
' the designer's controls, each marked WithEvents so that procedures with a Handles clause can
' bind to their events. It also holds private fields for helper objects, data sets, a SQL data
' reader, and the counters, flags and decimal values that the form's members share. Every field
' starts at its type's default (Nothing, 0 or False) until some member assigns it.
Imports Funcion.Cadenas
Imports Funcion.Funcion
Imports SentDetallePc
Imports SentComprasRecepcion
Imports SentComprobante
Imports SentCompra
Imports SentFacturaAPagar
Imports SentConcepto
Imports SentPrecioVenta
Imports System.Data.SqlClient

Namespace stock
Partial Public Class ComprasRecepcion
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets a procedure with a Handles clause on one of these fields receive its events,
    ''' and assigning a new object to the field moves that handler binding to the new object.
    ''' </summary>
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Linea5 As System.Windows.Forms.Label
    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
#End Region

    Private sentFuncion As Funcion.Funcion
    Private sentfuncion2 As Funcion.Cadenas
    Private sentdetpc As SentDetallePc.DetPc
    Private sentComprasRecepcion As SentComprasRecepcion.ComprasRecepcion
    ''' <summary>
    ''' A class-level Dim declares a Private field, so myDataSet and detRecepcion are two separate
    ''' private fields that are both Nothing until assigned.
    ''' </summary>
    Dim myDataSet As System.Data.DataSet, detRecepcion As System.Data.DataTable
    ''' <summary>
    ''' Each As clause covers its own group: Color1 and Color2 are String and start as Nothing,
    ''' while Linea and EstadoDetalle are Integer and start at 0.
    ''' </summary>
    Private Color1, Color2 As String, Linea, EstadoDetalle As Integer
    Private CargarDatos As Boolean
    Private dsRecorrer, dsMoverComprasRecepcion As DataSet
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy, so without multiple active result sets that
    ''' connection cannot run another command until this reader is closed.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Decimal fields store exact base-ten values, so adding or comparing them builds up no binary
    ''' rounding error, while codmoneda and the four Integer fields start at 0.
    ''' </summary>
    Private codmoneda As Long, decimales, decimalespro, candecimales, candecimalescosto As Integer, costopro, costoacumulado, _
     costoahora, costoproorigen, ultimoC As Decimal
    Private detPorcentajePrecio As DataTable
    Private EstadoDetalle5 As Integer
    Private myDataSet2 As System.Data.DataSet
    Private Linea_5 As Integer
    ''' <summary>
    ''' Both names share the Boolean type and start as False, so a test on either one before it is
    ''' assigned takes the false branch.
    ''' </summary>
    Dim calcularPrecio, actualizaPrecioVenta As Boolean
    ''' <summary>
    ''' Both fields are Long and start at 0 until they are assigned.
    ''' </summary>
    Dim monedaPrecio, monedaCosto As Long
End Class
End Namespace
