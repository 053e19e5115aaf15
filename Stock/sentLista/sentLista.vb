Namespace sentLista
''' <summary>
''' The price lists (TIPOLISTA) that the price import adds when a sheet names one that does not
''' exist: number, description, currency, percentage and rounding over a base list, and the
''' collector it belongs to (none for 0 or "").
''' </summary>
Public Class sentLista
    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codMoneda As Long,
                             ByVal porcentaje As Decimal, ByVal redondeo As Integer, ByVal codListaBase As Long, ByVal codCobrador As String) As Boolean
        Return New SentTablas.Catalogo("TIPOLISTA", "LISTA", "Tipo de Lista").Insertar(numero, descripcion, codUsuario, codEmpresa, "CODMONEDA", codMoneda, "PORCENTAJE", porcentaje,
                                                                                    "REDONDEO", redondeo, "CODLISTABASE", Sentencia.Nulo(codListaBase), "CODCOBRADOR", Sentencia.Nulo(codCobrador))
    End Function
End Class
End Namespace
