' Holds the state for SQL Server work through System.Data.SqlClient (connections, commands, a
' transaction, readers, an adapter and a table), plus public filter and account settings and
' private string-typed amounts; no logic runs here.
Imports System.Data.SqlClient
Imports SentLibroVentas

Partial Public Class IntegracionContable
    Private ser As BD.ABD
    ''' <summary>
    ''' VB gives all three names the SqlConnection type; none is created here, so each stays Nothing
    ''' until assigned.
    ''' </summary>
    Private cnn, cnn1, cnn2 As SqlConnection
    ''' <summary>
    ''' Each command is created with New when the object is built.
    ''' </summary>
    Private cmd As New SqlCommand, cmd1 As New SqlCommand, cmd3 As New SqlCommand
    Private myTrans As SqlTransaction
    Private dr, dr1 As SqlDataReader
    Private da As SqlDataAdapter
    Private dt As DataTable
    Private sql, sql1 As String
    Private sentFuncion As New Funcion.Funcion
    Private sentLibroVentas As New LibroVenta
    ''' <summary>
    ''' The trailing As String applies to all six names.
    ''' </summary>
    Public sucursal, fechaDesde, fechaHasta, condiciones, condicionSuc, condicionSucursal As String
    Public detalleDevolucion As Boolean
    Public condiciones_notacredito As String
    Public fechaasiento As String
    Public cenCosto, cuentaD, cuentaH, codTipoGastoDet As Long
    Public cuentaIva As String
    Public comentarioD, comentarioH As String
    Public tipoIva, codIva As Long
    Public porcentajeIva, coheficienteIva As String

    ''' <summary>
    ''' These amounts are kept as strings, not numeric types.
    ''' </summary>
    Private importeExenta As String
    Private importeGravada As String
    Private importeIva As String
    Private importeRetencion As String
    Private importeBaseImponible As String
    Private impuesto As String
    Private importeDebe As String
    Private importeHaber As String
    Private cotizacion1 As String
    Private cotizacion2 As String
End Class
