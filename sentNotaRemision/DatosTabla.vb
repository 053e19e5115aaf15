''' <summary>
''' Holds a table name plus the names of its code field and number field, all set together by the
''' constructor.
''' </summary>
Public Class DatosTabla
    Public nombreTabla, campoCodigo, campoNumero As String
    Public Sub New(_nombreTabla As String, _campoCodigo As String, _campoNumero As String)
        campoCodigo = _campoCodigo
        nombreTabla = _nombreTabla
        campoNumero = _campoNumero
    End Sub
End Class
