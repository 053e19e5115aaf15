' Holds the class's shared state: SQL command, connection and transaction objects, quantity and
' cost values kept as strings, and five named in-memory tables.
Imports System.Data.SqlClient

Partial Public Class TransferenciasProduccion
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD

    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection
    ''' <summary>
    ''' Declared without New, so it stays Nothing until a transaction is started and assigned.
    ''' </summary>
    Dim myTrans As SqlTransaction

    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' These values are strings, so they need converting before any arithmetic.
    ''' </summary>
    Private costo_promedio As String
    Private cantidad As String
    Private cantidadBruta As String
    Private cantidadMinima As String
    Private cantidadEnvase As String
    Private peso As String
    Private costo As String
    Private poriva As String
    Dim ultimocosto As String
    Private dtCodigo As New DataTable("CODIGO")
    Private dtDescripcion As New DataTable("DESCRIPCION")
    Private dtProducto As New DataTable("PRODUCTO")
    Private dtDetalle As New DataTable("DETALLE")
    Private dtEnvase As New DataTable("ENVASE")

End Class
