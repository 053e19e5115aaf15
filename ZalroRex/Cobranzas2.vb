' Holds class-level state: helper objects and an auditing object, SQL text, ADO.NET objects left
' Nothing until assigned, and date-formatting values.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class Cobranzas2

    'Cobranzas
    Dim sentfuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim auditoria As New SentAuditoria.Auditoria
    Dim sql As String
    Dim sql2 As String

    Dim cmd As SqlClient.SqlCommand
    Dim ds As DataSet
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim myTrans As System.Data.SqlClient.SqlTransaction

    Dim ser As New BD.ABD
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture; True lets the user's Windows regional overrides affect dates
    ''' formatted or parsed with it.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As DateTime
    Dim b As DateTime

    'fin Cobranzas

End Class
