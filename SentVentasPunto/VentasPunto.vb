' Declares the shared state for point-of-sale sales: SQL command, reader, adapter, connection and
' transaction fields, helper-class instances, and date, exchange-rate and amount strings.
Partial Public Class VentasPunto
    Dim sql As String ' guarda las consultas
    Dim cmd As SqlClient.SqlCommand
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim cnn As SqlClient.SqlConnection
    Dim ser As New BD.ABD ' conexion clase Acceso a Datos
    Private max As New Funcion.Funcion 'conexion clase Funcion
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Private sentdetpc As New SentDetallePc.DetPc ' conexion de la clase DetPc
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlClient.SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' The second argument lets the user's Windows regional settings override the es-PY defaults.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim b As Date
    ''' <summary>
    ''' In VB.NET both names get the String type.
    ''' </summary>
    Dim strCotizacion1, strCotizacion2 As String
    Dim strImporte, strImportegravada, striva As String
    Dim auditoria As New SentAuditoria.Auditoria


#Region "VentaAuto"

#End Region

End Class
