Partial Public Class Devolucion

    ''' <summary>The return's header as DsRecorrerDescripcion reads it (Anular Nota de Crédito).</summary>
    Public Function DsRecorrerDescripcion_especial(ByVal codigo As Long) As DataTable
        Return DsRecorrerDescripcion(codigo)
    End Function

    ''' <summary>Anular Nota de Crédito: the return voided by anular, with the number, currency, rates and date of its header.</summary>
    Public Function Anular(ByVal codDevolucion As Long, ByVal codComprobante As Long, ByVal codSucursal As Long, ByVal importes As String, ByVal detalles As DataTable,
                           ByVal cabecera As DataTable, ByVal codEmpresa As Long, ByVal codUsuario As Long) As Boolean
        Dim fila As DataRow = cabecera.Rows(0)
        Return anular(codDevolucion, codSucursal, detalles, codComprobante, codEmpresa, CStr(fila("NUMDEVOLUCION")).Trim, CLng(Val(fila("CODMONEDA") & "")),
                      fila("COTIZACION1") & "", fila("COTIZACION2") & "", CStr(fila("FECHADEVOLUCION")), importes, codUsuario)
    End Function

End Class
