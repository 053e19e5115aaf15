' Holds the shared state of the purchases class: helper objects, ADO.NET connection, command,
' transaction, reader and adapter fields, a set of named in-memory tables, and cost values kept as
' text, all created empty at construction.
Imports System.Data.SqlClient

Namespace SentCompras
Partial Public Class Compras
    Private funcion As New Funcion.Funcion
    Private auditoria As New VelneLin.Auditoria
    Private ser As New BD.ABD
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' Each table takes its TableName from the constructor argument and starts with no columns or
    ''' rows.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtCuotas As New DataTable("CUOTAS")
    Private dtOrdenCompra As New DataTable("ORDENCOMPRA")
    Private dtGastoCompra As New DataTable("GASTOCOMPRA")
    Private dtPorcentajePrecio As New DataTable("PORCENTAJEPRECIO")
    Private dtFormaPago As New DataTable("FORMAPAGO")
    Private dtCheque As New DataTable("CHEQUE")
    Private dtTarjeta As New DataTable("TARJETA")
    Private dtNotaCredito As New DataTable("NOTACREDITO")

    ''' <summary>
    ''' These cost, percentage and quantity values are stored as String, so arithmetic on them needs
    ''' a conversion first.
    ''' </summary>
    Private costo_promedio As String
    Private porcentaje As String
    Private cantidad As String
    Private costo As String
    Private poriva As String
    Private ultimocosto As String
    Private costoBruto As String
    Private costopp As String
    Private costoppmaestro As String
    Private costopp1 As String
    Private mayorista As String
    Private detalle As String

    Private dtAcumulado As New DataTable("ACUMULADO")
    Private dtRetencion As New DataTable("RETENCION")

    ''' <summary>
    ''' Leaves the command without text or connection and the connection without a connection
    ''' string, so both must be set before use or ADO.NET throws InvalidOperationException.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand()
        sqlc = New SqlConnection()
    End Sub

End Class
End Namespace
