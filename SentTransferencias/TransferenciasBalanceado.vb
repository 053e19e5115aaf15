' Holds a partial class's shared state: helper objects, one SQL connection, command and
' transaction, string-typed cost and quantity fields, and six named DataTables.
Imports System.Data.SqlClient

Partial Public Class TransferenciasBalanceado
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Numeric values such as costs and quantities are stored as strings, so arithmetic on them
    ''' needs conversion first.
    ''' </summary>
    Dim costo_promedio As String
    Dim cantidad As String
    Dim cantidadBruta As String
    Dim cantidadMinima As String
    Dim cantidadEnvase As String
    Dim peso As String
    Dim costo As String
    Dim poriva As String
    Dim ultimocosto As String

    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtEnvase As New DataTable("ENVASE")
    Dim dtDatosProveedorVehiculo As New DataTable("PROVEEDORVEHICULO")

    ''' <summary>
    ''' The connection and command start without a connection string or command text, so both need
    ''' setting before use.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
End Class
