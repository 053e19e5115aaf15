' Holds the working state for one part of the ComprasConsignaciones class: helper objects, one set
' of ADO.NET connection, command, transaction, reader and adapter fields, named in-memory tables
' and string cost values. The constructor only creates the command and connection objects; nothing
' is opened or configured here. Any other members of the partial class can use these fields.
Imports Funcion.Funcion
Imports SentAuditoria.Auditoria
Imports System.Data
Imports System.Data.SqlClient
Imports BD

Partial Public Class ComprasConsignaciones
#Region " Declaraciones - Constructor "

    Private funcion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria

    Private ser As New BD.ABD

    ''' <summary>
    ''' Each call path reuses these single shared instances, so opening, committing and closing must
    ''' follow one another.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    Private dr As SqlDataReader
    Private da As SqlDataAdapter

    ''' <summary>
    ''' The constructor argument becomes each table's TableName.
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
    ''' Cost, percentage and quantity values are kept as String, not numbers.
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
    Private descuento As String

    Private dtAcumulado As New DataTable("ACUMULADO")
    Private dtRetencion As New DataTable("RETENCION")


    ''' <summary>
    ''' Connection and command start with no connection string or command text.
    ''' </summary>
    Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

#End Region


End Class
