''' <summary>What Timbrados de Proveedores lists: the suppliers with stamps and the stamps of one.</summary>
Partial Public Class RangoComprobante

    ''' <summary>The company's suppliers that have stamps (CODPROVEEDOR), by code.</summary>
    Public Function DsRecorrerCodigoPROVEEDORTIMBRADO(ByVal codEmpresa As Long) As DataTable
        Return New Funcion.Funcion().Tabla_Parametros("SELECT DISTINCT CODPROVEEDOR FROM PROVEEDORTIMBRADO WHERE CODEMPRESA = @EMPRESA ORDER BY CODPROVEEDOR", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The suppliers with stamps, read again on each call.</summary>
    Public Function recorrer_PROVEEDORTIMBRADO(ByVal codEmpresa As Long) As DataTable
        Return DsRecorrerCodigoPROVEEDORTIMBRADO(codEmpresa)
    End Function

    ''' <summary>The supplier's stamps (Funcion.TimbradosProveedor), the last one last.</summary>
    Public Function DsRecorrerDescripcionPROVEEDORTIMBRADO(ByVal codProveedor As Object, ByVal codEmpresa As Long) As DataTable
        Return New Funcion.Funcion().TimbradosProveedor(codEmpresa, CLng(Val(codProveedor & "")))
    End Function

    ''' <summary>The supplier's stamps, whose last the screen shows.</summary>
    Public Function PANTALLA_RANGOS(ByVal codProveedor As Object, ByVal codEmpresa As Long) As DataTable
        Return DsRecorrerDescripcionPROVEEDORTIMBRADO(codProveedor, codEmpresa)
    End Function

    ''' <summary>The supplier's stamps, for the search.</summary>
    Public Function DsRecorrerDescripcionPROVEEDORTIMBRADO_BUSCAR(ByVal codProveedor As Object, ByVal codEmpresa As Long) As DataTable
        Return DsRecorrerDescripcionPROVEEDORTIMBRADO(codProveedor, codEmpresa)
    End Function

End Class
