' Holds a table name, two column names and a comprobante-set code as public fields that the
' constructor fills.
Imports BD
Imports System.Data.SqlClient
Public Class DatosTabla
    Public nombreTabla, campoCodigo, campoNumero As String
    Public codComprobanteSet As Integer
    ''' <summary>
    ''' Copies each argument to its field without checks, so Nothing or empty names are stored as
    ''' given.
    ''' </summary>
    Public Sub New(ByVal _nombreTabla As String, ByVal _campoCodigo As String, ByVal _campoNumero As String, ByVal _codComprobanteSet As Integer)
        Me.campoCodigo = _campoCodigo
        Me.nombreTabla = _nombreTabla
        Me.campoNumero = _campoNumero
        Me.codComprobanteSet = _codComprobanteSet
    End Sub
End Class
