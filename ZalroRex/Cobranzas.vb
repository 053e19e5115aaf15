' Holds fields for a partial class: helper objects, SQL Server connection, command, reader,
' adapter and transaction slots, a Paraguayan Spanish culture and two dates.
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class Cobranzas

    Private sentfuncion As New Funcion.Funcion
    Private sentfuncion2 As New Funcion.Cadenas
    Private sql As String
    Private cmd As SqlClient.SqlCommand
    Private ds As DataSet
    Private dr As SqlClient.SqlDataReader
    Private da As SqlClient.SqlDataAdapter
    Private cnn As SqlClient.SqlConnection
    Private myTrans As SqlClient.SqlTransaction
    Private ser As New BD.ABD
    Private strFecha As String
    ''' <summary>
    ''' True lets the user's customized regional settings override the culture defaults.
    ''' </summary>
    Private formato As New CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    Public Sub New()
    End Sub

End Class
