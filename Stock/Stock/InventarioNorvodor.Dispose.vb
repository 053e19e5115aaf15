' Disposes the form's designer component container and declares the form-level tables, lookup
' codes and ADO.NET connection, command, transaction, reader and adapter shared across this
' partial class.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BD.ADataBase
Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block disposes the base form even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not during finalization, and
            ' may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Dim detInventario As DataTable

    Dim dt As DataTable

    'Declaraciones
    '-------------
    Dim condicion As String


    Dim codfamilia As Integer
    Dim codrubro As Integer
    Dim codlinea As Integer
    Dim modificardet As Integer
    Dim Linea As Integer

    Dim ser As BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter


    Private lineaOrden As Integer

End Class
End Namespace
